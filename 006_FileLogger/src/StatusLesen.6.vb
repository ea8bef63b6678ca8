' Compares source files with target files across all profiles and marks each file with a sync
' status. It creates two CSV files with header rows, has LeseDateien fill them per profile from
' PofilePool, then imports them into the Quelldateien and Zieldateien tables through the Text
' driver. Six SQL steps follow: join source to target, discount configured time offsets, flag
' length changes, mark changed and new files, and add target-only files as deleted. Each step
' calls status(False), and those calls must stay in line with the amount added to StatusMaxValue
' at the start.
Imports System.Windows.Forms
Imports DalleMex.Standard
Imports DalleMex.Meldung
Imports System.IO.Path
Imports System.IO.File
Imports System.IO.Directory
Imports System.Data.Odbc
Imports FileLoggerRuntime.Logfile
Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    Public Function Abgleich() As Boolean
        ' The 13 matches the number of status(False) calls below, so adding or removing a step
        ' means changing this value.
        StatusMaxValue += 13
        Deklarationen.Abbruch = False
        ' OpenMode.Output truncates both CSV files, so each run starts with only the header row;
        ' FileClose closes both before LeseDateien is called.
        FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Output)
        PrintLine(1, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""")
        FileOpen(2, AppData & "Temp\ZielDateien.csv", OpenMode.Output)
        PrintLine(2, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""zieldatei_ordner"";""zieldatei_name"";""zieldatei_datum"";""zieldatei_länge""")
        FileClose()
        Datenbank.DBO("")
        Datenbank.Sql("Select * FROM PofilePool;")
        Datenbank.DSO("", True)
        ' Any profile whose LeseDateien returns False stops the loop, and the function then
        ' returns False before any table is changed.
        While (Datenbank.Ds.Read())
            If LeseDateien(Datenbank.Ds("profil_id"), False) = False Then
                Deklarationen.Abbruch = True
                Exit While
            End If
        End While
        If Deklarationen.Abbruch Then
            Datenbank.DBC()
            Return False
        End If
        Datenbank.DBO("")
        Me.Text = "Datenabgleich"
        Schreibe(Deklarationen.MeinLogfile, "vergleiche gefundene Dateien", True, True, False, False)
        Schreibe(Deklarationen.MeinLogfile, "", False, True, False, False)
        Schreibe(Deklarationen.MeinLogfile, "Zuordnung Quell-/Zieldateien", False, False, True, False)
        Me.LabelOrdner.Text = "Schritt 1/6: Überprüfe Quelldateien"
        Doevent(0)
        Datenbank.Sql("DELETE * FROM Quelldateien;")
        Datenbank.DBE("", True, True)
        status(False)
        ' schema.ini describes the CSV columns for the Text driver. Both CSV files share the Temp
        ' folder, so it is rewritten before each import with that file's schema.
        WriteRessource(My.Resources.SchemaQuelldateien, "schema.ini")
        Datenbank.Sql("INSERT INTO Quelldateien  SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[QuellDateien.csv]")
        Datenbank.DBE("", True, True)
        status(False)
        Me.LabelOrdner.Text = "Schritt 2/6: Überprüfe Zieldateien"
        Doevent(0)
        status(False)
        Datenbank.Sql("DELETE * FROM ZielDateien;")
        Datenbank.DBE("", True, True)
        status(False)
        WriteRessource(My.Resources.SchemaZieldateien, "schema.ini")
        Datenbank.Sql("INSERT INTO Zieldateien  SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[ZielDateien.csv]")
        Datenbank.DBE("", True, True)
        status(False)
        Me.LabelOrdner.Text = "Schritt 3/6: Überprüfe Synchronstatus"
        Doevent(0)
        ' Only matching pairs are updated. The source row gets the target date and length and the
        ' absolute date gap in seconds. The matched target row is set to aktualisiert = -1, which
        ' step 6 relies on.
        Datenbank.Sql("UPDATE Quelldateien " & _
            "INNER JOIN ZielDateien ON (Quelldateien.profil_id = ZielDateien.profil_id) " & _
            "AND (Quelldateien.zieldatei_name = ZielDateien.zieldatei_name) AND " & _
            "(Quelldateien.zieldatei_ordner = ZielDateien.zieldatei_ordner) SET " & _
            "Quelldateien.zieldatei_datum = [ZielDateien].[zieldatei_datum], " & _
                "Quelldateien.quelle_differenz = Abs(DateDiff('s',[zieldateien].[zieldatei_datum],[quelldatei_datum])), ZielDateien.aktualisiert = -1, Quelldateien.aktualisiert = 0, " & _
                "Quelldateien.zieldatei_länge = [ZielDateien].[zieldatei_länge];")

        Datenbank.DBE("", True, True)
        status(False)
        Me.LabelOrdner.Text = "Schritt 4/6: Überprüfe Zeitdifferenzen"
        Doevent(0)
        If DifferenzStunden Then
            Schreibe(Deklarationen.MeinLogfile, "prüfe Sommerzeit-Differenz", False, False, True, False)
            ' The doubled offset is checked first so that a gap of twice the offset also drops to
            ' zero. With DifferenzStunden = 3600, a gap of 7200 becomes 0 here; a gap of 3605
            ' becomes 5 in the next update.
            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden * 2 & " WHERE (((Quelldateien.quelle_differenz)=" & DifferenzStunden * 2 & "));")
            Datenbank.DBE("", True, True)
            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden & " WHERE (((Quelldateien.quelle_differenz)>=" & DifferenzStunden & "));")
            Datenbank.DBE("", True, True)
        End If
        status(False)
        If DifferenzSekunden > 0 Then
            Schreibe(Deklarationen.MeinLogfile, "prüfe NTFS/FAT-32-Differenz", False, False, True, False)
            If DifferenzStunden Then
                ' This first removes the whole-hour offset less the tolerance. Then any gap up to
                ' DifferenzSekunden is treated as equal. With 3600 and 2, a gap of 3601 becomes 3
                ' and then 1, and ends as 0.
                Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden - DifferenzSekunden & " WHERE Quelldateien.quelle_differenz>=" & DifferenzStunden - DifferenzSekunden & " AND Quelldateien.aktualisiert=0;")
                Datenbank.DBE("", True, True)
            End If
            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE (((Quelldateien.quelle_differenz)<=" & DifferenzSekunden & ") AND ((Quelldateien.aktualisiert)=0));")
            Datenbank.DBE("", True, True)
        End If
        status(False)
        ' A size difference forces a non-zero gap, so the file counts as changed even when the
        ' dates match.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 1 WHERE (((Abs([quelldatei_länge]-[zieldatei_länge]))>0));")
        Datenbank.DBE("", True, True)
        status(False)
        Schreibe(Deklarationen.MeinLogfile, "ermittle Synchronstatus", True, True, False, False)
        Me.LabelOrdner.Text = "Schritt 5/6: markiere geänderte Dateien"
        Doevent(0)
        Schreibe(Deklarationen.MeinLogfile, "prüfe geänderte Dateien", False, False, True, False)
        ' The statement is passed in two Sql calls, the second holding the WHERE clause, before
        ' DBE runs it. Every row with a remaining gap is marked 3 (changed).
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 3 & ", Quelldateien.synchronstatus_aktuell = " & 3)
        Datenbank.Sql("WHERE (((Quelldateien.quelle_differenz)>0));")
        Datenbank.DBE("", True, True)
        status(False)
        ' Bedingung eines neuen Dateneintrags
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 1 & ", Quelldateien.synchronstatus_aktuell = " & 1)
        ' Runs after the status-3 update and overrides it for rows with no matched target date,
        ' marking them 1 (new).
        Datenbank.Sql("WHERE quelle_differenz>0 and zieldatei_datum is null;")
        Datenbank.DBE("", True, True)
        status(False)
        Me.LabelOrdner.Text = "Schritt 6/6: markiere gelöschte Dateien"
        Schreibe(Deklarationen.MeinLogfile, "prüfe gelöschte Dateien", False, False, True, False)
        Doevent(0)
        ' Target files that the join never marked with -1 have no source. They are added as source
        ' rows with ziel_gelöscht = -1 and status 7 (deleted).
        Datenbank.Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, " & _
            "zieldatei_name, zieldatei_datum, zieldatei_länge, ziel_gelöscht, synchronstatus_original, " & _
            "synchronstatus_aktuell )")
        Datenbank.Sql("SELECT Zieldateien.profil_id, Zieldateien.quelldatei_ordner, Zieldateien.quelldatei_name, " & _
               "Zieldateien.zieldatei_ordner, Zieldateien.zieldatei_name, Zieldateien.zieldatei_datum, " & _
               "Zieldateien.zieldatei_länge, -1 AS Ausdr1, " & 7 & " AS Ausdr2, " & 7 & " AS Ausdr3")
        Datenbank.Sql("FROM Zieldateien")
        Datenbank.Sql("WHERE (((Zieldateien.aktualisiert)=0));")
        Datenbank.DBE("", True, True)
        status(False)
        ' The "all up to date" message appears only when cmdShutdown is not positive and no row
        ' has a status above zero.
        If cmdShutdown <= 0 Then
            Datenbank.Sql("select count(*) as anzahl from quelldateien")
            Datenbank.Sql("where synchronstatus_original>0")
            Datenbank.DSO("", True)
            Datenbank.Ds.Read()
            If Datenbank.Ds("anzahl") = 0 Then
                Msg("Alle Dateien sind auf aktuellem Stand.", Stil.Info, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
            End If
        End If
        status(False)
        Datenbank.DBC()
        Return True
    End Function

End Class
