Imports System.IO
Imports Dallemex
Imports Xunit

' The shared libraries (Dallemex, FileLoggerRuntime) as the programs use them under Mono.
Public Class LibraryTests

    <Fact>
    Public Sub Ini_SchreibtUndLiestNachWindowsRegeln()
        ' The file sits in a subfolder that doesn't exist yet, so the first write must create the
        ' folder as well as the file and report True.
        Dim Datei = Path.Combine(NeuerOrdner("ini"), "neu", "Programm.ini")
        Assert.True(Ini.IniSchreibe("Standard", "Frequenz", 3, Datei))
        Ini.IniSchreibe("Standard", "Pfad", """/home/u/x""", Datei)
        ' A hand-written section with CRLF and spaces around the key and value, as a Windows
        ' editor might leave it; the reads below expect the key and value trimmed.
        File.AppendAllText(Datei, "[Zweite]" & vbCrLf & "Schluessel  =  Wert  " & vbCrLf)
        ' Section and key differ only in case, so this write replaces 3 with 4 instead of adding a
        ' line; the count at the end expects one frequenz line and one Pfad line, 2 in all.
        Ini.IniSchreibe("STANDARD", "frequenz", 4, Datei)
        Ini.IniSchreibe("Standard", "LöscheInPapierkorb", True, Datei)
        Ini.IniKlarieren(Datei)
        Assert.Equal("True", Ini.IniLese("Standard", "LöscheInPapierkorb", "False", Datei))
        Assert.Equal("4", Ini.IniLese("standard", "FREQUENZ", "0", Datei))
        ' The quotes written around the value are gone when it is read back.
        Assert.Equal("/home/u/x", Ini.IniLese("Standard", "Pfad", "", Datei))
        Assert.Equal("Wert", Ini.IniLese("zweite", "Schluessel ", "", Datei))
        Assert.Equal("Vorgabe", Ini.IniLese("Standard", "Fehlt", "Vorgabe", Datei))
        ' With the default left out, a missing section reads as an empty string.
        Assert.Equal("", Ini.IniLese("Fehlt", "Fehlt", , Datei))
        Assert.Equal(2, File.ReadAllLines(Datei).Count(Function(z) z.ToLower.StartsWith("frequenz") OrElse z.StartsWith("Pfad")))
    End Sub

    <Fact>
    Public Sub Backslash_LinuxUndWindowsPfade()
        Assert.Equal("/home/u/.config/", MyStrings.Backslash("/home/u/.config", False, False, False))
        ' With the third argument True no slash is appended, and the doubled slash collapses:
        ' "/home/u//a.txt" gives "/home/u/a.txt".
        Assert.Equal("/home/u/a.txt", MyStrings.Backslash("/home/u//a.txt", False, True, False))
        Assert.Equal("Logfiles/", MyStrings.Backslash("Logfiles", False, False, False))
        Assert.Equal("C:/Daten/x/", MyStrings.Backslash("C:\Daten\\x", False, False, False))
        ' With the second argument True, the "//" after "http:" stays, while the backslash still
        ' becomes a slash.
        Assert.Equal("http://host/a/b/", MyStrings.Backslash("http://host/a\b", True, False, False))
    End Sub

    <Fact>
    Public Sub MeldungUndStatus_LaufenMitIhrenFormularen()
        ' Msg blocks in a modal dialog, but the dialog's message loop still runs this timer's
        ' ticks; the first tick that finds the form stops the timer and answers No.
        Dim Klicker As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler Klicker.Tick, Sub()
                                     Dim F = Windows.Forms.Application.OpenForms.OfType(Of MeldungForm).FirstOrDefault
                                     If F IsNot Nothing Then Klicker.Stop() : F.DialogResult = Windows.Forms.DialogResult.No
                                 End Sub
        Klicker.Start()
        ' Stil.OK shows image 6 of the eight.
        Assert.Equal(Meldung.Ergebnis.Nein, Meldung.Msg("Frage?", Meldung.Stil.OK, Meldung.Buttons.YesNo))

        Status.Show(Status.StatusAktion.StatusImGange, 4, "Schritt", "Test", Abbrechen:=True)
        Status.Show(Status.StatusAktion.Beendet)
        ' After the start, Beendet and one Erhöhen, the value stands at 2.
        Assert.Equal(Status.StatusAktion.OK, Status.Show(Status.StatusAktion.Erhöhen))
        Assert.Equal(2L, Status.StatusValue)
        Assert.True(Status.Statusformular.Visible)
        Element(Status.Statusformular, "ButtonAbbrechen").PerformClick()
        ' Once cancel is clicked, the next Erhöhen returns -1 instead of OK.
        Assert.Equal(-1, CInt(Status.Show(Status.StatusAktion.Erhöhen)))
        Status.Close()
        Assert.False(Status.Statusformular.Visible)
    End Sub

    <Fact>
    Public Sub FreierSpeicherplatz_IstDerDesLaufwerksordners()
        ' Drive Q: is the mounted folder named Q (8 MB of tmpfs here, named by a path, as Mono lists only such mounts as
        ' drives); a letter without one and a Linux path are the root's.
        Dim Q = Path.Combine(NeuerOrdner("laufwerk"), "Q")
        Directory.CreateDirectory(Q)
        Assert.Equal(0, Befehl("mount", "-t tmpfs -o size=8m /laufwerk-q """ & Q & """"))
        Try
            ' The 8 MB tmpfs passes within 7.9 to 8.1 MB; the lowercase letter and the subfolder
            ' still resolve to the folder Q.
            Assert.InRange(CDbl(MyIO.FreierSpeicherplatz("q:\Sicherung")), 7.9 * 1024 * 1024, 8.1 * 1024 * 1024)
        Finally
            ' Unmounting in Finally keeps a failed assertion from leaving the tmpfs mounted.
            Befehl("umount", """" & Q & """")
        End Try
        Dim Echt = New DriveInfo("/").AvailableFreeSpace
        ' Free space is read again inside the call and may shift meanwhile, so 1% either way is
        ' allowed.
        Assert.InRange(CDbl(MyIO.FreierSpeicherplatz(Path.GetTempPath())), Echt * 0.99, Echt * 1.01)
        Assert.InRange(CDbl(MyIO.FreierSpeicherplatz("C")), Echt * 0.99, Echt * 1.01)
    End Sub

    <Fact>
    Public Sub Papierkorb_NimmtDieListeAufUndWirdGeleert()
        Dim Ordner = NeuerOrdner("trash")
        ' The trash folders (Trash/files, Trash/info) are made under this variable, so the test's
        ' own folder receives them.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ordner)
        Try
            Dim A = Path.Combine(Ordner, "a.txt"), B = Path.Combine(Ordner, "b.txt")
            File.WriteAllText(A, "a") : File.WriteAllText(B, "b")
            ' The list is null-separated and null-terminated, the form the call expects for
            ' several paths.
            Assert.True(FileLoggerRuntime.Lösche.Dateien(A & vbNullChar & B & vbNullChar, True, False))
            Assert.False(File.Exists(A) OrElse File.Exists(B))
            Assert.Equal("b", File.ReadAllText(Path.Combine(Ordner, "Trash", "files", "b.txt")))
            Assert.Contains("Path=" & A, File.ReadAllText(Path.Combine(Ordner, "Trash", "info", "a.txt.trashinfo")))
            ' A file that is gone can't be moved: the call fails and says why.
            Assert.False(FileLoggerRuntime.Lösche.Dateien(A, True, False))
            Assert.NotEqual("", FileLoggerRuntime.Lösche.Fehlermeldung)
            FileLoggerRuntime.Lösche.Papierkorb(False)
            Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(Ordner, "Trash", "files")))
            ' A folder goes without its contents too.
            Dim Leer = Directory.CreateDirectory(Path.Combine(Ordner, "leer")).FullName
            FileLoggerRuntime.Lösche.Ordner(Leer, False, False)
            Assert.False(Directory.Exists(Leer))
        Finally
            ' Cleared in Finally so later tests use the normal data folder again.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub Freischalten_LehntFalschenCodeAb()
        Assert.False(Registrierung.Freischalten("FileLogger", "0000-test", "Max Mustermann", "12345"))
        Assert.Equal("nicht registrierte Demoversion", Registrierung.User("FileLogger", "0000-test"))
    End Sub

    <Fact>
    Public Sub Energiesparen_WirdAngefordert()
        ' Only lines added after this count are checked, since the log may already hold lines from
        ' earlier runs.
        Dim Vorher = If(File.Exists(Herunterfahren.Protokoll), File.ReadAllLines(Herunterfahren.Protokoll).Length, 0)
        ' As FileLogger.11.vb:163 asks for it: the countdown ends, the sleep is requested, the call returns.
        WindowsShutdown.Shutdown(0, WindowsShutdown.Variante.Energiesparen, True)
        Using F As New ShutdownForm
            ' These hidden fields choose what ShutdownNow requests; the two new log lines expected
            ' below follow from these values.
            Element(F, "VarianteWert").Text = "8" : Element(F, "Variante").Text = "12"
            F.ShutdownNow()
        End Using
        Dim Zeilen = File.ReadAllLines(Herunterfahren.Protokoll).Skip(Vorher).ToArray
        Assert.Contains("SetSuspendState Suspend erzwungen", Zeilen(0))
        Assert.Contains("Win32Shutdown 12 Ausschalten erzwungen", Zeilen(1))
    End Sub

    Private Function Element(Formular As Windows.Forms.Form, Name As String) As Object
        ' The search includes nested controls; a missing name throws at index 0. The result is
        ' Object, so .Text and PerformClick bind late.
        Return Formular.Controls.Find(Name, True)(0)
    End Function
End Class
