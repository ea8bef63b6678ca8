Imports Jet.OleDb
Imports JRO
Imports Dallemex

Public Class Datenbank

#Region " Deklaration und Definition "

    Public Enum FeldDefinition
        FeldName
        FeldWert
        Datentyp
    End Enum

    Public Shared DataSource As String = ""

    Public Shared Db As OleDbConnection
    Public Shared SqlString As String
    Public Shared ConnectionString As String
    Public Shared SqlCommand As OleDbCommand
    Public Shared Ds As OleDbDataReader
    Public Shared Ds1 As OleDbDataReader
    Public Shared DBEResult As Long = 0
    Public Shared FeldListe As ArrayList

    Public Const FeldTrenner As String = "#|||#"

#End Region

#Region " Datenbank "

    ''' <summary>
    ''' Datenbankverbindung Herstellen
    ''' </summary>
    ''' <param name="DatenbankSource">Pfad zur Datenbank</param>
    ''' <returns>True = Verbindung erfolgreich, False = Verbindung gescheitert</returns>
    ''' <remarks>DBO "Datenbank.mdb"</remarks>
    Public Shared Function DBO(Optional ByVal DatenbankSource As String = "") As Boolean

        If DatenbankSource = "" Then DatenbankSource = DataSource

        'Verbindung aufräumen um aufbau zu ermögichen
        DBC()

        Try
            'kann blieben da Sql definiert worden sein
            Sql()

            'Verbindungsstring
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & DatenbankSource

            'Verbindungsobjekt
            Db = New OleDbConnection(ConnectionString) : Db.Open()
            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Datenbankverbindung Schliessen
    ''' </summary>
    ''' <remarks>DBC</remarks>
    Public Shared Sub DBC()

        On Error Resume Next

        'Datenbankverbindung Updaten
        Ds.Close() : Ds = Nothing

        'Datenbankverbindung Schliessen
        Db.Close() : Db.Dispose() : Db = Nothing

    End Sub

#End Region

#Region " Datenbank Aktionen "

    ''' <summary>
    ''' Setzt das Aktualisiert Feld auf 0
    ''' </summary>
    ''' <param name="Tabelle">Tabelle</param>
    ''' <param name="Wert">Wert für Aktualisiert</param>
    ''' <remarks></remarks>
    Public Shared Function DBEAktualisiert(ByVal Tabelle As String, Optional ByVal Wert As Boolean = False) As Boolean

        Return DBE("UPDATE " & Tabelle & " SET aktualisiert = " & Wert & " WHERE aktualisiert=" & MyRuntimes.TrueToFalse(Wert), True, True)

    End Function

    ''' <summary>
    ''' Löscht den Inhalt einer Tabelle
    ''' </summary>
    ''' <param name="Tabelle">Tabelle</param>
    ''' <param name="WhereKlausel">Where Klausel</param>
    ''' <remarks></remarks>
    Public Shared Function DBELeeren(ByVal Tabelle As String, Optional ByVal WhereKlausel As String = "") As Boolean

        'Sql löschen
        Sql()

        'Datensatzlöschbefehl aufstellen
        Sql("delete * from " & Tabelle)

        'Where Klausel falls vorhanden
        If WhereKlausel <> "" Then Sql("where " & WhereKlausel)

        'Datensatz löschen
        Return DBE()

    End Function

    ''' <summary>
    ''' DB Execute (Insert, Update, Delete) - Kein Rückgabewert
    ''' </summary>
    ''' <param name="SqlCode">SqlCode den man Populieren will, Verwende Sub sql um den Sql Text zu erzeugen</param>
    ''' <returns>False bei Fehler. True wen kein Fehler auftritt</returns>
    ''' <remarks></remarks>
    Public Shared Function DBE(Optional ByVal SqlCode As String = "", Optional ByVal FehlermeldungAnzeigen As Boolean = True, Optional ByVal ReturnBeiFehlerOhneFehlermeldung As Boolean = True) As Boolean

        'Prüfen ob die Datenbankverbindung geöffnet ist.
        Dim Gestartet As Boolean = IsNothing(Db)

        Try
            'Wenn die Verbindung noch nicht aufgebaut wurde oder geschlossen wurde, diese neu herstellen
            If Gestartet Then DBO()

            'SqlText holen wenn kein anderer übergeben wurde
            If SqlCode = "" Then SqlCode = SqlString

            'Connection mit SQLString erstellen
            SqlCommand = New OleDbCommand(SqlCode, Db)
            DBEResult = SqlCommand.ExecuteNonQuery

            'erfolgreich
            DBE = True

        Catch ex As Exception
            If FehlermeldungAnzeigen Then
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler)
                DBE = False
            Else
                DBE = ReturnBeiFehlerOhneFehlermeldung
            End If
        End Try

        'SqlString löschen
        Sql()

        'Verbindung wieder schliessen wenn bei Funktionsaufruf offen
        If Gestartet Then DBC()

    End Function

#Region " FeldListe "

    Public Shared Sub FeldListeAppend(ByVal FeldName As String, ByVal FeldWert As String, ByVal Datentyp As OleDbType, Optional ByVal Initalisieren As Boolean = False)
        If Initalisieren Then FeldListe = New ArrayList
        If FeldName <> "" Then FeldListe.Add(FeldName & FeldTrenner & FeldWert & FeldTrenner & Datentyp)
    End Sub

#End Region

#Region " Insert Update "

    Public Shared Function DBI(ByVal Tabelle As String, Optional ByVal WhereKlausel As String = "", Optional ByVal DebugMode As Boolean = False) As Boolean
        Return DbExecute(True, Tabelle, FeldListe, WhereKlausel, DebugMode)
    End Function

    Public Shared Function DBU(ByVal Tabelle As String, Optional ByVal WhereKlausel As String = "", Optional ByVal DebugMode As Boolean = False) As Boolean
        Return DbExecute(False, Tabelle, FeldListe, WhereKlausel, DebugMode)
    End Function

    Private Shared Function DbExecute(ByVal Insert As Boolean, ByVal Tabelle As String, ByVal Felder As ArrayList, ByVal WhereKlausel As String, Optional ByVal DebugMode As Boolean = False) As Boolean

        Try

            'Prüfen ob die Feldliste gefüllt ist.

            If IsNothing(Felder) Then
                Meldung.Fehlermeldung("Daten konnten nicht gespeichert werden!##Die Felderliste enthält keine Daten.")
                Return False
            End If

            If Felder.Count = 0 Then
                Meldung.Fehlermeldung("Daten konnten nicht gespeichert werden!##Die Felderliste enthält keine Daten.")
                Return False
            End If

            'Kommabehandlung
            MyRuntimes.Komma(True)

            'SqlString löschen
            Sql()

            '
            'Sql Code für Insert / Update erstellen
            '
            Dim DbFeldNamen As String

            If Insert Then
                Sql("insert into " & Tabelle & " (")

                'Aufbauen des Insert Statement. Hier werden die Feldnamen definiert.
                '==================================================================

                For Each DbFeldNamen In Felder.ToArray

                    'Split, Feldname, Feldinhalt
                    Dim FeldSplit As String()
                    FeldSplit = Split(DbFeldNamen, FeldTrenner)

                    Sql(Dallemex.MyRuntimes.Komma(False) & FeldSplit(FeldDefinition.FeldName))

                Next

                Sql(") SELECT")
                Dallemex.MyRuntimes.Komma(True)

                'Aufbauen des Insert Statement. Hier werden die Feldnamen und Parameter definiert.
                '================================================================================

                Dim DbFeldVW As String

                For Each DbFeldVW In Felder.ToArray

                    'Split, Feldname, Feldinhalt
                    Dim FeldSplit As String()
                    FeldSplit = Split(DbFeldVW, FeldTrenner)

                    Sql(MyRuntimes.Komma(False) & "@" & FeldSplit(FeldDefinition.FeldName) & " As Feld" & FeldSplit(FeldDefinition.FeldName))

                Next
            Else
                Sql("Update " & Tabelle & " set")

                'Aufbauen des Update Statement. 
                '==============================

                Dim DbFeldUW As String

                For Each DbFeldUW In Felder.ToArray

                    'Split, Feldname, Feldinhalt
                    Dim FeldSplit As String()
                    FeldSplit = Split(DbFeldUW, FeldTrenner)

                    Sql(Dallemex.MyRuntimes.Komma(False) & FeldSplit(FeldDefinition.FeldName) & "=@" & FeldSplit(FeldDefinition.FeldName))

                Next

                'Wherebedingungen für Update
                If WhereKlausel <> "" Then Sql("where " & WhereKlausel)

            End If

            'Debugging
            If DebugMode Then MsgBox(SqlString)

            '
            'OledDB Instanzen!
            '
            Dim SqlConnect As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DataSource & ";")
            Dim SqlCom As OleDbCommand = New OleDbCommand(SqlString, SqlConnect)

            '
            'Variabl für Parameter im SQl Text definieren
            '
            Dim SqlDbTyp As OleDbType

            Dim DbFeldParameter As String

            For Each DbFeldParameter In Felder.ToArray

                'Split, Feldname, Feldinhalt
                Dim FeldSplit As String()
                FeldSplit = Split(DbFeldParameter, FeldTrenner)

                'Datentyp
                SqlDbTyp = FeldSplit(FeldDefinition.Datentyp)

                'Debugging
                If DebugMode Then MsgBox(FeldSplit(FeldDefinition.FeldName) & " = " & CheckNullString(FeldSplit(FeldDefinition.FeldWert), "null"))

                'Add Paramterer
                Dim ParamWert As String = Trim(FeldSplit(FeldDefinition.FeldWert))
                If ParamWert = "" Then
                    SqlCom.Parameters.Add("@" & FeldSplit(FeldDefinition.FeldName), SqlDbTyp).Value = DBNull.Value
                ElseIf IsNumeric(ParamWert) Then
                    SqlCom.Parameters.Add("@" & FeldSplit(FeldDefinition.FeldName), SqlDbTyp).Value = CheckNullString(ParamWert)
                Else
                    SqlCom.Parameters.Add("@" & FeldSplit(FeldDefinition.FeldName), SqlDbTyp).Value = ParamWert
                End If

            Next

            'string löschen um Konsequenzen die daraus entstehen vorzubeugen
            Sql()

            'Daten Speichern
            Try
                SqlConnect.Open()
                SqlCom.ExecuteNonQuery()
            Finally
                SqlConnect.Close()
                SqlConnect.Dispose()
            End Try

            'FeldListe Leeren
            FeldListe = New ArrayList
            Return True

        Catch ex As Exception
            Meldung.Fehlermeldung("Daten konnten nicht gespeichert werden!##" & ex.Message)

            'Fehler aufgetreten - FeldListe Leeren
            FeldListe = New ArrayList
            Return False

        End Try


    End Function

    Public Shared Function CheckNullString(ByVal Text As String, Optional ByVal NullValue As String = "null") As String

        Text = Trim(Text)

        Text = MyStrings.ReplaceAll(Text, "  ", " ")
        Text = MyStrings.ReplaceAll(Text, """", "''")

        If Text = "" Then Return NullValue

        If IsNumeric(Text) Then
            Text = MyStrings.ReplaceAll(Text, ".", "")
            Text = MyStrings.ReplaceAll(Text, ",", ".")
            Return Text
        Else
            Return """" & Text & """"
        End If

    End Function

#End Region

#End Region

#Region " Sortierung "

    ''' <summary>
    ''' Sortiert eine Tabelle neu durch.
    ''' </summary>
    ''' <param name="Tabelle">Tabelle</param>
    ''' <param name="IDFeld">IDFeld</param>
    ''' <param name="Sortfeld">Sortfeld</param>
    Public Shared Sub DBENeuSortierung(ByVal Tabelle As String, ByVal IDFeld As String, ByVal Sortfeld As String, Optional ByVal SortAltFeld As String = "")

        'Prüfen ob die Datenbankverbindung geöffnet ist.
        Dim Gestartet As Boolean = IsNothing(Db)

        'Wenn die Verbindung noch nicht aufgebaut wurde oder geschlossen wurde, diese neu herstellen
        If Gestartet Then DBO()

        'löschen der TempTabelle
        DropTable()

        'Temptabelle mit Sort für Nullwerte
        DBE("SELECT " & IDFeld & " AS Sort, Sort AS " & IDFeld & " INTO tmp FROM " & Tabelle & " WHERE " & IDFeld & " Is Null")

        'Temtabelle mit Sort für restliche Sätze
        DBE("INSERT INTO tmp ( " & IDFeld & " ) SELECT " & IDFeld & " FROM " & Tabelle & " ORDER BY " & Sortfeld)

        'Datensätze von der Tabelle holen eingestellt auf Sortierung
        DBE("UPDATE " & Tabelle & " INNER JOIN tmp ON " & Tabelle & "." & IDFeld & " = tmp." & IDFeld & " SET " & Tabelle & ".Sort = tmp.Sort")

        If SortAltFeld <> "" Then DBE("UPDATE " & Tabelle & " SET " & SortAltFeld & " = Sort")

        'löschen der TempTabelle
        DropTable()

        'Verbindung wieder schliessen wenn bei Funktionsaufruf offen
        If Gestartet Then DBC()

    End Sub

#End Region

#Region " Datensatz Fetching "

    ''' <summary>
    ''' ADO.NET Datare Reader Open
    ''' </summary>
    ''' <param name="SqlCode">Sql Code</param>
    ''' <returns>True wenn erfolgreich, False wenn gescheitert</returns>
    ''' <remarks>Fetching</remarks>
    Public Shared Function DSO(Optional ByVal SqlCode As String = "", Optional ByVal FehlermeldungAnzeigen As Boolean = True) As Boolean

        Try
            'Datenbank verbunden? nein? Dann verbinden!
            If IsNothing(Db) Then DBO()

            'SqlText holen wenn kein anderer übergeben wurde
            If SqlCode = "" Then SqlCode = SqlString

            'Connection mit Sql String erstellen
            SqlCommand = New OleDbCommand(SqlCode, Db)
            Sql() : Ds = SqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            Return True

        Catch ex As Exception
            If FehlermeldungAnzeigen Then Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try

    End Function

    Public Shared Function DSO1(Optional ByVal SqlCode As String = "", Optional ByVal FehlermeldungAnzeigen As Boolean = True) As Boolean

        Try
            'Datenbank verbunden? nein? Dann verbinden!
            If IsNothing(Db) Then DBO()

            'SqlText holen wenn kein anderer übergeben wurde
            If SqlCode = "" Then SqlCode = SqlString

            'Connection mit Sql String erstellen
            SqlCommand = New OleDbCommand(SqlCode, Db)
            Sql() : Ds1 = SqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            Return True

        Catch ex As Exception
            If FehlermeldungAnzeigen Then Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Schliesst den DataReader
    ''' </summary>
    ''' <remarks>Fetching</remarks>
    Public Shared Function DSC() As Boolean

        On Error Resume Next

        Ds.Close() : Ds = Nothing

        If Not IsNothing(Db) AndAlso Db.State = ConnectionState.Closed Then Db.Dispose() : Db = Nothing

    End Function

    ''' <summary>
    ''' Liest Die Datensätze aus
    ''' </summary>
    ''' <param name="Tabelle">Tabelle (Optional) FALLS der Datareader nicht Initialisiert ist!</param>
    ''' <param name="WhereKlausel">Where Klausel</param>
    ''' <returns>True wenn Datensätze da sind, False wenn sie nicht da sind oder es zu einem Fehler gekommen ist</returns>
    ''' <remarks>Fething</remarks>
    Public Shared Function DSR(Optional ByVal Tabelle As String = "", Optional ByVal WhereKlausel As String = "", Optional ByVal KeineMeldung As Boolean = False) As Boolean

        Dim Gestartet As Boolean = IsNothing(Db)

        Try

            'Datenbank verbunden? nein? Dann verbinden!
            If Gestartet Then DBO()

            If Tabelle <> "" Then
                Sql()
                Sql("select * from " & Tabelle)
                If WhereKlausel <> "" Then Sql("where " & WhereKlausel)
            End If

            'Connection mit Sql String erstellen
            SqlCommand = New OleDbCommand(SqlString, Db)
            Sql() : Ds = SqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            'Datasatz lesen
            Ds.Read()

            Try
                Dim b As String = Ds(0)

                Return True

            Catch ex As Exception

                Return False
            End Try

        Catch ex As Exception
            If Not KeineMeldung Then Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try

    End Function

#End Region

#Region " DB Select "

    ''' <summary>
    ''' Fragt die Anzahl der Datensätze in einer Tabelle ab.
    ''' </summary>
    ''' <param name="Tabelle">Tabelle</param>
    ''' <param name="WhereKlausel">OPTIONAL: Where Klausel ohne Where</param>
    ''' <returns>Anzahl Datensätze</returns>
    ''' <remarks>DSCount(Tabelle, "Feld1=1 and Feld2=2")</remarks>
    Public Shared Function DSCount(ByVal Tabelle As String, Optional ByVal WhereKlausel As String = "", Optional ByVal Debugmode As Boolean = False) As Long

        Dim Gestartet As Boolean = IsNothing(Db)

        Try

            'Datenbank verbunden? nein? Dann verbinden!
            If Gestartet Then DBO()

            'Sql erstellen
            Sql()
            Sql("select count(*) as Anzahl from " & Tabelle)
            If WhereKlausel <> "" Then Sql("where " & WhereKlausel)

            'Debugging
            If Debugmode Then MsgBox(SqlString)

            'Werte aufzeichnen
            DSR()
            Dim Anzahl As Long = Ds("Anzahl")

            'Verbindung wieder schliessen wenn bei Funktionsaufruf offen
            If Gestartet Then DBC()

            'Wert übernehmen
            Return Anzahl

        Catch ex As Exception
            If Gestartet Then DBC()
            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Gibt die Summe der Felder aus
    ''' </summary>
    ''' <param name="Tabelle">Tabelle</param>
    ''' <param name="Feld">Feld</param>
    ''' <param name="WhereKlausel">Where Klausel</param>
    ''' <returns>Summe der Datensätze</returns>
    ''' <remarks>Breche bei fehler ab sonst 0 zurück</remarks>
    Public Shared Function DSSumme(ByVal Tabelle As String, ByVal Feld As String, Optional ByVal WhereKlausel As String = "") As Long

        Dim Gestartet As Boolean = IsNothing(Db)

        Try
            'Datenbank verbunden? nein? Dann verbinden!
            If Gestartet Then DBO()

            'Sql erstellen
            Sql()
            Sql("select sum(" & Feld & ") as Summe from " & Tabelle)
            If WhereKlausel <> "" Then Sql("where " & WhereKlausel)

            'Werte aufzeichnen
            DSR()
            Dim Summe As Long = Ds("Summe")

            'Verbindung wieder schliessen wenn bei Funktionsaufruf offen
            If Gestartet Then DBC()

            'Wert übernehmen
            Return Summe

        Catch ex As Exception
            If Gestartet Then DBC()
            Return 0
        End Try


    End Function

#End Region

#Region " Sql Preparation "

    ''' <summary>
    ''' Fügt einen Dirty Sql Text hinzu
    ''' </summary>
    ''' <param name="text">Dirty Text</param>
    ''' <remarks>Pupoliert den globalen SqlString. Wenn der Parameter leer ist, wird SqlString geleert</remarks>
    Public Shared Sub Sql(Optional ByVal text As String = "")
        If text = "" Then
            SqlString = ""
            Exit Sub
        End If
        SqlString = SqlString & " " & Trim(text)

    End Sub

#End Region

#Region " Datenbank Compactieren "

    ''' <summary>
    ''' Kompaktiert eine Datenbank
    ''' </summary>
    ''' <param name="DbOld">Alte DB</param>
    ''' <param name="Statusmeldung">Statusmeldung</param>
    ''' <returns>True/False</returns>
    Public Shared Function DBCompact(ByVal DbOld As String, Optional ByVal Statusmeldung As Boolean = False, Optional ByVal StatusAnzeigen As Boolean = True, Optional ByVal FehlermeldungAnzeigen As Boolean = True) As Boolean

        If StatusAnzeigen Then Status.Show(Status.StatusAktion.StatusImGange, 2, "Datenbank wird reorganisiert", "Status")

        Dim DbTmp As String = DbOld & ".tmp"

        'Bestehende temp löschen
        If System.IO.File.Exists(DbTmp) Then System.IO.File.Delete(DbTmp)

        If StatusAnzeigen Then Status.Show(Status.StatusAktion.Beendet)

        'Kompaktieren
        Dim JetEngine = New JRO.JetEngine

        Try
            'Kompaktieren
            JetEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbOld & "", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbTmp & ";Jet OLEDB:Engine Type=5")

            'Alte Datenbank löschen
            Kill(DbOld)

            'TempDB den alten Namen geben
            Rename(DbTmp, DbOld)

            If StatusAnzeigen Then Status.Show(Status.StatusAktion.Beendet)

            'Erfolgsmeldung
            If Statusmeldung Then Meldung.Msg("Reorganisation der Datenbank erfolgreich abgeschlossen!")

            If StatusAnzeigen Then Status.Close()

            Return True

        Catch ex As Exception

            If StatusAnzeigen Then Status.Show(Status.StatusAktion.Beendet)

            'Fehlermeldung
            If FehlermeldungAnzeigen Then Meldung.Fehlermeldung(ex.Message)

            'Temp löschen
            If System.IO.File.Exists(DbTmp) AndAlso System.IO.File.Exists(DbOld) Then Kill(DbTmp)

            If StatusAnzeigen Then Status.Close()

            Return False

        End Try

    End Function

#End Region

#Region " DB Compact Nur "

    ''' <summary>
    ''' Verdichtet eine Datenbank
    ''' </summary>
    ''' <param name="Datenbank">Pfad zur Datenbank</param>
    ''' <returns>True wenn erfolgreich, sonst False</returns>
    Public Shared Function DBRepair(ByVal Datenbank As String) As Boolean
        Try
            Status.Show(Status.StatusAktion.StatusImGange, 2, "Datenbank wird repariert", "Status")

            Dim DaoEngine As New DAO.DBEngine

            'Wenn das File temp vorhanden ist, dieses löschen.
            If System.IO.File.Exists(Datenbank & ".tmp") Then Kill(Datenbank & ".tmp")

            'Repair
            DaoEngine.CompactDatabase(Datenbank, Datenbank & ".tmp")

            'Copy Daten
            FileCopy(Datenbank & ".tmp", Datenbank)

            Try
                Kill(Datenbank & ".tmp")
            Catch ex As Exception
            End Try

            Status.Show(Status.StatusAktion.Beendet)

            Meldung.Msg("Die Reparatur der Datenbank wurde erfolgreich abgeschlossen.")

            Status.Close()

            Return True

        Catch ex As Exception
            Status.Show(Status.StatusAktion.Beendet)
            Meldung.Fehlermeldung(ex.Message & "##Die Reparatur der Datenbank war nicht erfolgreich")

            Status.Close()
            Return False

        End Try

    End Function

#End Region

#Region " Tabelle Löschen "

    ''' <summary>
    ''' Löscht eine Tabelle
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <returns></returns>
    ''' <remarks>DropTable("Artikel")</remarks>
    Public Shared Function DropTable(Optional ByVal Tabelle As String = "tmp") As Boolean
        Return DBE("drop table " & Tabelle, False, False)
    End Function

#End Region

#Region " Schema.ini von Access "

    Public Shared Sub ErstelleSchemaIni(ByVal Resource As String, ByVal SchemaIniZielOrdner As String)

        Dim CurID As Integer = FreeFile()

        'Wenn kein Stammverzeichnis vorhanden, diese erstellen
        If Not System.IO.Directory.Exists(SchemaIniZielOrdner) Then System.IO.Directory.CreateDirectory(SchemaIniZielOrdner)

        SchemaIniZielOrdner = MyStrings.Backslash(SchemaIniZielOrdner)

        FileOpen(CurID, SchemaIniZielOrdner & "schema.ini", OpenMode.Output)

        PrintLine(CurID, Resource)

        FileClose(CurID)

    End Sub

#End Region

#Region " Datenbankversion prüfen "

    ''' <summary>
    ''' Prüft die Datenbankversion
    ''' </summary>
    ''' <param name="Programmdatei">Programmdatei</param>
    ''' <param name="Datenquelle">Datenquelle</param>
    ''' <returns>True = Passt, False = Wenn nicht</returns>
    Public Shared Function PrüfeDatenbankVersion(ByVal Programmdatei As String, ByVal Datenquelle As String) As Boolean

        Dim Update As Boolean

        If System.IO.File.Exists("resource.mdb") Then

            MyDatenbank.Dateiversion(Programmdatei, MyDatenbank.Versionstyp.Dateiversion)

            Try

                DBO()

                If Not DSR("Admin", , True) Then
                    'Fehler beim abfragen, DB zu alt
                    Update = True
                Else
                    'Werte geholt, prüfen
                    If MyDatenbank.ProgMajor > Ds("Major") OrElse (MyDatenbank.ProgMajor = Ds("Major") AndAlso MyDatenbank.ProgMinor > Ds("Minor")) Then Update = True
                End If
                DBC()

                If Update Then

                    FileCopy("resource.mdb", IO.Path.GetDirectoryName(Datenquelle) & "\neu.mdb")
                    DataSource = System.IO.Path.GetDirectoryName(Datenquelle) & "\neu.mdb"

                    DBO()

                    'Rohdaten von der Adminupdate laden
                    DSO("SELECT * FROM AdminUpdate WHERE Import=-1 ORDER BY Sort,Tabelle", True)

                    'Tabellenarray
                    Dim Tabellen(0) As String
                    Dim TbIndex As Long = 0

                    'Ds durchlaufen und Tabellen zum Updaten in Array 
                    Do While Ds.Read
                        ReDim Preserve Tabellen(TbIndex)
                        Tabellen(Tabellen.Length - 1) = Ds("Tabelle")
                        TbIndex += 1
                    Loop

                    'Dateiupdate erstellen
                    Status.Show(Status.StatusAktion.StatusImGange, Tabellen.Length + 1, "Datenübernahme", "Datenbankupdate")
                    For Each Tabelle In Tabellen

                        Status.Show(Status.StatusAktion.Beendet, , "Datenübernahme Tabelle " & Tabelle)

                        'Daten löschen
                        DBE("delete * from " & Tabelle)

                        'Daten übernehmen!
                        DBE("INSERT INTO " & Tabelle & " SELECT * FROM [" & Datenquelle & "]." & Tabelle)

                    Next

                    'Neue Version setzen
                    DBE("update Admin set " & _
                        " major=" & MyDatenbank.ProgMajor & _
                        ",minor=" & MyDatenbank.ProgMinor & _
                        ",build=" & MyDatenbank.ProgRevision)

                    Status.Show(Status.StatusAktion.Beendet)

                    DBC()

                    'Files verschieben
                    Try
                        MyIO.FileMove(DataSource, Datenquelle)
                    Catch ex As Exception
                        Meldung.Fehlermeldung(ex.Message)
                        Return False
                    End Try

                    'Neue DB übernehmen
                    DataSource = Datenquelle

                End If

            Catch ex As Exception
                Meldung.Fehlermeldung(ex.Message)
                Return False
            End Try

        End If

        Return True

    End Function

#End Region

#Region " DBNull Feldauswertung "

    ''' <summary>
    ''' Liefert ein Row Object oder aber einen Leerstring zurück wenn der Wert DBNull ist.
    ''' </summary>
    ''' <param name="Feldname">Feldname</param>
    ''' <returns>Row Object oder leerstring</returns>
    ''' <remarks></remarks>
    Public Shared Function Row(ByVal Feldname As String) As Object
        Try
            If IsDBNull(Ds(Feldname)) Then Return "" Else Return Ds(Feldname)
        Catch ex As Exception
            Return ""
        End Try

    End Function

#End Region

#Region " Tabellen holen "

    ''' <summary>
    ''' Holt alle Felder einer Accesstabelle aus einer Datenbank und übergibt diese als Arraylist zurück
    ''' </summary>
    ''' <param name="Datenbank">Datenbankpfad ohne Schutz.</param>
    ''' <returns>Arraylist der Feldnamen</returns>
    ''' <remarks></remarks>
    Public Shared Function HoleTabellenFelder( _
            ByVal Datenbank As String, _
            ByVal Tabelle As String, _
            Optional ByVal FelderIgnorierenKommaSepariert As String = "" _
        ) As ArrayList

        'Rückgabewert Felder
        Dim Felder As ArrayList

        'Rückgabewert bestätigen
        Felder = New ArrayList

        Dim StartAbfrage As Boolean = False

        FelderIgnorierenKommaSepariert = "," & FelderIgnorierenKommaSepariert & ","
        FelderIgnorierenKommaSepariert = LCase(FelderIgnorierenKommaSepariert)

        Try
            'Connection string
            Dim ConnectionString As String = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Datenbank)

            'Objekte instanzieren
            Using connection As New Jet.OleDb.OleDbConnection(ConnectionString)

                'Verbindung öffnen
                connection.Open()

                'Schemabefehl für Access abfassen
                Dim CatalogTable As DataTable = connection.GetSchema("Columns")

                '
                '   Table_Name wichtig zum Filtern
                '   Table_Type wichtig um Sichten zu nehmen
                '   Column_Name von Interesse
                '
                For Each row As DataRow In CatalogTable.Rows

                    If LCase(row.Item("TABLE_NAME")) = LCase(Tabelle) Then

                        'Feld nur hinzufügen wenn es nicht im Ignorierfelder ist
                        If Not MyStrings.IstIn("," & row.Item("COLUMN_NAME") & ",", FelderIgnorierenKommaSepariert) Then Felder.Add(row.Item("COLUMN_NAME"))

                        'Ab nun ist der Cursor in der Tabelle von Interesse, da die Datensätze auf Tabellen sortiert sind!
                        StartAbfrage = True

                    Else
                        'Verlassen der Schleife
                        If StartAbfrage = True Then Exit For
                    End If
                Next

            End Using

            Return Felder

        Catch ex As Exception

            Meldung.Fehlermeldung(ex.Message)

        End Try

        Return Felder

    End Function

    Public Shared Function HoleTabellen( _
        ByVal Datenbank As String, _
        Optional ByVal InklusiveAbfragen As Boolean = True) As ArrayList
        'InklusiveAbfragen als optionaler Parameter, falls inklusive der Abfragen 
        'erkannt werden sollen oder nicht. Versteckte Access-Objekte werden nie erkannt

        'Rückgabewert Tabellen
        Dim Tabellen As ArrayList

        'Rückgabewert bestätigen
        Tabellen = New ArrayList()

        Try
            'Connection string
            Dim ConnectionString As String = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Datenbank)

            'Objekte instanzieren
            Using connection As New Jet.OleDb.OleDbConnection(ConnectionString)

                'Verbindung öffnen
                connection.Open()

                'Schemabefehl für Access abfassen
                Dim CatalogTable As DataTable = connection.GetSchema("Tables")

                'Schleife durch alle Tabellen
                For Each row As DataRow In CatalogTable.Rows

                    Select Case row("TABLE_TYPE")
                        Case "TABLE"
                            'Benötigt den System.Data.OleDB tatsächlich
                            Tabellen.Add((row("TABLE_NAME")).ToString)

                        Case "VIEW"

                            If Not InklusiveAbfragen Then Exit Select
                            'Queries show as views
                            Tabellen.Add((row("TABLE_NAME")).ToString)

                    End Select

                Next

            End Using

        Catch ex As Exception

            Meldung.Fehlermeldung(ex.Message)

        End Try

        Return Tabellen

    End Function

#End Region


End Class
