' Stand-in for gzip.exe (GNU gzip, which FileLogger calls to compress a packed FTP upload): compresses each named file to <file>.gz and removes the file, as gzip does.
Module Programm
    Function Main(ByVal Argumente As String()) As Integer
        For Each Datei In Argumente
            Using Quelle = IO.File.OpenRead(Datei), Ziel = IO.File.Create(Datei & ".gz"), Packer As New IO.Compression.GZipStream(Ziel, IO.Compression.CompressionMode.Compress)
                Quelle.CopyTo(Packer)
            End Using
            IO.File.Delete(Datei)
        Next
        Return 0
    End Function
End Module
