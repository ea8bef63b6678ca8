' Stand-in for the page loading of WinForms' WebBrowser, which has no engine under Mono: Navigate fetches the page over HTTP.
Public Class HttpBrowser
    Inherits System.Windows.Forms.WebBrowser

    Private Seite As String = ""
    Private Adresse As Uri
    Private Zustand As System.Windows.Forms.WebBrowserReadyState = System.Windows.Forms.WebBrowserReadyState.Uninitialized

    Public Shadows Sub Navigate(ByVal Url As String)
        Try
            Adresse = New Uri(Url)
            Using Client As New System.Net.WebClient()
                Client.Encoding = System.Text.Encoding.UTF8
                Seite = Client.DownloadString(Url)
            End Using
        Catch ex As Exception
            ' Like a browser's error page: a text without the content that was asked for.
            Seite = ex.Message
        End Try
        Zustand = System.Windows.Forms.WebBrowserReadyState.Complete
        OnDocumentCompleted(New System.Windows.Forms.WebBrowserDocumentCompletedEventArgs(Nothing))
    End Sub

    Public Shadows ReadOnly Property DocumentText As String
        Get
            Return Seite
        End Get
    End Property

    Public Shadows ReadOnly Property ReadyState As System.Windows.Forms.WebBrowserReadyState
        Get
            Return Zustand
        End Get
    End Property

    Public Shadows ReadOnly Property Url As Uri
        Get
            Return Adresse
        End Get
    End Property
End Class
