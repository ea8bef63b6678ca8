' Stand-in for the edtFTPnet/PRO types the callers use beside SecureFTPConnection (file entries, replies, enums, event args).
Namespace EnterpriseDT.Net.Ftp

    Public Enum FTPConnectMode
        ACTIVE = 1
        PASV = 2
    End Enum

    Public Enum FTPTransferType
        ASCII = 1
        BINARY = 2
    End Enum

    Public Enum FileTransferProtocol
        FTP = 0
        SFTP = 1
    End Enum

    Public Enum SecureFTPServerValidationType
        ''' <summary>
        ''' Only None exists here, while edtFTPnet/PRO also offers automatic server certificate
        ''' validation modes.
        ''' </summary>
        None = 0
    End Enum

    Public Class FTPFile
        Public Property Name As String
        Public Property Dir As Boolean
        Public Property Size As Long
        Public Property LastModified As Date
    End Class

    Public Class FTPReply
        Public Property ReplyCode As String = ""
        Public Property ReplyText As String = ""
    End Class

    Public Class BytesTransferredEventArgs
        Inherits EventArgs
        Public Property ByteCount As Long
    End Class

    Public Class SyncRules
        Public Property FilterCallback As Object
    End Class

End Namespace
