' Stand-in for EnterpriseDT edtFTPnet/PRO's SecureFTPConnection component (FTP over FluentFTP, SFTP over SSH.NET).
Imports System.ComponentModel

Namespace EnterpriseDT.Net.Ftp

    Public Class SecureFTPConnection
        Inherits Component

        Public Event BytesTransferred(sender As Object, e As BytesTransferredEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ' Licence and designer properties: accepted, they change nothing.
        Public Property LicenseKey As String
        Public Property LicenseOwner As String
        Public Property ParentControl As Control
        Public ReadOnly Property DefaultSyncRules As New SyncRules

        Public Property ServerAddress As String
        Public Property ServerPort As Integer = 21
        Public Property UserName As String
        Public Property Password As String
        Public Property Timeout As Integer
        Public Property ConnectMode As FTPConnectMode = FTPConnectMode.PASV
        Public Property TransferType As FTPTransferType = FTPTransferType.BINARY
        Public Property DeleteOnFailure As Boolean
        Public Property CommandEncoding As System.Text.Encoding
        Public Property Protocol As FileTransferProtocol = FileTransferProtocol.FTP
        Public Property ServerValidation As SecureFTPServerValidationType
        Public ReadOnly Property LastValidReply As New FTPReply

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub Connect()
            Throw New NotImplementedException()
        End Sub

        Public Sub Close()
        End Sub

        Public Sub CreateDirectory(directory As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteDirectory(directory As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub UploadFile(localPath As String, remoteFile As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub DownloadFile(localPath As String, remoteFile As String)
            Throw New NotImplementedException()
        End Sub

        Public Function DeleteFile(remoteFile As String) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Function GetFileInfos(directory As String) As FTPFile()
            Throw New NotImplementedException()
        End Function

        Public Sub CancelTransfer()
        End Sub
    End Class

End Namespace
