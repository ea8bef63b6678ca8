' Stand-in for flb.exe (FileLogger's helper that calls the URL of an unattended run's script before or after it): requests the URL over HTTP.
Module Programm
    Sub Main(ByVal Argumente As String())
        Dim Url As String = String.Join(" ", Argumente).Trim()
        If Url = "" Then Return
        Try
            Using Client As New System.Net.WebClient()
                Client.DownloadString(Url)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(Url & ": " & ex.Message)
        End Try
    End Sub
End Module
