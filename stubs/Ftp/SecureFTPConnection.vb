' Stand-in for EnterpriseDT edtFTPnet/PRO's SecureFTPConnection component: FTP over FluentFTP, SFTP over SSH.NET.
Imports System.ComponentModel
Imports System.IO
Imports FluentFTP
Imports Renci.SshNet

Namespace EnterpriseDT.Net.Ftp

    Public Class SecureFTPConnection
        Inherits Component

        ' ByteCount is the running total of the current file; raised on the caller's thread after each block.
        Public Event BytesTransferred(sender As Object, e As BytesTransferredEventArgs)

        Private Ftp As FtpClient
        Private Sftp As SftpClient
        Private Abgebrochen As Boolean
        Private mTimeout As Integer
        Private mProtocol As FileTransferProtocol = FileTransferProtocol.FTP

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
        Public Property ConnectMode As FTPConnectMode = FTPConnectMode.PASV
        Public Property TransferType As FTPTransferType = FTPTransferType.BINARY
        Public Property DeleteOnFailure As Boolean
        Public Property CommandEncoding As System.Text.Encoding
        Public Property ServerValidation As SecureFTPServerValidationType
        Public ReadOnly Property LastValidReply As New FTPReply

        ' The port follows the protocol while it is the other protocol's standard port (21 FTP, 22 SFTP).
        Public Property Protocol As FileTransferProtocol
            Get
                Return mProtocol
            End Get
            Set(value As FileTransferProtocol)
                mProtocol = value
                If value = FileTransferProtocol.SFTP And ServerPort = 21 Then ServerPort = 22
                If value = FileTransferProtocol.FTP And ServerPort = 22 Then ServerPort = 21
            End Set
        End Property

        ' Milliseconds; also applies to an open connection.
        Public Property Timeout As Integer
            Get
                Return mTimeout
            End Get
            Set(value As Integer)
                mTimeout = value
                SetzeTimeout()
            End Set
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return (Ftp IsNot Nothing AndAlso Ftp.IsConnected) OrElse (Sftp IsNot Nothing AndAlso Sftp.IsConnected)
            End Get
        End Property

        Public Sub Connect()
            Close()
            If Protocol = FileTransferProtocol.SFTP Then
                ' ServerValidation None: every host key is accepted (SSH.NET's default).
                Sftp = New SftpClient(ServerAddress, ServerPort, UserName, Password)
                SetzeTimeout()
                Sftp.Connect()
                LastValidReply.ReplyCode = "0"
                LastValidReply.ReplyText = Sftp.ConnectionInfo.ServerVersion
            Else
                ' Only SFTP gets its own client. Every other Protocol value is handled as plain
                ' FTP with FluentFTP's default of no encryption, unlike edtFTPnet/PRO's
                ' SecureFTPConnection, which also offers FTPS.
                Ftp = New FtpClient(ServerAddress, UserName, Password, ServerPort)
                Ftp.Config.DataConnectionType = If(ConnectMode = FTPConnectMode.ACTIVE, FtpDataConnectionType.PORT, FtpDataConnectionType.PASV)
                If CommandEncoding IsNot Nothing Then Ftp.Encoding = CommandEncoding
                SetzeTimeout()
                Ftp.Connect()
                Antwort()
            End If
        End Sub

        Public Sub Close()
            If Ftp IsNot Nothing Then Ftp.Dispose()
            If Sftp IsNot Nothing Then Sftp.Dispose()
            Ftp = Nothing
            Sftp = Nothing
        End Sub

        ' Throws when the folder cannot be made (SFTP: also when it exists).
        Public Sub CreateDirectory(directory As String)
            If Sftp IsNot Nothing Then Sftp.CreateDirectory(directory) Else Befehl("MKD " & directory)
        End Sub

        ' Removes an empty folder only; throws otherwise.
        Public Sub DeleteDirectory(directory As String)
            If Sftp IsNot Nothing Then Sftp.DeleteDirectory(directory) Else Befehl("RMD " & directory)
        End Sub

        Public Function DeleteFile(remoteFile As String) As Boolean
            If Sftp IsNot Nothing Then Sftp.DeleteFile(remoteFile) Else Befehl("DELE " & remoteFile)
            Return True
        End Function

        Public Sub UploadFile(localPath As String, remoteFile As String)
            Using Quelle = File.OpenRead(localPath)
                If Sftp IsNot Nothing Then
                    Using Ziel = Sftp.Create(remoteFile)
                        Kopiere(Quelle, Ziel)
                    End Using
                Else
                    Using Ziel = Verbindung().OpenWrite(remoteFile, Datentyp(), False)
                        Kopiere(Quelle, Ziel)
                    End Using
                    Pruefe(Ftp.GetReply())
                End If
            End Using
        End Sub

        ' With DeleteOnFailure a failed or cancelled download leaves no local file.
        Public Sub DownloadFile(localPath As String, remoteFile As String)
            Try
                Using Ziel = File.Create(localPath)
                    If Sftp IsNot Nothing Then
                        Using Quelle = Sftp.OpenRead(remoteFile)
                            Kopiere(Quelle, Ziel)
                        End Using
                    Else
                        Using Quelle = Verbindung().OpenRead(remoteFile, Datentyp(), 0, False)
                            Kopiere(Quelle, Ziel)
                        End Using
                        Pruefe(Ftp.GetReply())
                    End If
                End Using
            Catch When DeleteOnFailure
                File.Delete(localPath)
                Throw
            End Try
        End Sub

        Public Function GetFileInfos(directory As String) As FTPFile()
            Dim Liste As New List(Of FTPFile)
            If Sftp IsNot Nothing Then
                For Each Eintrag In Sftp.ListDirectory(directory)
                    Liste.Add(New FTPFile With {.Name = Eintrag.Name, .Dir = Eintrag.IsDirectory, .Size = Eintrag.Length, .LastModified = Eintrag.LastWriteTime})
                Next
            Else
                For Each Eintrag In Verbindung().GetListing(directory)
                    Liste.Add(New FTPFile With {.Name = Eintrag.Name, .Dir = Eintrag.Type = FtpObjectType.Directory, .Size = Eintrag.Size, .LastModified = Eintrag.Modified})
                Next
                Antwort()
            End If
            Return Liste.ToArray()
        End Function

        ' Sets the server file's modification time (FTP: MFMT, taken as the listing shows it).
        Public Sub SetLastWriteTime(remoteFile As String, lastWriteTime As Date)
            If Sftp IsNot Nothing Then Sftp.SetLastWriteTime(remoteFile, lastWriteTime) Else Verbindung().SetModifiedTime(remoteFile, lastWriteTime)
        End Sub

        ' The running transfer stops at its next block with an exception.
        Public Sub CancelTransfer()
            Abgebrochen = True
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Private Sub Kopiere(Quelle As Stream, Ziel As Stream)
            Dim Puffer(65535) As Byte
            Dim Anzahl As Integer
            Dim Gesamt As Long
            Abgebrochen = False
            Do
                Anzahl = Quelle.Read(Puffer, 0, Puffer.Length)
                If Anzahl <= 0 Then Exit Do
                Ziel.Write(Puffer, 0, Anzahl)
                Gesamt += Anzahl
                RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs With {.ByteCount = Gesamt})
                If Abgebrochen Then Throw New OperationCanceledException("Transfer abgebrochen")
            Loop
        End Sub

        Private Function Verbindung() As FtpClient
            If Ftp Is Nothing Then Throw New InvalidOperationException("Keine Verbindung")
            Return Ftp
        End Function

        Private Function Datentyp() As FtpDataType
            Return If(TransferType = FTPTransferType.ASCII, FtpDataType.ASCII, FtpDataType.Binary)
        End Function

        Private Sub Befehl(Kommando As String)
            Pruefe(Verbindung().Execute(Kommando))
        End Sub

        Private Sub Pruefe(Reply As FluentFTP.FtpReply)
            Antwort()
            If Not Reply.Success Then Throw New IOException(Reply.Code & " " & Reply.Message)
        End Sub

        Private Sub Antwort()
            LastValidReply.ReplyCode = Ftp.LastReply.Code
            LastValidReply.ReplyText = Ftp.LastReply.Message
        End Sub

        Private Sub SetzeTimeout()
            If mTimeout <= 0 Then Return
            If Sftp IsNot Nothing Then
                Sftp.ConnectionInfo.Timeout = TimeSpan.FromMilliseconds(mTimeout)
                Sftp.OperationTimeout = TimeSpan.FromMilliseconds(mTimeout)
            End If
            If Ftp IsNot Nothing Then
                Ftp.Config.ConnectTimeout = mTimeout
                Ftp.Config.ReadTimeout = mTimeout
                Ftp.Config.DataConnectionConnectTimeout = mTimeout
                Ftp.Config.DataConnectionReadTimeout = mTimeout
            End If
        End Sub
    End Class

End Namespace
