' Gathers the file lists of every profile in PofilePool into two CSV files and imports them into
' the Quelldateien and Zieldateien tables. It then compares them with the last known state in
' Dateien and gives each file a synchronstatus code. Each SQL step is built with Datenbank.Sql,
' appended to sql.log through SqlString, then passed to DBE. The steps must run in the order
' shown, because later updates read or overwrite the flags set by earlier ones. Flags use -1 for
' true and 0 for false. FtpDownloads returns True when at least one file needs syncing; on abort
' it records the cancellation and returns False.
Imports Dallemex.Meldung
Imports Database
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksums
Imports ICSharpCode.SharpZipLib.GZip
Imports System.Data.Odbc
Imports System.Text.RegularExpressions
Imports FileLoggerRuntime
Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    Public Function FtpDownloads() As Boolean


        StatusMaxValue = StatusMaxValue
        ' Raises the progress maximum by a fixed 28 before the status(False) calls below advance
        ' it.
        StatusMaxValue = StatusMaxValue + 28
        Abbruch = False

        ' Both CSV files are recreated with only a header row, and FileClose closes both handles.
        ' The import below reads whatever rows they hold by then.
        FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Output)
        PrintLine(1, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""")

        FileOpen(2, AppData & "Temp\ZielDateien.csv", OpenMode.Output)
        PrintLine(2, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""zieldatei_ordner"";""zieldatei_name"";""zieldatei_datum"";""zieldatei_länge""")

        FileClose()

        Datenbank.DBO()

        Datenbank.Sql("SELECT Profile.ftp_host, Profile.ftp_user")
        Datenbank.Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        Datenbank.Sql("GROUP BY Profile.ftp_host, Profile.ftp_user;")
        Datenbank.DSO()


        ' Counts the distinct host/user pairs across the pooled profiles. Anything other than
        ' exactly one aborts, including an empty pool, which gives a count of 0.
        ProfilZähler = 0


        Do While Datenbank.Ds.Read

            ProfilZähler = ProfilZähler + 1

        Loop

        If ProfilZähler <> 1 Then
            Msg("Um mehrere FTP-Profile gemeinem zu synchronisieren, müssen alle die selben Zugangsdaten haben. Host, Benutzer und Passwort (auch nicht gespeicherte) müssen übereinstimmen.", Stil.Ähnlich_Achtung, , , "Ausgewählte Gruppe enthält unterschiedliche FTP-Profile")
            Abbruch = True
        End If

        If Abbruch Then
            GoTo FTPError
        End If

        Datenbank.Sql("Select * FROM PofilePool;")
        Datenbank.DSO()

        Do While Datenbank.Ds.Read


            ' The first profile whose LeseDateien call returns False stops the loop, and the rest
            ' are skipped.
            If Not LeseDateien(Datenbank.Ds.Item("profil_id"), True) Then
                Abbruch = True
                Exit Do

            End If


        Loop

        If Abbruch Then
            GoTo FTPError
        End If


        Datenbank.DBO()
        ' Starts a fresh sql.log. The error from Kill when the file does not exist is swallowed.
        Try : Kill("sql.log") : Catch ex As Exception : End Try
        Me.Text = "Datenvergleich"
        Logfile.Schreibe(MeinLogfile, "vergleiche gefundene Dateien", True, True, False, False)
        Logfile.Schreibe(MeinLogfile, "", False, True, False, False)

        Logfile.Schreibe(MeinLogfile, "Zuordnung Quell-/Zieldateien")
        ' Both working tables are emptied, so each run compares only the files listed in this run.
        Datenbank.Sql("DELETE * FROM Quelldateien;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Datenbank.Sql("DELETE * FROM ZielDateien;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)

        LabelOrdner.Text = "Importiere Dateien..."
        ' schema.ini is rewritten before each import so each CSV is read with its own column
        ' layout. The second write replaces the first, so each import must follow its own write.
        WriteRessource(My.Resources.SchemaQuelldateien, "schema.ini")
        Datenbank.Sql("INSERT INTO Quelldateien SELECT * " & _
                                        "FROM [Text;DATABASE=" & AppData & "Temp].[QuellDateien.csv]")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        ' Drops imported rows that have neither a folder nor a name, such as empty lines in the
        ' CSV.
        Datenbank.Sql("DELETE * FROM Quelldateien WHERE (((Quelldateien.quelldatei_ordner) Is Null) AND ((Quelldateien.quelldatei_name) Is Null));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)

        WriteRessource(My.Resources.SchemaZieldateien, "schema.ini")
        Datenbank.Sql("INSERT INTO Zieldateien SELECT * " & _
                                     "FROM [Text;DATABASE=" & AppData & "Temp].[ZielDateien.csv]")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        Datenbank.Sql("DELETE * FROM Zieldateien WHERE (((Zieldateien.quelldatei_ordner) Is Null) AND ((Zieldateien.quelldatei_name) Is Null));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        status(False)
        LabelOrdner.Text = "Zuordnung Quelle-Ziel..."
        ' Pairs source and target rows by profile, target folder and target name. The target's
        ' date and length are copied onto the source row, and the target row is marked
        ' aktualisiert = -1 so the next step skips it.
        Datenbank.Sql("UPDATE Quelldateien INNER JOIN Zieldateien ON (Quelldateien.zieldatei_name = Zieldateien.zieldatei_name) AND (Quelldateien.zieldatei_ordner = Zieldateien.zieldatei_ordner) AND (Quelldateien.profil_id = Zieldateien.profil_id) SET Quelldateien.zieldatei_datum = [Zieldateien].[zieldatei_datum], Quelldateien.zieldatei_länge = [Zieldateien].[zieldatei_länge], Zieldateien.aktualisiert = -1, quelldateien.quelle_neu=0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        status(False)
        ' Targets that no source row matched are added as their own rows, flagged ziel_neu = -1
        ' and quelle_neu = 0.
        Datenbank.Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge, ziel_neu, quelle_neu )")
        Datenbank.Sql("SELECT Zieldateien.profil_id, Zieldateien.quelldatei_ordner, Zieldateien.quelldatei_name, Zieldateien.zieldatei_ordner, Zieldateien.zieldatei_name, Zieldateien.zieldatei_datum, Zieldateien.zieldatei_länge, -1 AS Ausdr1, 0 AS Ausdr2")
        Datenbank.Sql("FROM(Zieldateien)")
        Datenbank.Sql("WHERE (((Zieldateien.aktualisiert)=0));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        LabelOrdner.Text = "Prüfe Dateiänderungen..."

        ' Clears every stored datei_id, then re-links only the Dateien rows whose profile, source
        ' folder and source name are still present. Unmatched Dateien rows keep Null and drop out
        ' of every later join on datei_id.
        Datenbank.Sql("UPDATE Dateien SET Dateien.datei_id = Null WHERE (((Dateien.datei_id) Is Not Null));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Datenbank.Sql("UPDATE Dateien INNER JOIN Quelldateien ON (Dateien.quelldatei_name = Quelldateien.quelldatei_name) AND (Dateien.quelldatei_ordner = Quelldateien.quelldatei_ordner) AND (Dateien.profil_id = Quelldateien.profil_id) SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Dateien.datei_id = [Quelldateien].[datei_id], Quelldateien.aktualisiert = 0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        ' When a target date has no time part (00:00:00) and the length is unchanged, the stored
        ' Dateien date is used instead. A date-only timestamp therefore does not count as a
        ' change.
        Datenbank.Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.zieldatei_datum = [Dateien].[zieldatei_datum] WHERE (((Dateien.zieldatei_länge)=[Quelldateien].[zieldatei_länge]) AND ((Dateien.zieldatei_datum) Is Not Null) AND ((Hour([quelldateien].[zieldatei_datum]))=0) AND ((Minute([quelldateien].[zieldatei_datum]))=0) AND ((Second([quelldateien].[zieldatei_datum]))=0));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        ' Absolute drift in seconds between the current and stored dates, for the source side and
        ' the target side separately.
        Datenbank.Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_differenz = Abs(DateDiff('s',[Quelldateien].[quelldatei_datum],[dateien].[quelldatei_datum])), Quelldateien.ziel_differenz = Abs(DateDiff('s',[Quelldateien].[zieldatei_datum],[dateien].[zieldatei_datum]));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)


        ' Drifts above DifferenzSekunden and up to DifferenzStunden are raised by
        ' DifferenzSekunden. Example with DifferenzSekunden = 2 and DifferenzStunden = 3600: a
        ' drift of 5 becomes 7.
        If DifferenzSekunden > 0 And DifferenzStunden > 0 Then

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]+" & DifferenzSekunden & "  WHERE (((Quelldateien.quelle_differenz)>" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)<=" & DifferenzStunden & "));")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]+" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)>" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)<=" & DifferenzStunden & "));")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.quelle_differenz)<-" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)>=-" & DifferenzStunden & "));")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)<-" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)>=-" & DifferenzStunden & "));")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()
        End If
        ' Drifts of at least DifferenzStunden are reduced by it, so a whole-hour shift is
        ' cancelled. Example: 3601 - 3600 = 1. This applies only to rows with aktualisiert = 0.
        If DifferenzStunden > 0 Then
            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden & " WHERE quelle_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden & " WHERE ziel_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()
        End If



        status(False)
        ' Drifts within DifferenzSekunden become 0 on rows that are not new. Continuing the
        ' example, a remaining 1 is not above 2, so it becomes 0.
        If DifferenzSekunden > 0 Then
            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE quelle_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()

            Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = 0 WHERE ziel_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()
        End If


        status(False)


        Logfile.Schreibe(MeinLogfile, "prüfe Differenzen der Dateilänge")
        ' The length difference is added to the time drift, so a size change keeps the total above
        ' 0 even when the timestamps agree.
        Datenbank.Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_differenz = [Quelldateien].[quelle_differenz]+Abs([Quelldateien].[quelldatei_länge]-[dateien].[quelldatei_länge]), Quelldateien.ziel_differenz = [Quelldateien].[ziel_differenz]+Abs([Quelldateien].[zieldatei_länge]-[dateien].[zieldatei_länge]);")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        ' Rows with aktualisiert = -1 and a total of exactly 1 on the source side are treated as
        ' unchanged, and aktualisiert is reset to 0.
        Datenbank.Sql("UPDATE quelldateien SET quelle_differenz = 0, aktualisiert=0  where quelle_differenz = 1 and  aktualisiert=-1;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        ' Any remaining drift marks that side as changed. Only rows with aktualisiert = 0 are
        ' affected.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1 WHERE quelle_differenz>0 and aktualisiert = 0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)

        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_geändert = -1 WHERE ziel_differenz>0 and aktualisiert = 0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)


        ' First marks every row as new on both sides, then clears both flags for rows that are
        ' linked to Dateien.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = -1, Quelldateien.ziel_neu = -1;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Datenbank.Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        status(False)
        ' A side with no date has no file, so it cannot be new.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = 0 WHERE (((Quelldateien.quelldatei_datum) Is Null));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_neu = 0 WHERE (((Quelldateien.zieldatei_datum) Is Null));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        ' Rows that are new on both sides, or changed on both sides, are turned into a
        ' both-changed case with quelle_ziel_differenz = 1.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Quelldateien.quelle_geändert = -1, Quelldateien.ziel_geändert = -1, quelle_ziel_differenz=1")
        Datenbank.Sql("WHERE (quelle_neu=-1 AND ziel_neu=-1) OR (quelle_geändert=-1 AND ziel_geändert=-1);")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)

        Logfile.Schreibe(MeinLogfile, "prüfe Dateidifferenzen ")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = 1")
        Datenbank.Sql("WHERE ((([quelle_differenz]+[ziel_differenz])<>0));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        ' DateDiff('s', source, target) < 0 means the target is older, so the source is newer.
        ' Example: source 10:00:05 and target 10:00:00 give -5.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_neuer = -1")
        Datenbank.Sql("WHERE (((Quelldateien.quelle_ziel_differenz)=1) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))<0));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()

        status(False)
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_neuer = -1")
        Datenbank.Sql("WHERE (((Quelldateien.quelle_ziel_differenz)=1) AND ((DateDiff('s',[quelldatei_datum],[zieldatei_datum]))>0));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)


        Logfile.Schreibe(MeinLogfile, "prüfe gelöschte Quelldateien")
        ' A missing date on an unrelinked row marks that side as deleted.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.quelle_gelöscht = -1 WHERE quelldatei_datum Is Null and aktualisiert =0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Logfile.Schreibe(MeinLogfile, "prüfe gelöschte Zieldateien")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.ziel_gelöscht = -1 WHERE zieldatei_datum Is Null and aktualisiert =0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)

        Logfile.Schreibe(MeinLogfile, "prüfe neue Quelldateien")
        LabelOrdner.Text = "Synchronstatus ermitteln..."
        ' The status updates overwrite each other, so the order decides the result. 8 (new source)
        ' is set first, then 2 (new target), then 4 (changed or deleted source, then changed
        ' target). The last match wins.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 8 & ", Quelldateien.synchronstatus_aktuell = " & 8)
        Datenbank.Sql("WHERE (((Quelldateien.quelle_neu)=-1));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Logfile.Schreibe(MeinLogfile, "prüfe neue Zieldateien")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 2 & ", Quelldateien.synchronstatus_aktuell = " & 2)
        Datenbank.Sql("WHERE (((Quelldateien.ziel_neu)=-1));")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Logfile.Schreibe(MeinLogfile, "prüfe geänderte Quelldateien")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 4 & ", Quelldateien.synchronstatus_aktuell = " & 4)
        Datenbank.Sql("WHERE quelle_geändert=-1 or quelle_gelöscht=-1 ")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        Logfile.Schreibe(MeinLogfile, "prüfe geänderte Zieldateien")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 4 & ", Quelldateien.synchronstatus_aktuell = " & 4)
        Datenbank.Sql("WHERE ziel_geändert=-1")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)


        ' Applies only to rows still at status 0, where the target is deleted but the source
        ' exists.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & 8 & ", Quelldateien.synchronstatus_aktuell = " & 8)
        Datenbank.Sql("WHERE quelle_gelöscht=0 AND ziel_gelöscht=-1 and synchronstatus_original=0;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        ' Rows deleted on both sides get -1 last, which overrides any earlier code. The count
        ' below excludes them because it only counts positive values.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & (-1) & ", Quelldateien.synchronstatus_aktuell = " & (-1))
        Datenbank.Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=-1;")
        FileAppend("sql.log", Datenbank.SqlString)
        Datenbank.DBE()
        status(False)
        status(True)





        ' Counts rows with a positive current status. Rows at 0 or -1 need no action.
        Datenbank.Sql("SELECT Count(*) AS anzahl")
        Datenbank.Sql("FROM Quelldateien")
        Datenbank.Sql("WHERE (((Quelldateien.synchronstatus_aktuell)>0));")
        Datenbank.DSO()
        Datenbank.Ds.Read()
        Dim Anzahl As Long
        Anzahl = Datenbank.Ds.Item("anzahl")
        LabelOrdner.Text = Anzahl & " Dateien gefunden, die synchronisiert werden müssen"
        If Anzahl > 0 Then
            Logfile.Schreibe(MeinLogfile, Anzahl & " Dateien gefunden, die synchronisiert werden müssen", True, True, False, False)
        End If
        ' When nothing is pending, every row whose two status codes are both 0 is marked as
        ' synchronised.
        If Anzahl = 0 Then
            Datenbank.Sql("UPDATE Quelldateien SET synchronisiert =-1 where synchronstatus_original=" & 0 & " and  synchronstatus_aktuell=" & 0)
            FileAppend("sql.log", Datenbank.SqlString)
            Datenbank.DBE()
        End If
        Datenbank.DBC()
        ' CBool turns any nonzero count into True and a count of 0 into False.
        Return CBool(Anzahl)
    ' Reached only through GoTo, because the normal path returns earlier. Execution falls off the
    ' end, so the function returns False.
    FTPError:


        Datenbank.DBC()
        ' SaveSetting records the cancellation under ProjektName/Default/Abbruch so it can be read
        ' after this call returns.
        SaveSetting(ProjektName, "Default", "Abbruch", CStr(True))

        Msg("Synchronisation wurde abgebrochen.")
        Logfile.Schreibe(MeinLogfile, "Synchronisation wurde abgebrochen.", True, True, False, False)
        status(True)

    End Function



End Class
