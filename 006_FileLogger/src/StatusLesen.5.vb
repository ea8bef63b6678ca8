' Compares the files found on the source and FTP target side of every profile in PofilePool with
' the stored Dateien table, and assigns each file a sync status. Two CSV files are started with
' header rows, LeseDateien then runs once per pooled profile, and the CSVs are imported into the
' Quelldateien and Zieldateien work tables. A fixed order of SQL updates then matches rows and
' measures time and length differences. Status codes are set in a sequence where later updates
' overwrite earlier ones. Returns False only when reading a profile fails.
Imports Dallemex.Meldung
Imports Database.Datenbank
Imports FileLoggerRuntime.Logfile

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    Public Function FtpUpload() As Boolean

        StatusMaxValue = StatusMaxValue
        ' 28 equals the number of status(False) calls that follow in this function.
        StatusMaxValue += 28


        Abbruch = False

        ' Opening with OpenMode.Output truncates both CSVs, so only this run's rows can reach the
        ' import below; both are closed again before LeseDateien runs.
        FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Output)
        PrintLine(1, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""")
        FileOpen(2, AppData & "Temp\ZielDateien.csv", OpenMode.Output)
        PrintLine(2, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""zieldatei_ordner"";""zieldatei_name"";""zieldatei_datum"";""zieldatei_länge""")
        FileClose()

        DBO("")
        ' Counts the distinct ftp_host/ftp_user pairs among the pooled profiles.
        Sql("SELECT Profile.ftp_host, Profile.ftp_user")
        Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        Sql("GROUP BY Profile.ftp_host, Profile.ftp_user;")
        DSO("", True)

        ProfilZähler = 0
        Do While Ds.Read()
            ProfilZähler += 1
        Loop

        If ProfilZähler <> 1 Then

        End If

        If Abbruch Then DBC() : Return False

        ' LeseDateien is called with True for each pooled profile; the first failure sets Abbruch
        ' and ends the loop, and the function then closes and returns False.
        Sql("Select * FROM PofilePool;")
        DSO("", True)

        Do While Ds.Read()

            If Not LeseDateien(Ds!profil_id, True) Then Abbruch = True : Exit Do

        Loop

        If Abbruch Then DBC() : Return False

        DBO("")

        Text = "Datenabgleich"

        Schreibe(MeinLogfile, "vergleiche gefundene Dateien", True, True, False, False)
        Schreibe(MeinLogfile, "", False, True, False, False)
        LabelOrdner.Text = "Übernahme der Quelldateien"

        Doevent(0)

        Schreibe(MeinLogfile, "Zuordnung Quell-/Zieldateien", False, False, True, False)

        ' Both work tables are emptied so that the text imports below are their only content.
        Sql("DELETE * FROM Quelldateien;")
        DBE("", True, True)
        status(False)

        Sql("DELETE * FROM ZielDateien;")
        DBE("", True, True)
        status(False)

        ' The Jet text driver takes column types from schema.ini in the CSV folder, so this file
        ' must be written before each import; the target schema overwrites it and therefore comes
        ' after the source import.
        WriteRessource(My.Resources.SchemaQuelldateien, "schema.ini")
        Sql("INSERT INTO Quelldateien  SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[QuellDateien.csv]")
        DBE("", True, True)
        ' An empty target folder arrives as Null and becomes '\'; a Null never satisfies the
        ' equality join on zieldatei_ordner that matches target files later.
        Sql("UPDATE Quelldateien SET Quelldateien.zieldatei_ordner = '\' WHERE (((Quelldateien.zieldatei_ordner) Is Null));")
        DBE("", True, True)
        status(False)

        WriteRessource(My.Resources.SchemaZieldateien, "schema.ini")
        Sql("INSERT INTO Zieldateien  SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[ZielDateien.csv]")
        DBE("", True, True)
        Sql("UPDATE Zieldateien SET Zieldateien.zieldatei_ordner = '\' WHERE (((Zieldateien.zieldatei_ordner) Is Null));")
        DBE("", True, True)
        status(False)

        LabelOrdner.Text = "Prüfe Dateiänderungen..."

        ' Every datei_id is cleared first, so after the next update only stored files that still
        ' have a source match carry an id; that Null marker drives the deleted-file steps.
        Sql("UPDATE Dateien SET Dateien.datei_id = Null WHERE (((Dateien.datei_id) Is Not Null));")
        DBE("", True, True)
        status(False)
        ' For each matched file, stores the absolute difference in seconds between the new and
        ' stored dates, marks it as not new, and copies the id back into Dateien.
        Sql("UPDATE Dateien INNER JOIN Quelldateien ON (Dateien.profil_id = Quelldateien.profil_id) AND (Dateien.quelldatei_ordner = Quelldateien.quelldatei_ordner) AND (Dateien.quelldatei_name = Quelldateien.quelldatei_name) SET Quelldateien.quelle_differenz = Abs(DateDiff('s',[Quelldateien].[quelldatei_datum],[dateien].[quelldatei_datum])), Quelldateien.ziel_differenz = Abs(DateDiff('s',[Quelldateien].[zieldatei_datum],[dateien].[zieldatei_datum])), Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Dateien.datei_id = [Quelldateien].[datei_id], Quelldateien.aktualisiert = 0;")
        DBE("", True, True)
        status(False)

        Schreibe(MeinLogfile, "prüfe Zeit-Differenzen", False, False, True, False)

        ' Removes whole-hour offsets, e.g. with DifferenzStunden = 3600: 7200 becomes 0, 3605
        ' becomes 5, while 3595 stays unchanged.
        If DifferenzStunden <> 0 Then

            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden * 2 & " WHERE quelle_differenz=" & DifferenzStunden * 2 & " and aktualisiert = 0;")
            DBE("", True, True)

            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden & " WHERE quelle_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            DBE("", True, True)

            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden * 2 & " WHERE ziel_differenz=" & DifferenzStunden * 2 & " and aktualisiert = 0;")
            DBE("", True, True)

            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden & " WHERE ziel_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            DBE("", True, True)

        End If

        status(False)

        ' Tolerance pass: with DifferenzStunden = 3600 and DifferenzSekunden = 10, 3595 meets >=
        ' 3590 and becomes 5, which is <= 10 and is then set to 0. The subtraction is evaluated
        ' before the & concatenation.
        If DifferenzSekunden > 0 Then

            If DifferenzStunden <> 0 Then

                Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz =  [quelle_differenz]-" & DifferenzStunden - DifferenzSekunden & " WHERE quelle_differenz>=" & DifferenzStunden - DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
                DBE("", True, True)

                Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden - DifferenzSekunden & " WHERE ziel_differenz>=" & DifferenzStunden - DifferenzSekunden & " and aktualisiert = 0;")
                DBE("", True, True)

            End If

            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE quelle_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            DBE("", True, True)

            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = 0 WHERE ziel_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            DBE("", True, True)

        End If

        status(False)

        Schreibe(MeinLogfile, "prüfe Differenzen der Dateilänge", False, False, True, False)

        ' Length differences in bytes are added to the remaining time differences, so a file with
        ' an equal date but a different length still ends up above zero.
        Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_differenz = [Quelldateien].[quelle_differenz]+Abs([Quelldateien].[quelldatei_länge]-[dateien].[quelldatei_länge]), Quelldateien.ziel_differenz = [Quelldateien].[ziel_differenz]+Abs([Quelldateien].[zieldatei_länge]-[dateien].[zieldatei_länge]);")
        DBE("", True, True)
        status(False)

        Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1 WHERE quelle_differenz>0 and aktualisiert = 0;")
        DBE("", True, True)
        status(False)

        ' Stored files of pooled profiles whose datei_id stayed Null had no current source match,
        ' so they are added as source-deleted rows (-1 is True in Access).
        Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, quelle_neu, quelle_gelöscht )")
        Sql("SELECT Dateien.profil_id, Dateien.quelldatei_ordner, Dateien.quelldatei_name, Dateien.zieldatei_ordner, Dateien.zieldatei_name, 0 AS Ausdr2, -1 AS Ausdr1")
        Sql("FROM PofilePool INNER JOIN Dateien ON PofilePool.profil_id = Dateien.profil_id")
        Sql("WHERE (((Dateien.datei_id) Is Null));")
        DBE("", True, True)
        status(False)

        ' Matches target files by profile, folder and name. Setting Zieldateien.aktualisiert to -1
        ' keeps these rows out of the insert of target-only files below, and the status is reset
        ' to 0 for reclassification.
        Sql("UPDATE Quelldateien INNER JOIN Zieldateien ON (Quelldateien.profil_id = Zieldateien.profil_id) AND (Quelldateien.zieldatei_ordner = Zieldateien.zieldatei_ordner) AND (Quelldateien.zieldatei_name = Zieldateien.zieldatei_name) SET Quelldateien.zieldatei_datum = [Zieldateien].[zieldatei_datum], Quelldateien.zieldatei_länge = [Zieldateien].[zieldatei_länge], Quelldateien.ziel_differenz = Abs([quelldateien].[quelldatei_länge]-[Zieldateien].[zieldatei_länge]), Zieldateien.aktualisiert = -1, Quelldateien.quelle_neu = 0, Quelldateien.synchronstatus_original = 0, Quelldateien.synchronstatus_aktuell = 0;")
        DBE("", True, True)
        status(False)

        ' A changed source with a date equal to the target date is flagged as changed on both
        ' sides with the source newer.
        Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1, Quelldateien.quelle_neuer = -1, Quelldateien.ziel_geändert = -1")
        Sql("WHERE (((Quelldateien.quelle_differenz)>0) AND ((Quelldateien.quelldatei_datum)=[zieldatei_datum]));")
        DBE("", True, True)
        status(False)

        Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge, ziel_neu, quelle_neu )")
        Sql("SELECT Zieldateien.profil_id, Zieldateien.quelldatei_ordner, Zieldateien.quelldatei_name, Zieldateien.zieldatei_ordner, Zieldateien.zieldatei_name, Zieldateien.zieldatei_datum, Zieldateien.zieldatei_länge, -1 AS Ausdr1, 0 AS Ausdr2")
        Sql("FROM(Zieldateien)")
        Sql("WHERE (((Zieldateien.aktualisiert)=0));")
        DBE("", True, True)
        status(False)

        ' Rows still without target data take the target date and length stored in Dateien.
        Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.zieldatei_datum = [Dateien].[zieldatei_datum], Quelldateien.zieldatei_länge = [Dateien].[zieldatei_länge]")
        Sql("WHERE (((Quelldateien.zieldatei_datum) Is Null));")
        DBE("", True, True)

        status(False)

        LabelOrdner.Text = "Synchronstatus ermitteln..."

        Schreibe(MeinLogfile, "prüfe neue Quelldateien", False, False, True, False)

        ' Status codes are applied in order: 1 for a new source and 2 for a new target. A later
        ' update overwrites an earlier code on the same row.
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 1 & ", Quelldateien.synchronstatus_aktuell = " & 1)
        Sql("WHERE (((Quelldateien.quelle_neu)=-1));")
        DBE("", True, True)

        status(False)

        Schreibe(MeinLogfile, "prüfe neue Zieldateien", False, False, True, False)

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 2 & ", Quelldateien.synchronstatus_aktuell = " & 2)
        Sql("WHERE (((Quelldateien.ziel_neu)=-1));")
        DBE("", True, True)
        status(False)

        Schreibe(MeinLogfile, "prüfe geänderte Quelldateien", False, False, True, False)

        ' Code 3 means the source changed and the target did not; 5 and 6 mean both changed, with
        ' the source or the target newer.
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 3 & ", Quelldateien.synchronstatus_aktuell = " & 3)
        Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=0));")
        DBE("", True, True)
        status(False)

        Schreibe(MeinLogfile, "prüfe beidseitig geänderte Dateien", False, False, True, False)

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 5 & ", Quelldateien.synchronstatus_aktuell = " & 5)
        Sql("WHERE quelle_geändert=-1 and ziel_geändert=-1 and quelle_neuer=-1;")
        DBE("", True, True)
        status(False)

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 6 & ", Quelldateien.synchronstatus_aktuell = " & 6)
        Sql("WHERE quelle_geändert=-1 and ziel_geändert=-1 and ziel_neuer=-1;")
        DBE("", True, True)
        status(False)

        Schreibe(MeinLogfile, "prüfe gelöschte Quelldateien", False, False, True, False)

        ' Code 7 and the date-based codes 6 and 5 apply only to rows still at 0. Code 6 is set
        ' when the target date is later, code 5 when it is earlier.
        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 7 & ", Quelldateien.synchronstatus_aktuell = " & 7)
        Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=0 and synchronstatus_original=0;")
        DBE("", True, True)
        status(False)

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 6 & ", Quelldateien.synchronstatus_aktuell = " & 6 & "")
        Sql("WHERE (((Quelldateien.ziel_differenz)>0) AND ((Quelldateien.synchronstatus_original)=0) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))>0));")
        DBE("", True, True)
        status(False)

        Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 5 & ", Quelldateien.synchronstatus_aktuell = " & 5 & "")
        Sql("WHERE (((Quelldateien.ziel_differenz)>0) AND ((Quelldateien.synchronstatus_original)=0) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))<0));")
        DBE("", True, True)
        status(False)

        ' Rows that stayed at 0 in both status columns count as already synchronised.
        Sql("UPDATE Quelldateien SET synchronisiert=-1 where Quelldateien.synchronstatus_original = " & 0 & " and Quelldateien.synchronstatus_aktuell = " & 0)
        DBE("", True, True)

        ' Stored files without a current match are marked, then deleted, but only for profiles
        ' whose ftp_loeschen is 0.
        Sql("UPDATE PofilePool INNER JOIN (Profile INNER JOIN Dateien ON Profile.profil_id = Dateien.profil_id) ON PofilePool.profil_id = Profile.profil_id SET Dateien.löschen = -1")
        Sql("WHERE (((Dateien.datei_id) Is Null) AND ((Profile.ftp_loeschen)=0));")
        DBE("", True, True)
        status(False)

        Sql("DELETE(Dateien.löschen) FROM(Dateien) WHERE (((Dateien.löschen)=-1));")
        DBE("", True, True)
        status(False)

        ' Rows with code 7 or 8 in such profiles are detached by nulling profil_id. The following
        ' delete removes every Quelldateien row with a Null profil_id.
        Sql("UPDATE PofilePool INNER JOIN (Quelldateien INNER JOIN Profile ON Quelldateien.profil_id = Profile.profil_id) ON PofilePool.profil_id = Profile.profil_id SET Quelldateien.profil_id = Null")
        Sql("WHERE (((Quelldateien.synchronstatus_original)=7 Or (Quelldateien.synchronstatus_original)=8) AND ((Profile.ftp_loeschen)=0));")
        DBE("", True, True)
        status(False)
        Sql("DELETE * ")
        Sql("FROM Quelldateien")
        Sql("WHERE profil_id Is Null;")
        DBE("", True, True)
        status(False)

        ' The completion check runs only when cmdShutdown is not positive. If no row has a status
        ' above 0, ÜbergabePool is called and the result is logged. The message box is skipped in
        ' autostart mode.
        status(True) : If cmdShutdown <= 0 Then

            Sql("select count(*) as anzahl from quelldateien")
            Sql("where synchronstatus_original>0")
            DSO("", True)
            Ds.Read()

            If Ds!anzahl = 0 Then
                ÜbergabePool()
                If Not cmdAutoStart Then
                    Msg("Alle Dateien sind auf aktuellem Stand.", Stil.Standard, Buttons.OK, ButtonDefault.Button1, "", "", False, "", False)
                End If
                Schreibe(MeinLogfile, "Alle Dateien sind auf aktuellem Stand.", True, True, False, False)
            End If

        End If : status(False)

        DBC()

        Return True

    End Function
End Class
