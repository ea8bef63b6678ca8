Imports Dallemex
Imports Jet.OleDb

''' <summary>
''' The project database jobs of FileLogger, on top of the shared data layer Database.Datenbank.
''' </summary>
Public Class Datenbank
    Inherits Database.Datenbank

    ''' <summary>The aktion numbers dbw.exe reads (Database.Aktion).</summary>
    Public Enum DatabaseAktion
        Komprimieren = Database.Aktion.Komprimieren
        LiveUpdateLokal = Database.Aktion.LiveUpdateLokal
    End Enum

    ''' <summary>The template every new project database is copied from (in the program folder).</summary>
    Private Const Vorlage As String = "ressource.mdb"

    ''' <summary>
    ''' Makes the project database of [Standard] Projektdatenbank the current one; when there is none
    ''' (first start) the project database is made from the template.
    ''' </summary>
    Public Shared Sub DatenbankCheck()
        Dim Datei As String = Ini.IniLese("Standard", "Projektdatenbank", "", ProgrammIni)
        If Datei = "" OrElse Not IO.File.Exists(Datei) Then
            Datei = AppData & "profile\" & ProjektName & ".mdb"
            If Not IO.File.Exists(Datei) Then DatenbankNeuanlage(Datei, True) Else Ini.IniSchreibe("Standard", "Projektdatenbank", Datei, ProgrammIni)
        End If
        DataSource = Datei
    End Sub

    ''' <summary>True only for a FileLogger project database (it holds the tables _projekt and profile).</summary>
    Public Shared Function CheckDatenbank(ByVal Datei As String) As Boolean
        If Not IO.File.Exists(Datei) Then Return False
        Try
            Using Verbindung As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & Datei)
                Verbindung.Open()
                Dim Leser As OleDbDataReader = New OleDbCommand("SELECT Count(*) FROM _projekt", Verbindung).ExecuteReader()
                Leser.Close()
                Leser = New OleDbCommand("SELECT Count(*) FROM profile WHERE parent_id = 0", Verbindung).ExecuteReader()
                CheckDatenbank = Leser.Read() AndAlso Leser(0) > 0
                Leser.Close()
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes a new project database (a copy of the template with its root profile) and makes it the
    ''' current project. Erststart: made by DatenbankCheck at the first start.
    ''' </summary>
    Public Shared Function DatenbankNeuanlage(ByVal Datei As String, ByVal Erststart As Boolean) As Boolean
        Try
            DBC()
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Datei))
            IO.File.Copy(IO.Path.Combine(Application.StartupPath, Vorlage), Datei, True)
            Ini.IniSchreibe("Standard", "Projektdatenbank", Datei, ProgrammIni)
            DataSource = Datei
            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung("Die Projektdatenbank """ & Datei & """ konnte nicht angelegt werden: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a profile or group under ParentId and returns its profil_id. profil_path is the parent's
    ''' path, ".", the new id (a profile without parent, as FastSynch with -1, gets its id alone).
    ''' Works beside a reader the caller holds open on the shared connection.
    ''' </summary>
    Public Shared Function ProfilNeuanlage(ByVal ParentId As Long, ByVal IstGruppe As Boolean, ByVal Synchrontyp As Integer, ByVal Profil As String) As Long
        Dim EigeneVerbindung As Boolean = Db Is Nothing
        If EigeneVerbindung Then DBO()
        Dim Befehl As New OleDbCommand("INSERT INTO profile (parent_id, gruppe, synchrontyp, profil, gesperrt) VALUES (?, ?, ?, ?, 0)", Db)
        Befehl.Parameters.Add("parent_id", OleDbType.Integer).Value = ParentId
        Befehl.Parameters.Add("gruppe", OleDbType.Integer).Value = CInt(IstGruppe)
        Befehl.Parameters.Add("synchrontyp", OleDbType.Integer).Value = Synchrontyp
        Befehl.Parameters.Add("profil", OleDbType.VarWChar).Value = Profil
        Befehl.ExecuteNonQuery()
        Dim Leser As OleDbDataReader = New OleDbCommand("SELECT Max(profil_id) FROM profile", Db).ExecuteReader()
        Leser.Read()
        Dim NeueId As Long = Leser(0)
        Leser.Close()
        Dim Pfad As String = CStr(NeueId)
        Befehl = New OleDbCommand("SELECT profil_path FROM profile WHERE profil_id = ?", Db)
        Befehl.Parameters.Add("profil_id", OleDbType.Integer).Value = ParentId
        Leser = Befehl.ExecuteReader()
        If Leser.Read() AndAlso Not IsDBNull(Leser(0)) Then Pfad = Leser(0) & "." & NeueId
        Leser.Close()
        Befehl = New OleDbCommand("UPDATE profile SET profil_path = ? WHERE profil_id = ?", Db)
        Befehl.Parameters.Add("profil_path", OleDbType.VarWChar).Value = Pfad
        Befehl.Parameters.Add("profil_id", OleDbType.Integer).Value = NeueId
        Befehl.ExecuteNonQuery()
        If EigeneVerbindung Then DBC()
        Return NeueId
    End Function

    ''' <summary>
    ''' Whether the project database should be compacted: it has grown to twice the size noted after
    ''' the last compaction ([FileLogger] Datenbankgröße&lt;name&gt;, as dbw.exe notes it). Beenden: asked
    ''' at exit, where True starts dbk.exe; the size is then noted for the next check.
    ''' </summary>
    Public Shared Function PrüfeDatenbankoptimierung(ByVal Beenden As Boolean) As Boolean
        If Not IO.File.Exists(DataSource) Then Return False
        Dim Schlüssel As String = "Datenbankgröße" & IO.Path.GetFileNameWithoutExtension(DataSource)
        Dim Größe As Long = FileLen(DataSource)
        Dim Notiert As Long = Val(Ini.IniLese(ProjektName, Schlüssel, "0", ProgrammIni))
        If Notiert = 0 Then
            Ini.IniSchreibe(ProjektName, Schlüssel, Größe, ProgrammIni)
            Return False
        End If
        If Größe < 2 * Notiert Then Return False
        If Beenden Then Ini.IniSchreibe(ProjektName, Schlüssel, Größe, ProgrammIni)
        Return True
    End Function

    ''' <summary>
    ''' Database maintenance: dbw.exe compacts the project database (the program ends for it, the
    ''' connection must be closed) and starts the program again. Anlass: the menu that asks for it.
    ''' </summary>
    Public Shared Sub DatenbankUpdate(ByVal Anlass As String)
        DBC()
        Shell(IO.Path.Combine(Application.StartupPath, "dbw.exe") & " ""projekt:" & ProjektName & "|projektini:" & ProgrammIni & "|db:" & DataSource & "|aktion:" & DatabaseAktion.Komprimieren & "|statusmeldung:True|restart:True""", AppWinStyle.NormalFocus)
        End
    End Sub
End Class
