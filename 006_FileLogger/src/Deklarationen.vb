' Holds program-wide state as module-level fields, plus enums for sync profiles, file comparison
' states, sync actions and FTP settings. Members of a Module are shared and usable without
' qualification, so forms read and write these fields directly. For example, Wait counts
' WaitZähler down, and its caller must set the value beforehand.
Imports System.IO
Imports Dallemex.MyStrings

Module Deklarationen

    Public Arbeitsverzeichnis As String
    Public ProgrammIni As String
    Public ProjektName As String = Path.GetFileNameWithoutExtension(Windows.Forms.Application.ExecutablePath)
    ''' <summary>
    ''' Built from the roaming application-data folder, passed through Backslash, followed by the
    ''' executable's base name and a trailing backslash. For FileLogger.exe this ends in
    ''' "FileLogger\".
    ''' </summary>
    Public AppData As String = Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), False, False, False) & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & "\"
    Public MyDefault As Form
    Public MyProfilId As String
    Public LöscheInPapierkorb As Boolean
    Public VorÜberschreibeInPapierkorb As Boolean
    Public AutoStartMailbetreff As String = "FileLogger"
    Public Dummyprofil As String = ""
    Public MeinLogfile As String = ""
    Public Abbruch As Boolean
    Public ProfilZähler As Long
    Public AnzahlEingeleseneDateien As Long = 0
    Public AnzahlEingeleseneGelöschte As Long = 0
    Public myGUID As String = "5c7b103a-f4d8-4904-8b12-ed22caf9d349"
    Public IstSynchronisiertPuffer As New System.Text.StringBuilder
    Public DoeventZähler As Long
    Public DirInfo As System.IO.DirectoryInfo = Nothing
    ''' <summary>
    ''' Seconds left on the Wait dialog. Wait_Load shows this value and each WaitTimer tick
    ''' subtracts one, so it must be set before the dialog is shown.
    ''' </summary>
    Public WaitZähler As Integer
    Public myFtpHost As String = ""
    Public myFtpUser As String = ""
    Public myFtpPasswort As String = ""
    Public SFTP As Boolean = True
    Public myIgnorieren() As String
#Region "SubideenArbeitszeiten"
    Public GlobalerMailtext As String = ""
#End Region

    Enum Dateiliste
        Alle = 0
        Geänderte = 1
        Neue = 2
        Gelöschte = 3
        Beidseitig = 4
    End Enum

    Enum SynchronTyp
        IstRoot = 0
        Synchronisation = 1
        Spiegelung = 2
        FtpUpload = 3
        FtpSynchronisation = 4
        FtpDownloads = 5
    End Enum

    Enum SynchronAktion
        KopiereNachLinks = 1
        KopiereNachRechts = 2
        LöschenLinks = 3
        LöscheRechts = 4
        Aufheben = 5
        Originalstatus = 6
    End Enum

    Enum Synchronstatus
        GelöschtBeide = -1
        OK = 0
        NeuLinks = 1
        NeuRechts = 2
        GeändertLinks = 3
        GeändertRechts = 4
        GeändertBeideLinksNeuer = 5
        GeändertBeideRechtsNeuer = 6
        GelöschtLinks = 7
        GelöschtRechts = 8
        Aufgehoben = 9
        ''' <summary>
        ''' Identisch and Alle are aliases: Identisch equals OK (0) and Alle equals GelöschtBeide
        ''' (-1). Turning a value back into a name can therefore yield either member.
        ''' </summary>
        Identisch = OK
        Alle = GelöschtBeide
    End Enum

    Enum Ordnerstruktur
        Absolut = -1
        Relativ = 0
    End Enum

    Enum Schreibweise
        Beibehalten = 0
        AllesKlein = 1
        AllesGross = 2
    End Enum

    Public Enum Generationsfeld
        Datum = 0
        Laufwerk = 1
        Ordner = 2
        SuffixIsRoot = 3
        Profil = 4
    End Enum

    ''' <summary>
    ''' Group members step by 2 and then by 2*7: Gesperrt=2, GruppeRoot=4, GruppeSynchronisation=6,
    ''' GruppeAbgleich=20, GruppeFtpUpload=34, GruppeFtpSynchro=48, GruppeFtpDownload=62. The Faktor
    ''' members reuse small values, so they only act as offsets added to a group base.
    ''' </summary>
    Public Enum ProfilIcon
        FastSynch = 0
        Gesperrt = FastSynch + 2
        GruppeRoot = Gesperrt + 2
        GruppeSynchronisation = GruppeRoot + 2
        GruppeAbgleich = GruppeSynchronisation + 2 * 7
        GruppeFtpUpload = GruppeAbgleich + 2 * 7
        GruppeFtpSynchro = GruppeFtpUpload + 2 * 7
        GruppeFtpDownload = GruppeFtpSynchro + 2 * 7
        FaktorEinzelProfil = 2
        FaktorSchreiweiseAllesKlein = 2
        FaktorSchreiweiseAllesGross = 4
        FaktorOrdnerAbsolut = 6
        FaktorIconSelected = 1
    End Enum

    Public Enum FtpSetDateProperties
        UploadDate = 0
        OriginalDate = 1
        EqualDate = 2
    End Enum

    ''' <summary>
    ''' Connect-mode and transfer-type members both use 1 and 2, so a value alone does not tell
    ''' which setting it belongs to.
    ''' </summary>
    Public Enum FtpProperties
        ConnectmodusActiv = 1
        ConnectmodusPassiv = 2
        TransfertypAscii = 1
        TransfertypBinary = 2
    End Enum

End Module
