' Compares the files found for every profile in the PofilePool group with the previous state in
' the Dateien table, and assigns each file a synchronisation status code. FtpSynchronisation first
' writes the headers of two CSV files. LeseDateien then runs once per profile. The CSV files are
' imported into the Quelldateien and ZielDateien staging tables, and a series of Access SQL
' updates sets the flags and status codes. Form fields such as Ds, Abbruch, StatusMaxValue and the
' DifferenzSekunden/DifferenzStunden tolerances are shared with the other parts of StatusLesen.
' The DB* helpers must be called in order: DBO before DSO or DBE, and DBC on every exit.
Imports System.Data.OleDb
Imports Database.Datenbank
Imports Dallemex.Meldung
Imports FileLoggerRuntime.Logfile
Imports Dallemex
Imports FileLoggerRuntime

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when at least one Quelldateien row ends with synchronstatus_aktuell
    ''' greater than zero. It returns False on abort, and also when nothing needs syncing.
    ''' </summary>
    Public Function FtpSynchronisation() As Boolean
        StatusMaxValue = StatusMaxValue
        ' Adds 32 steps to the progress range for the status() calls below.
        StatusMaxValue = StatusMaxValue + 32

        Abbruch = False
        ' Opening with OpenMode.Output truncates both CSV files to just a header row. The header
        ' names must match the columns that the INSERT ... SELECT * statements below expect.
        ' FileClose() with no argument closes both handles.
        FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Output)
        PrintLine(1, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""")
        FileOpen(2, AppData & "Temp\ZielDateien.csv", OpenMode.Output)
        PrintLine(2, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""zieldatei_ordner"";""zieldatei_name"";""zieldatei_datum"";""zieldatei_länge""")
        FileClose()

        DBO()
        Sql("SELECT Profile.ftp_host, Profile.ftp_user")
        Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        Sql("GROUP BY Profile.ftp_host, Profile.ftp_user;")
        DSO()

        ProfilZähler = 0
        While Ds.Read
            ProfilZähler = ProfilZähler + 1
        End While
        ' The GROUP BY gives one row per distinct host/user pair, so this check aborts when the
        ' group mixes accounts. It also aborts when the pool is empty, because then the count is
        ' zero.
        If ProfilZähler <> 1 Then
            Meldung.Msg("Um mehrere FTP-Profile gemeinem zu synchronisieren, müssen alle die selben Zugangsdaten haben. Host, Benutzer und Passwort (auch nicht gespeicherte) müssen übereinstimmen.", Meldung.Stil.Forbidden,,, "Ausgewählte Gruppe enthält unterschiedliche FTP-Profile")
            Abbruch = True
        End If

        ' Shared abort path: close the database, store the abort flag in the registry settings,
        ' then notify the user and the log, finish the progress display, and return False.
        If Abbruch Then
            DBC()
            SaveSetting(ProjektName, "Default", "Abbruch", True)
            Meldung.Msg("Synchronisation wurde abgebrochen.")
            Logfile.Schreibe(Deklarationen.MeinLogfile, "Synchronisation wurde abgebrochen.", True, True)
            status(True)
            Return False
        End If


        Sql("Select * FROM PofilePool;")
        DSO()

        ' Reads the files of each pooled profile in turn. The first failed LeseDateien call stops
        ' the loop and takes the abort path below.
        While Ds.Read
            Dim ProfilId As Long = Ds("profil_id")
            If LeseDateien(ProfilId, True) = False Then
                Abbruch = True
                Exit While
            End If
        End While

        If Abbruch Then
            DBC()
            SaveSetting(ProjektName, "Default", "Abbruch", True)
            Meldung.Msg("Synchronisation wurde abgebrochen.")
            Logfile.Schreibe(Deklarationen.MeinLogfile, "Synchronisation wurde abgebrochen.", True, True)
            status(True)
            Return False
        End If

        DBO()
        Me.Text = "Datenvergleich"


        Logfile.Schreibe(Deklarationen.MeinLogfile, "vergleiche gefundene Dateien", True, True)
        Logfile.Schreibe(Deklarationen.MeinLogfile, "")

        Logfile.Schreibe(Deklarationen.MeinLogfile, "Zuordnung Quell-/Zieldateien", False, False, True)

        ' Empties both staging tables, so the import holds only this run's data.
        Sql("DELETE * FROM Quelldateien;")
        DBE()
        status()
        Sql("DELETE * FROM ZielDateien;")
        DBE()
        status()

        LabelOrdner.Text = "Importiere Dateien..."
        ' schema.ini is rewritten before each import because both CSV files share this one file
        ' name, and the text driver reads their column layout from it.
        WriteRessource(My.Resources.SchemaQuelldateien, "schema.ini")
        Sql("INSERT INTO Quelldateien SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[QuellDateien.csv]")
        DBE()
        ' Drops imported rows in which both folder and name are empty, such as blank trailing
        ' lines.
        Sql("DELETE * FROM Quelldateien WHERE (((Quelldateien.quelldatei_ordner) Is Null) AND ((Quelldateien.quelldatei_name) Is Null));")
        DBE()
        status()

        WriteRessource(My.Resources.SchemaZieldateien, "schema.ini")
        Sql("INSERT INTO Zieldateien SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[ZielDateien.csv]")
        DBE()
        Sql("DELETE * FROM Zieldateien WHERE (((Zieldateien.quelldatei_ordner) Is Null) AND ((Zieldateien.quelldatei_name) Is Null));")
        DBE()
        status()


        LabelOrdner.Text = "Zuordnung Quelle-Ziel..."
        ' Pairs each source row with the target row of the same profile, target folder and target
        ' name. The target date and length are copied onto the source row, and the target row is
        ' marked aktualisiert so that it is excluded from the next insert.
        Sql("UPDATE Quelldateien INNER JOIN Zieldateien ON (Quelldateien.zieldatei_name = Zieldateien.zieldatei_name) AND (Quelldateien.zieldatei_ordner = Zieldateien.zieldatei_ordner) AND (Quelldateien.profil_id = Zieldateien.profil_id) SET Quelldateien.zieldatei_datum = [Zieldateien].[zieldatei_datum], Quelldateien.zieldatei_länge = [Zieldateien].[zieldatei_länge], Zieldateien.aktualisiert = -1, quelldateien.quelle_neu=0;")
        DBE()
        status()

        ' Target files without a matching source row are added as rows with ziel_neu=-1 and no
        ' source date. Because their quelldatei_datum is Null, they are later flagged
        ' quelle_gelöscht.
        Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge, ziel_neu, quelle_neu )")
        Sql("SELECT Zieldateien.profil_id, Zieldateien.quelldatei_ordner, Zieldateien.quelldatei_name, Zieldateien.zieldatei_ordner, Zieldateien.zieldatei_name, Zieldateien.zieldatei_datum, Zieldateien.zieldatei_länge, -1 AS Ausdr1, 0 AS Ausdr2")
        Sql("FROM(Zieldateien)")
        Sql("WHERE (((Zieldateien.aktualisiert)=0));")
        DBE()
        status()

        LabelOrdner.Text = "Prüfe Dateiänderungen..."
        ' Clears the old links so that only files matched in this run carry a datei_id in Dateien.
        Sql("UPDATE Dateien SET Dateien.datei_id = Null WHERE (((Dateien.datei_id) Is Not Null));")
        DBE()
        status()

        ' Matches current rows against the stored Dateien state by profile and source path. It
        ' stores absolute time differences in seconds for both sides and writes the row's datei_id
        ' into Dateien as the link used further down.
        Sql("UPDATE Dateien INNER JOIN Quelldateien ON (Dateien.profil_id = Quelldateien.profil_id) AND (Dateien.quelldatei_ordner = Quelldateien.quelldatei_ordner) AND (Dateien.quelldatei_name = Quelldateien.quelldatei_name) SET Quelldateien.quelle_differenz = Abs(DateDiff('s',[Quelldateien].[quelldatei_datum],[dateien].[quelldatei_datum])), Quelldateien.ziel_differenz = Abs(DateDiff('s',[Quelldateien].[zieldatei_datum],[dateien].[zieldatei_datum])), Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Dateien.datei_id = [Quelldateien].[datei_id], Quelldateien.aktualisiert = 0;")
        DBE()
        status()
        ' Tolerance for clock offsets. With DifferenzSekunden=2 and DifferenzStunden=3600, a
        ' difference of 3598 falls in (2, 3600] and becomes 3600. The next block then subtracts
        ' 3600, which leaves 0.
        If DifferenzSekunden > 0 And DifferenzStunden > 0 Then
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]+" & DifferenzSekunden & "  WHERE (((Quelldateien.quelle_differenz)>" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)<=" & DifferenzStunden & "));")
            DBE()
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]+" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)>" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)<=" & DifferenzStunden & "));")
            DBE()
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.quelle_differenz)<-" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)>=-" & DifferenzStunden & "));")
            DBE()
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)<-" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)>=-" & DifferenzStunden & "));")
            DBE()
        End If

        ' Removes a whole offset from differences at or above DifferenzStunden. For example, 3605
        ' becomes 5.
        If DifferenzStunden > 0 Then
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden & " WHERE quelle_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            DBE()
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden & " WHERE ziel_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            DBE()
        End If
        status()

        ' Differences within DifferenzSekunden are treated as no change. For example, with a
        ' tolerance of 2, a difference of 1 becomes 0.
        If DifferenzSekunden > 0 Then
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE quelle_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            DBE()
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = 0 WHERE ziel_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            DBE()
        End If
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe Differenzen der Dateilänge", False, False, True)

        ' Adds the length difference to the time difference, so a changed size alone still counts
        ' as a change on that side.
        Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_differenz = [Quelldateien].[quelle_differenz]+Abs([Quelldateien].[quelldatei_länge]-[dateien].[quelldatei_länge]), Quelldateien.ziel_differenz = [Quelldateien].[ziel_differenz]+Abs([Quelldateien].[zieldatei_länge]-[dateien].[zieldatei_länge]);")
        DBE()

        status()

        Sql("UPDATE quelldateien SET quelle_differenz = 0, aktualisiert=0  where quelle_differenz = 1 and  aktualisiert=-1;")
        DBE()

        ' Any remaining positive difference on a row that was not already updated marks that side
        ' as changed.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1 WHERE quelle_differenz>0 and aktualisiert = 0;")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.ziel_geändert = -1 WHERE ziel_differenz>0 and aktualisiert = 0;")
        DBE()
        status()
        ' New-file flags: every row is first set to new, then rows linked to Dateien and sides
        ' without a date are cleared. This leaves a side new only when it has a date and no stored
        ' record.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = -1, Quelldateien.ziel_neu = -1;")
        DBE()
        status()

        Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0;")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = 0 WHERE (((Quelldateien.quelldatei_datum) Is Null));")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.ziel_neu = 0 WHERE (((Quelldateien.zieldatei_datum) Is Null));")
        DBE()
        status()

        ' Rows that are new on both sides, or changed on both sides, are handled as changed on
        ' both sides. They are then decided by the newer timestamp below.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Quelldateien.quelle_geändert = -1, Quelldateien.ziel_geändert = -1, quelle_ziel_differenz=1")
        Sql("WHERE (quelle_neu=-1 AND ziel_neu=-1) OR (quelle_geändert=-1 AND ziel_geändert=-1);")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe Dateidifferenzen ", False, False, True)

        ' Any nonzero combined difference marks the row as differing between source and target.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = 1")
        Sql("WHERE ((([quelle_differenz]+[ziel_differenz])<>0));")
        DBE()
        status()

        ' A negative DateDiff from the source date to the target date means the source is newer. A
        ' positive value, handled in the next statement, means the target is newer.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_neuer = -1")
        Sql("WHERE (((Quelldateien.quelle_ziel_differenz)=1) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))<0));")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.ziel_neuer = -1")
        Sql("WHERE (((Quelldateien.quelle_ziel_differenz)=1) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))>0));")
        DBE()
        status()


        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe gelöschte Quelldateien", False, False, True)

        ' A missing date on a row that was not updated means the file no longer exists on that
        ' side.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_gelöscht = -1 WHERE quelldatei_datum Is Null and aktualisiert =0;")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe gelöschte Zieldateien", False, False, True)

        Sql("UPDATE Quelldateien SET Quelldateien.ziel_gelöscht = -1 WHERE zieldatei_datum Is Null and aktualisiert =0;")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe neue Quelldateien", False, False, True)
        LabelOrdner.Text = "Synchronstatus ermitteln..."
        ' Status codes are applied in sequence, so a later UPDATE overrides an earlier one on the
        ' same row. Code 1 marks source-new rows, 2 target-new rows, 3 and 4 rows changed on one
        ' side only, and 5 and 6 rows changed on both sides with the newer side deciding. A row
        ' changed on both sides with equal timestamps receives neither 5 nor 6.
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 1 & ", Quelldateien.synchronstatus_aktuell = " & 1)
        Sql("WHERE (((Quelldateien.quelle_neu)=-1));")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe neue Zieldateien", False, False, True)
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 2 & ", Quelldateien.synchronstatus_aktuell = " & 2)
        Sql("WHERE (((Quelldateien.ziel_neu)=-1));")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe geänderte Quelldateien", False, False, True)
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 3 & ", Quelldateien.synchronstatus_aktuell = " & 3)
        Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=0));")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe geänderte Zieldateien", False, False, True)
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 4 & ", Quelldateien.synchronstatus_aktuell = " & 4)
        Sql("WHERE (((Quelldateien.quelle_geändert)=0) AND ((Quelldateien.ziel_geändert)=-1));")
        DBE()
        status()

        Logfile.Schreibe(Deklarationen.MeinLogfile, "prüfe beidseitig geänderte Dateien", False, False, True)
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 5 & ", Quelldateien.synchronstatus_aktuell = " & 5)
        Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=-1) AND ((Quelldateien.quelle_neuer)=-1));")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 6 & ", Quelldateien.synchronstatus_aktuell = " & 6)
        Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=-1) AND ((Quelldateien.ziel_neuer)=-1));")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 7 & ", Quelldateien.synchronstatus_aktuell = " & 7)
        ' Codes 7, 8 and -1 are assigned only to rows that are still at 0, so they never overwrite
        ' the codes assigned above.
        Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=0 and synchronstatus_original=0;")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & 8 & ", Quelldateien.synchronstatus_aktuell = " & 8)
        Sql("WHERE quelle_gelöscht=0 AND ziel_gelöscht=-1 and synchronstatus_original=0;")
        DBE()
        status()

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & -1 & ", Quelldateien.synchronstatus_aktuell = " & -1)
        Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=-1and synchronstatus_original=0;")
        DBE()
        status()
        status(True)

        ' Counts only positive codes, so rows coded -1, deleted on both sides, are not counted as
        ' needing synchronisation.
        Sql("SELECT Count(*) AS anzahl")
        Sql("FROM Quelldateien")
        Sql("WHERE (((Quelldateien.synchronstatus_aktuell)>0));")
        DSO()

        Ds.Read()
        Dim Dateianzahl As Long = Ds("anzahl")

        LabelOrdner.Text = Dateianzahl & " Dateien gefunden, die synchronisiert werden müssen"
        If Dateianzahl > 0 Then
            Logfile.Schreibe(Deklarationen.MeinLogfile, Dateianzahl & " Dateien gefunden, die synchronisiert werden müssen", True, True)
        End If

        ' When nothing needs syncing, rows with status 0 are marked synchronisiert right away.
        If Dateianzahl = 0 Then
            Sql("UPDATE Quelldateien SET synchronisiert =-1 where synchronstatus_original=" & 0 & "and  synchronstatus_aktuell=" & 0)
            DBE()
        End If

        DBC()
        ' The connection is closed before returning. The result is True whenever at least one file
        ' needs synchronising.
        Return Not Dateianzahl = 0

    End Function


End Class
