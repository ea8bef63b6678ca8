' Start of FtpLoader: the work begins in Standard.Start.
Module Programm
    Sub Main()
        Standard.Start()
    End Sub
End Module
