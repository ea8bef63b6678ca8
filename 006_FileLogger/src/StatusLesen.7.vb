' Builds the list of files that need syncing. It first resets the two CSV files in AppData's Temp
' folder, then calls LeseDateien for every profile in PofilePool. The CSVs are then imported
' through the text driver into the Quelldateien and Zieldateien tables, and source and target rows
' are paired on profile, folder and name. Each pair is compared against the stored Dateien rows,
' with time tolerances taken from DifferenzSekunden and DifferenzStunden. This sets change flags
' and a synchronstatus code on each Quelldateien row. The return value is the number of rows whose
' current status is above zero, or 0 after an abort.
Imports System.Drawing.Drawing2D
Imports Database.Datenbank
Imports FileLoggerRuntime.Logfile
Imports Microsoft.Win32
Imports Dallemex
Imports Dallemex.Meldung

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    Public Function Synchronisieren() As Long

        ' The progress maximum grows by a fixed 34 to cover the status(False) steps of this
        ' method.
        StatusMaxValue = StatusMaxValue + 34
        Abbruch = False
        ' OpenMode.Output truncates the file, so rows from an earlier run are gone before
        ' LeseDateien runs. The header column order must match the schema.ini resource and the
        ' table column order, because the later INSERT ... SELECT * maps columns by position.
        FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Output)
        PrintLine(1, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""")
        FileOpen(2, AppData & "Temp\ZielDateien.csv", OpenMode.Output)
        PrintLine(2, """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""zieldatei_ordner"";""zieldatei_name"";""zieldatei_datum"";""zieldatei_länge""")
        ' FileClose with no arguments closes every file opened with FileOpen, here numbers 1 and
        ' 2.
        FileClose()

        DBO("")
        ' The statement text is built with Sql and run by DSO, which fills the reader Ds, or by
        ' DBE. Where several Sql calls appear in a row, together they form one statement.
        Sql("SELECT * FROM PofilePool")
        DSO("", True)
        status(False)


        ' The first profile for which LeseDateien returns False stops the loop and sends control
        ' to the abort branch at the end.
        While Ds.Read()
            If LeseDateien(Ds.Item("profil_id"), False) = False Then
                Abbruch = True
                Exit While
            End If
        End While

        If Abbruch = False Then

            Me.Text = "Datenvergleich"

            Schreibe(MeinLogfile, "vergleiche gefundene Dateien", True, True, False, False)
            Schreibe(MeinLogfile, "", False, True, False, False)

            Schreibe(MeinLogfile, "Zuordnung Quell-/Zieldateien", False, False, True, False)
            ' Both tables are emptied before the import, so they hold only the files found in this
            ' run.
            Sql("DELETE * FROM Quelldateien;")
            DBE("", True, True)
            status(False)
            Sql("DELETE * FROM ZielDateien;")
            DBE("", True, True)
            status(False)


            LabelOrdner.Text = "Importiere Dateien..."
            Doevent(0)

            ' The text driver reads column types from a schema.ini in the CSV's folder. The source
            ' schema is therefore written just before this import and replaced before the target
            ' import, so these two steps must stay in this order.
            WriteRessource(My.Resources.SchemaQuelldateien, "schema.ini")

            Sql("INSERT INTO Quelldateien SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[QuellDateien.csv]")
            DBE("", True, True)
            ' Rows with neither folder nor name, such as blank CSV lines, are dropped after the
            ' import.
            Sql("DELETE * FROM Quelldateien WHERE (((Quelldateien.quelldatei_ordner) Is Null) AND ((Quelldateien.quelldatei_name) Is Null));")
            DBE("", True, True)
            status(False)

            WriteRessource(My.Resources.SchemaZieldateien, "schema.ini")

            Sql("INSERT INTO Zieldateien SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[ZielDateien.csv]")
            DBE("", True, True)
            Sql("DELETE * FROM Zieldateien WHERE (((Zieldateien.quelldatei_ordner) Is Null) AND ((Zieldateien.quelldatei_name) Is Null));")
            DBE("", True, True)
            status(False)

            LabelOrdner.Text = "Zuordnung Quelle-Ziel..."
            Doevent(0)

            ' Import is a working copy of Quelldateien, used to carry target date and length back
            ' onto the source rows.
            Sql("DELETE * FROM Import;")
            DBE("", True, True)

            Sql("INSERT INTO Import SELECT Quelldateien.* FROM Quelldateien;")
            DBE("", True, True)

            DropTable("tmp")
            ' tmp holds only the id, profile and target columns of Import, so that the join below
            ' can fill in target values.
            Sql("SELECT Import.datei_id, Import.profil_id, Import.zieldatei_ordner, Import.zieldatei_name, Import.zieldatei_datum, Import.zieldatei_länge INTO tmp FROM Import;")
            DBE("", True, True)
            ' A target file matches a source row when profile, target folder and target name are
            ' equal. Its date and length are copied into tmp, and the Zieldateien row is marked
            ' aktualisiert = -1 so that it is not added again later as a target-only file.
            Sql("UPDATE Zieldateien INNER JOIN tmp ON (Zieldateien.zieldatei_name = tmp.zieldatei_name) AND (Zieldateien.zieldatei_ordner = tmp.zieldatei_ordner) AND (Zieldateien.profil_id = tmp.profil_id) SET tmp.zieldatei_datum = [Zieldateien].[zieldatei_datum], tmp.zieldatei_länge = [Zieldateien].[zieldatei_länge], Zieldateien.aktualisiert = -1;")
            DBE("", True, True)
            ' In Access, a DELETE that names a field still removes whole rows. This drops the tmp
            ' rows that found no target file.
            Sql("DELETE tmp.zieldatei_datum FROM tmp WHERE (((tmp.zieldatei_datum) Is Null));")
            DBE("", True, True)
            ' Paired Import rows receive the target date and length, and their aktualisiert and
            ' quelle_neu flags are cleared.
            Sql("UPDATE import INNER JOIN tmp ON import.datei_id = tmp.datei_id SET import.zieldatei_datum = [tmp].[zieldatei_datum], import.zieldatei_länge = [tmp].[zieldatei_länge], import.aktualisiert = 0, import.quelle_neu = 0;")
            DBE("", True, True)

            DropTable("tmp")

            ' Import rows still flagged True were not touched by the previous update and are
            ' removed before the write-back.
            Sql("DELETE import.aktualisiert FROM import WHERE (((import.aktualisiert)=True));")
            DBE("", True, True)

            ' The write-back is keyed on datei_id, so only paired source rows receive target
            ' values and lose the quelle_neu flag.
            Sql("UPDATE import INNER JOIN Quelldateien ON import.datei_id = Quelldateien.datei_id SET Quelldateien.zieldatei_datum = [import].[zieldatei_datum], Quelldateien.zieldatei_länge = [import].[zieldatei_länge], Quelldateien.quelle_neu = 0 ;")
            DBE("", True, True)
            Sql("DELETE * FROM Import;")
            DBE("", True, True)

            status(False)

            ' Target files with no source partner (aktualisiert still 0) become new Quelldateien
            ' rows with ziel_neu = -1 and quelle_neu = 0. Their source columns stay empty.
            Sql("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge, ziel_neu, quelle_neu )")
            Sql("SELECT Zieldateien.profil_id, Zieldateien.quelldatei_ordner, Zieldateien.quelldatei_name, Zieldateien.zieldatei_ordner, Zieldateien.zieldatei_name, Zieldateien.zieldatei_datum, Zieldateien.zieldatei_länge, -1 AS Ausdr1, 0 AS Ausdr2")
            Sql("FROM(Zieldateien)")
            Sql("WHERE (((Zieldateien.aktualisiert)=0));")
            DBE("", True, True)

            status(False)


            LabelOrdner.Text = "Prüfe Dateiänderungen..."
            Doevent(0)

            ' Every link to Dateien is cleared first, so only files found again in this run keep a
            ' datei_id after the next update.
            Sql("UPDATE Dateien SET Dateien.datei_id = Null WHERE (((Dateien.datei_id) Is Not Null));")
            DBE("", True, True)
            status(False)

            ' Each file is matched against its stored state by profile, folder and name. The
            ' absolute second differences of the source date and of the target date against the
            ' stored dates go into quelle_differenz and ziel_differenz. A missing date leaves the
            ' difference Null.
            Sql("UPDATE Dateien INNER JOIN Quelldateien ON (Dateien.profil_id = Quelldateien.profil_id) AND (Dateien.quelldatei_ordner = Quelldateien.quelldatei_ordner) AND (Dateien.quelldatei_name = Quelldateien.quelldatei_name) SET Quelldateien.quelle_differenz = Abs(DateDiff('s',[Quelldateien].[quelldatei_datum],[dateien].[quelldatei_datum])), Quelldateien.ziel_differenz = Abs(DateDiff('s',[Quelldateien].[zieldatei_datum],[dateien].[zieldatei_datum])), Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Dateien.datei_id = [Quelldateien].[datei_id], Quelldateien.aktualisiert = 0;")
            DBE("", True, True)
            status(False)
            ' Tolerance step one. A difference in the range from DifferenzSekunden (exclusive) to
            ' DifferenzStunden (inclusive) is raised by DifferenzSekunden. For example, with 2 and
            ' 3600, a difference of 3599 becomes 3601, the hour step below turns it into 1, and
            ' the seconds step turns that into 0. A one-hour shift plus jitter therefore counts as
            ' unchanged.
            If DifferenzSekunden > 0 And DifferenzStunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]+" & DifferenzSekunden & "  WHERE (((Quelldateien.quelle_differenz)>" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)<=" & DifferenzStunden & "));")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]+" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)>" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)<=" & DifferenzStunden & "));")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.quelle_differenz)<-" & DifferenzSekunden & " And (Quelldateien.quelle_differenz)>=-" & DifferenzStunden & "));")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.ziel_differenz)<-" & DifferenzSekunden & " And (Quelldateien.ziel_differenz)>=-" & DifferenzStunden & "));")
                DBE("", True, True)
            End If
            ' Tolerance step two subtracts one DifferenzStunden from differences of at least that
            ' size. For example, 7200 becomes 3600, which the seconds step does not clear.
            If DifferenzStunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = [quelle_differenz]-" & DifferenzStunden & " WHERE quelle_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = [ziel_differenz]-" & DifferenzStunden & " WHERE ziel_differenz>=" & DifferenzStunden & " and aktualisiert = 0;")
                DBE("", True, True)
            End If
            status(False)

            ' Tolerance step three clears any difference of at most DifferenzSekunden on rows that
            ' are not new.
            If DifferenzSekunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE quelle_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = 0 WHERE ziel_differenz<=" & DifferenzSekunden & " AND quelle_neu=0 and aktualisiert = 0;")
                DBE("", True, True)
            End If

            status(False)
            Schreibe(MeinLogfile, "prüfe Differenzen der Dateilänge", False, False, True, False)
            ' The absolute length change is added on top of the time difference. A file with an
            ' equal date whose length went from 100 to 101 ends with a difference of 1.
            Sql("UPDATE Dateien INNER JOIN Quelldateien ON Dateien.datei_id = Quelldateien.datei_id SET Quelldateien.quelle_differenz = [Quelldateien].[quelle_differenz]+Abs([Quelldateien].[quelldatei_länge]-[dateien].[quelldatei_länge]), Quelldateien.ziel_differenz = [Quelldateien].[ziel_differenz]+Abs([Quelldateien].[zieldatei_länge]-[dateien].[zieldatei_länge]);")
            DBE("", True, True)
            status(False)

            Sql("UPDATE quelldateien SET quelle_differenz = 0, aktualisiert=0  where quelle_differenz = 1 and  aktualisiert=-1;")
            DBE("", True, True)

            ' When the source and target of a row already agree in date and length, the earlier
            ' differences no longer matter and are cleared.
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_differenz = 0 WHERE (((Quelldateien.quelldatei_datum)=[Quelldateien].[zieldatei_datum]) AND ((Quelldateien.quelldatei_länge)=[Quelldateien].[zieldatei_länge]) AND ((Quelldateien.ziel_differenz)>0));")
            DBE("", True, True)
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_differenz = 0 WHERE (((Quelldateien.quelle_differenz)>0) AND ((Quelldateien.quelldatei_datum)=[Quelldateien].[zieldatei_datum]) AND ((Quelldateien.quelldatei_länge)=[Quelldateien].[zieldatei_länge]));")
            DBE("", True, True)
            ' Any remaining positive difference marks that side as changed since the stored state.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1 WHERE quelle_differenz>0 and aktualisiert = 0;")
            DBE("", True, True)
            status(False)
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_geändert = -1 WHERE ziel_differenz>0 and aktualisiert = 0;")
            DBE("", True, True)
            status(False)

            ' Files that are new on both sides, or changed on both sides, are treated as changed
            ' on both sides. Which side wins is then decided by the newer flags set below.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_neu = 0, Quelldateien.ziel_neu = 0, Quelldateien.quelle_geändert = -1, Quelldateien.ziel_geändert = -1")
            Sql("WHERE (quelle_neu=-1 AND ziel_neu=-1) OR (quelle_geändert=-1 AND ziel_geändert=-1);")
            DBE("", True, True)
            status(False)

            Schreibe(MeinLogfile, "prüfe Zeit-Differenzen ", False, False, True, False)

            ' The signed difference is source date minus target date in seconds, so a positive
            ' value means the source is newer.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = DateDiff('s',[zieldatei_datum],[quelldatei_datum])")
            DBE("", True, True)

            If DifferenzSekunden > 0 Then

                ' This uses the same tolerance scheme as above, applied to the signed value. The
                ' hour correction only applies when both lengths are equal. For example, 10:00:00
                ' against 09:00:01 gives 3599, then 3601, then 1, then 0.
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = [quelle_ziel_differenz]+" & DifferenzSekunden & " WHERE (((Quelldateien.quelle_ziel_differenz)>" & DifferenzSekunden & " And (Quelldateien.quelle_ziel_differenz)<=" & DifferenzStunden & "));")
                DBE("", True, True)

                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = [quelle_ziel_differenz]-" & DifferenzSekunden & " WHERE (((Quelldateien.quelle_ziel_differenz)<-" & DifferenzSekunden & " And (Quelldateien.quelle_ziel_differenz)>=-" & DifferenzStunden & "));")
                DBE("", True, True)
            End If
            If DifferenzStunden > 0 Then

                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = [quelle_ziel_differenz]-" & DifferenzStunden & " WHERE (((Quelldateien.quelle_ziel_differenz)>=" & DifferenzStunden & ") AND ((Quelldateien.quelldatei_länge)=[zieldatei_länge]));")
                DBE("", True, True)

                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = [quelle_ziel_differenz]+" & DifferenzStunden & " WHERE (((Quelldateien.quelle_ziel_differenz)<=-" & DifferenzStunden & ") AND ((Quelldateien.quelldatei_länge)=[zieldatei_länge]));")
                DBE("", True, True)

            End If
            status(False)

            If DifferenzSekunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = 0 WHERE (((Quelldateien.quelle_ziel_differenz)>0 And (Quelldateien.quelle_ziel_differenz)<=" & DifferenzSekunden & ") AND ((Quelldateien.quelldatei_länge)=[zieldatei_länge]));")
                DBE("", True, True)
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = 0 WHERE (((Quelldateien.quelle_ziel_differenz)<0 And (Quelldateien.quelle_ziel_differenz)>=-" & DifferenzSekunden & ") AND ((Quelldateien.quelldatei_länge)=[zieldatei_länge]));")
                DBE("", True, True)
            End If
            status(False)

            ' A positive difference marks the source as newer and changed.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_neuer = -1, Quelldateien.quelle_geändert = -1")
            Sql("WHERE (((Quelldateien.quelle_ziel_differenz)>0));")
            DBE("", True, True)
            status(False)

            ' A negative difference marks the target as newer. The value is made absolute so that
            ' the following tolerance steps only have to handle positive numbers.
            Sql("UPDATE Quelldateien SET quelle_ziel_differenz=abs(quelle_ziel_differenz), Quelldateien.ziel_neuer = -1, Quelldateien.ziel_geändert = -1")
            Sql("WHERE (((Quelldateien.quelle_ziel_differenz)<0));")
            DBE("", True, True)
            status(False)

            If DifferenzStunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = [quelle_ziel_differenz]-" & DifferenzStunden)
                Sql("WHERE quelle_ziel_differenz>=" & DifferenzStunden)
                DBE("", True, True)
            End If
            status(False)
            If DifferenzSekunden > 0 Then
                Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = 0")
                Sql("WHERE quelle_ziel_differenz<=" & DifferenzSekunden)
                DBE("", True, True)
            End If
            status(False)

            ' As with the change check, a length mismatch keeps the difference above zero even
            ' when the times agree.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = quelle_ziel_differenz + Abs([quelldatei_länge]-[zieldatei_länge]);")
            DBE("", True, True)
            status(False)

            ' Pairs left with no source-target difference lose both changed flags.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = 0, Quelldateien.ziel_geändert = 0")
            Sql("WHERE quelle_ziel_differenz=0 AND (quelle_geändert=-1 or ziel_geändert=-1);")
            DBE("", True, True)

            ' This case covers a source that changed against the stored state while its date still
            ' equals the target date. The source is then treated as the newer side.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_geändert = -1, Quelldateien.quelle_neuer = -1, Quelldateien.ziel_geändert = -1")
            Sql("WHERE (((Quelldateien.quelle_differenz)>0) AND ((Quelldateien.quelldatei_datum)=[zieldatei_datum]));")
            DBE("", True, True)
            status(False)

            Schreibe(MeinLogfile, "prüfe gelöschte Quelldateien", False, False, True, False)
            ' A missing date means the file was not found on that side. This check only applies to
            ' rows not flagged by aktualisiert.
            Sql("UPDATE Quelldateien SET Quelldateien.quelle_gelöscht = -1 WHERE quelldatei_datum Is Null and aktualisiert =0;")
            DBE("", True, True)
            status(False)
            Schreibe(MeinLogfile, "prüfe gelöschte Zieldateien", False, False, True, False)
            Sql("UPDATE Quelldateien SET Quelldateien.ziel_gelöscht = -1 WHERE zieldatei_datum Is Null and aktualisiert =0;")
            DBE("", True, True)
            status(False)

            Schreibe(MeinLogfile, "prüfe neue Quelldateien", False, False, True, False)

            LabelOrdner.Text = "Synchronstatus ermitteln..."
            Doevent(0)

            ' The status codes are applied in a fixed order, and later updates overwrite earlier
            ' ones: 1 for a new source, 2 for a new target, 3 for only the source changed, 4 for
            ' only the target changed, and 5 or 6 for both changed with the source or target
            ' newer.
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

            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 3 & ", Quelldateien.synchronstatus_aktuell = " & 3)
            Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=0));")
            DBE("", True, True)
            status(False)

            Schreibe(MeinLogfile, "prüfe geänderte Zieldateien", False, False, True, False)
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 4 & ", Quelldateien.synchronstatus_aktuell = " & 4)
            Sql("WHERE (((Quelldateien.quelle_geändert)=0) AND ((Quelldateien.ziel_geändert)=-1));")
            DBE("", True, True)
            status(False)

            Schreibe(MeinLogfile, "prüfe beidseitig geänderte Dateien", False, False, True, False)
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 5 & ", Quelldateien.synchronstatus_aktuell = " & 5)
            Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=-1) AND ((Quelldateien.quelle_neuer)=-1));")
            DBE("", True, True)
            status(False)
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 6 & ", Quelldateien.synchronstatus_aktuell = " & 6)
            Sql("WHERE (((Quelldateien.quelle_geändert)=-1) AND ((Quelldateien.ziel_geändert)=-1) AND ((Quelldateien.ziel_neuer)=-1));")
            DBE("", True, True)
            status(False)

            ' Codes 7, 8 and -1 apply only where no earlier code was set. A target-only row added
            ' above keeps code 2 even though its empty source date also sets quelle_gelöscht.
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original = " & 7 & ", Quelldateien.synchronstatus_aktuell = " & 7)
            Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=0 and synchronstatus_original=0;")
            DBE("", True, True)
            status(False)
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & 8 & ", Quelldateien.synchronstatus_aktuell = " & 8)
            Sql("WHERE quelle_gelöscht=0 AND ziel_gelöscht=-1 and synchronstatus_original=0;")
            DBE("", True, True)
            status(False)
            ' Code -1 (deleted on both sides) is below zero, so the count below excludes it.
            Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_original =" & -1 & ", Quelldateien.synchronstatus_aktuell = " & -1)
            Sql("WHERE quelle_gelöscht=-1 AND ziel_gelöscht=-1and synchronstatus_original=0;")
            DBE("", True, True)
            status(False)

            status(True)

            Sql("SELECT Count(*) AS anzahl")
            Sql("FROM Quelldateien")
            Sql("WHERE (((Quelldateien.synchronstatus_aktuell)>0));")
            DSO("", True)
            Ds.Read()

            ' The count of rows whose current status is above zero becomes the return value.
            Synchronisieren = Ds.Item("anzahl")

            LabelOrdner.Text = Synchronisieren & " Dateien gefunden, die synchronisiert werden müssen"
            Doevent(0)


            If Synchronisieren > 0 Then Schreibe(MeinLogfile, Synchronisieren & " Dateien gefunden, die synchronisiert werden müssen", True, True, False,
                 False)

            If Synchronisieren = 0 Then
                ' When nothing needs syncing, every row still at status 0 is marked as
                ' synchronised before ÜbergabePool runs.
                Sql("UPDATE Quelldateien SET synchronisiert =-1 where synchronstatus_original=" & 0 & "and  synchronstatus_aktuell=" & 0)
                DBE("", True, True)
                ÜbergabePool()
            End If

            DBC()
        Else
            DBC()
            ' On abort, the database is closed, Abbruch = True is stored in the application's
            ' registry settings, and the function returns the Long default of 0.
            SaveSetting(ProjektName, "Default", "Abbruch", True)
            Meldung.Msg("Synchronisation wurde abgebrochen.")
            Schreibe(MeinLogfile, "Synchronisation wurde abgebrochen.", True, True, False, False)
            status(True)
            Exit Function
        End If
    End Function

End Class
