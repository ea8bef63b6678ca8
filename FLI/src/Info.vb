''' <summary>
''' FLI.exe, the info program that FileLogger (Hilfe > Info...) and the tray program (Info...) start from the program
''' folder: FileLoggerRuntime's AboutBox for FileLogger with its licence holder and the versions of the programs and
''' libraries beside it.
''' </summary>
Module Info
    Public myGUID As String = "5c7b103a-f4d8-4904-8b12-ed22caf9d349"

    Sub Main()
        Dim Programm As String = IO.Path.Combine(Application.StartupPath, "FileLogger.exe")
        Dim Angaben As FileVersionInfo = FileVersionInfo.GetVersionInfo(Programm)
        Dim Komponenten As String() = (From Datei In {"FileLogger.exe", "FLL.exe", "FLS.exe", "DBW.exe", "DBK.exe", "LiveUpdate.exe", "LUC.exe", "ShutDown.exe", "FtpLoader.exe", "Dallemex.dll", "Database.dll", "FileLoggerRuntime.dll", "LiveUpdateRuntime.dll"}
                                       Select IO.Path.GetFileNameWithoutExtension(Datei) & "|" & IO.Path.Combine(Application.StartupPath, Datei)).ToArray
        FileLoggerRuntime.Version.Aboutbox(Angaben.ProductName, Programm, "Info", Angaben.Comments, Angaben.LegalCopyright, Dallemex.Registrierung.User("FileLogger", myGUID), Komponenten)
    End Sub
End Module
