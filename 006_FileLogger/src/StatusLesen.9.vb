' Mirrors the folders of every profile listed in PofilePool into their target folders, then prunes
' those targets, all from the StatusLesen form. DirectCopy first walks each source folder tree and
' copies files that are missing at the target, or that differ in size or in modification time
' beyond a tolerance. It then walks each target tree and removes files whose source no longer
' exists or that ignoriere rejects. Files above a size limit go through Kopieren, which copies in
' chunks and drives the progress bar. The shared Abbruch flag, checked after each Doevent call,
' lets either pass stop early, and errors collect in a text log that is written at the end.
Imports System.IO
Imports Database
Imports FileLoggerRuntime
Imports Dallemex

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    'Für DirectCopy:

    Public Function DirectCopy() As Boolean
        Me.Text = "FileLogger DirectCopy"
        Logfile.Schreibe(MeinLogfile, "Start DirectCopy", True, True)

        Ini.IniSchreibe("Standard", "LetztesLogfile", MeinLogfile, ProgrammIni)
        Dim ProfilID As Long
        Dim log As String = ""
        Dim SpeicherplatzVoll As Boolean
        Dim QuelleFehlt As Boolean
        Dim Differenz As Long = 0
        Dim Quellordner As String
        Dim ZielOrdnerKontrolle As String

        Dim Schreibweise As Integer
        Dim OrdnerAbsolut As Boolean
        Dim AlleOrdner As ArrayList
        Dim Gesamtgröße As Single = 0

        ' DBO opens the database used by the Sql, DSO and Ds calls below. DBC at the Ende label is
        ' the matching close, and both the normal path and the jump that skips the delete pass
        ' reach it.
        DBO()
        status(True)

        'stauts Maxwert berechnen:
        Sql("SELECT count(*) as anzahl")
        Sql("FROM PofilePool")
        DSO(, True)
        Ds.Read()
        ' Each pool row calls status(False) once in the copy pass and once in the delete pass,
        ' giving twice the row count plus one; with 3 pool rows the maximum is 7.
        StatusMaxValue = ((Ds("anzahl") * 2) + 1)

        'Quellordner finden
        Sql("SELECT Profile.*")
        Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        ' Rows are ordered by source folder, not by profile, so rows of one profile need not be
        ' adjacent; the ignore list is reloaded whenever profil_id differs from the previous row.
        Sql("ORDER BY Profile.quellordner;")
        DSO(, True)
        Logfile.Schreibe(MeinLogfile, "Lese Quellordner", True, True)
        'Kopieren in den Zielordner
        While Ds.Read
            ' ProfilID starts at 0, so the first row always loads its list. If the split fails,
            ' for example because the ignorieren column is null, myIgnorieren stays Nothing.
            If ProfilID <> Ds("profil_id") Then
                myIgnorieren = Nothing
                Try
                    'neue Ignorierliste einlesen
                    myIgnorieren = Split(Ds("ignorieren"), ";")
                Catch ex As Exception

                End Try
            End If
            ProfilID = CType(Ds("profil_id"), Long)
            ' Abbruch is checked at every loop level, so one stop request unwinds the file, folder
            ' and row loops in turn.
            If Abbruch = True Then Exit While
            'Quellordner finden
            OrdnerAbsolut = CType(Ds("ordnerabsolut"), Boolean)
            Schreibweise = CType(Ds("Schreibweise"), Integer)
            Quellordner = Backslash(Ds("quellordner"))
            Zielordner = Backslash(Ds("zielordner"))
            ' The list is seeded with the source folder itself and handed to
            ' Standard.GetAllDirectory along with that folder; every entry is then processed, and
            ' an entry is skipped if ignoriere rejects it.
            AlleOrdner = New ArrayList
            AlleOrdner.Add(Ds("quellordner"))
            LabelOrdner.Text = "Lese " & Ds("quellordner")
            Logfile.Schreibe(MeinLogfile, "Lese " & Ds("quellordner"), True, True)
            LabelStatusQuelle.Text = ""
            status(False)
            ' If the top source folder itself is rejected, the whole row is skipped.
            If Not ignoriere(Backslash(Ds("quellordner")), False) Then
                Standard.GetAllDirectory(Ds("quellordner"), AlleOrdner)

                'alle unterordner mitnehmen!
                For Each Ordner As String In AlleOrdner
                    If Abbruch = True Then Exit For
                    If Not ignoriere(Backslash(Ordner), False) Then
                        LabelOrdner.Text = "Lese " & Ordner

                        Doevent(0)
                        If Abbruch = True Then Exit For

                        Try
                            Dim IgnorierenZwischenspeicher As Boolean
                            IgnorierenZwischenspeicher = False
                            ' Matching is done on the lowercased full path, so any folder whose
                            ' path contains "recycle" anywhere is skipped when RecyclerIgnorieren
                            ' is on.
                            If (LCase(Ordner).Contains(":\system volume information") And CType(Ini.IniLese("Standard", "SystemVolumeInformationIgnorieren", True, ProgrammIni), Boolean) = True) Then
                                IgnorierenZwischenspeicher = True
                            End If
                            If (LCase(Ordner).Contains("recycle") And CType(Ini.IniLese("Standard", "RecyclerIgnorieren", True, ProgrammIni), Boolean) = True) Then
                                IgnorierenZwischenspeicher = True
                            End If
                            If Not IgnorierenZwischenspeicher Then
                                For Each datei As String In IO.Directory.GetFiles(Ordner)
                                    Label2.Text = "prüfe:"
                                    LabelStatusQuelle.Text = IO.Path.GetFileName(datei)
                                    Doevent(0)
                                    Try
                                    If Not ignoriere(datei, False) Then

                                        ' Quelldatei and Zieldatei are not declared in this
                                        ' method, so they outlive the inner Try and are still
                                        ' visible in both catch blocks below.
                                        Quelldatei = datei
                                        ' The sizes of all files that pass ignoriere are summed
                                        ' here, whether they are copied or not.
                                        Gesamtgröße = Gesamtgröße + FileLen(Quelldatei)
                                        Zieldatei = Zielordner
                                        ' Relative mode keeps the path below the source folder:
                                        ' with Quellordner "D:\Daten\", Zielordner "E:\Backup\"
                                        ' and file "D:\Daten\a\b.txt", Substring(9) gives
                                        ' "a\b.txt" and the target "E:\Backup\a\b.txt".
                                        If Not OrdnerAbsolut Then
                                            Zieldatei = Zieldatei & Quelldatei.Substring(Quellordner.Length)
                                        ElseIf OrdnerAbsolut = True Then 'kein Backslash, wie es sein sollte:
                                            ' Absolute mode drops only the first three characters,
                                            ' the drive prefix such as "D:\", so the same file
                                            ' goes to "E:\Backup\Daten\a\b.txt".
                                            Zieldatei = Zieldatei & Quelldatei.Substring(3)
                                        End If
                                        ' Schreibweise 2 uppercases and 1 lowercases both paths;
                                        ' any other value leaves them as read. The chosen case
                                        ' also fixes the names of folders and files created at the
                                        ' target.
                                        Select Case Schreibweise
                                            Case 2
                                                Quelldatei = UCase(Quelldatei)
                                                Zieldatei = UCase(Zieldatei)
                                            Case 1
                                                Quelldatei = LCase(Quelldatei)
                                                Zieldatei = LCase(Zieldatei)
                                        End Select

                                        ' A missing target file is always copied; an existing one
                                        ' is replaced only when the comparison in the Else branch
                                        ' finds a difference.
                                        If Not IO.File.Exists(Zieldatei) Then
                                            If Not IO.Directory.Exists(Path.GetDirectoryName(Zieldatei)) Then
                                                Try
                                                    ' A failed folder creation stops the whole run. The
                                                    ' error is logged and shown unless cmdAutoStart is
                                                    ' set, and Abbruch unwinds all loops.
                                                    IO.Directory.CreateDirectory(Path.GetDirectoryName(Zieldatei))
                                                Catch ex1 As Exception
                                                    Logfile.Schreibe(MeinLogfile, "Fehler beim Erstellen des Ordners: " & Path.GetDirectoryName(Zieldatei) & " - " & ex1.Message, False, True, False, True)
                                                    Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                                                    log &= "   - Fehler beim Erstellen des Ordners: " & Path.GetDirectoryName(Zieldatei) & " - " & ex1.Message & vbCrLf

                                                    If Not cmdAutoStart Then
                                                        Meldung.Msg(ex1.Message, Meldung.Stil.Warnung, , , "Fehler")
                                                    End If
                                                    ' The disk counts as full if the message contains
                                                    ' "Speicherplatz" or the target drive reports zero
                                                    ' free bytes. SpeicherplatzVoll later skips the
                                                    ' delete pass and changes the final log entry.
                                                    If InStr(ex1.Message, "Speicherplatz") Or
                                                           FreierSpeicherplatz(Laufwerksname(Zieldatei)) = 0 Then
                                                        SpeicherplatzVoll = True
                                                    End If
                                                    Abbruch = True
                                                    ' Exit For leaves only the file loop; the Abbruch
                                                    ' checks further out end the folder and row loops.
                                                    Exit For
                                                End Try
                                            End If
                                            Logfile.Schreibe(MeinLogfile, "kopiere " & Quelldatei, False, False, True)

                                            ' Files above 16,000,000 bytes go through Kopieren,
                                            ' which copies in chunks and shows progress; smaller
                                            ' ones use FileCopy in one call. Both routes reset the
                                            ' target's attributes first, so that a read-only copy
                                            ' can be overwritten.
                                            If FileLen(Quelldatei) > 16000000 Then
                                                If System.IO.File.Exists(Zieldatei) Then
                                                    SetAttr(Zieldatei, vbNormal)
                                                End If
                                                If Not Kopieren(Quelldatei, Zieldatei) Then
                                                    log &= "   - Fehler beim Kopieren der Datei: " & Quelldatei & vbCrLf
                                                End If
                                            Else
                                                If System.IO.File.Exists(Zieldatei) Then
                                                    SetAttr(Zieldatei, vbNormal)
                                                End If
                                                FileCopy(Quelldatei, Zieldatei)
                                            End If
                                            Try
                                                ' The source's attributes are applied after the
                                                ' copy, so read-only or hidden flags carry over. A
                                                ' failure here is ignored and does not count as a
                                                ' copy error.
                                                SetAttr(Zieldatei, GetAttr(Quelldatei))
                                            Catch ex As Exception
                                            End Try

                                        Else
                                            'Änderungsdatum vergleichen!
                                            'wenn unterschiedlich: überschreiben
                                            'Größe vergleichen
                                            'wenn unterschiedlich: überschreiben
                                            Differenz = Math.Abs(DateDiff("s", FileDateTime(Quelldatei), FileDateTime(Zieldatei)))
                                            ' The time gap in seconds is reduced once by
                                            ' DifferenzStunden, treated as zero if it lies within
                                            ' DifferenzSekunden, and then the size difference in
                                            ' bytes is added. With DifferenzStunden 3600 and
                                            ' DifferenzSekunden 2, a gap of 3601 s becomes 1, then
                                            ' 0; with equal sizes the result stays 0, so nothing
                                            ' is copied.
                                            If Differenz >= DifferenzStunden Then
                                                Differenz = Differenz - DifferenzStunden
                                            End If
                                            If Differenz <= DifferenzSekunden Then
                                                Differenz = 0
                                            End If
                                            Differenz = Differenz + Math.Abs(FileLen(Quelldatei) - FileLen(Zieldatei))
                                            ' Any remaining difference, from time or size,
                                            ' overwrites the target by the same two copy routes as
                                            ' above.
                                            If Differenz > 0 Then

                                                Logfile.Schreibe(MeinLogfile, "kopiere " & Quelldatei, False, False, True)

                                                If FileLen(Quelldatei) > 16000000 Then
                                                    If System.IO.File.Exists(Zieldatei) Then
                                                        SetAttr(Zieldatei, vbNormal)
                                                    End If
                                                    If Not Kopieren(Quelldatei, Zieldatei) Then
                                                        log &= "   - Fehler beim Kopieren der Datei: " & Quelldatei & vbCrLf
                                                    End If
                                                Else
                                                    If System.IO.File.Exists(Zieldatei) Then
                                                        SetAttr(Zieldatei, vbNormal)
                                                    End If
                                                    FileCopy(Quelldatei, Zieldatei)
                                                End If
                                                Try
                                                    SetAttr(Zieldatei, GetAttr(Quelldatei))
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If

                                        If Abbruch = True Then Exit For
                                    End If
                                    Catch ex2 As Exception
                                        ' A failure on one file is logged and flagged in the ini,
                                        ' and the loop goes on with the next file. The run stops
                                        ' as a full disk only if the target drive has less free
                                        ' space than the file.
                                        Logfile.Schreibe(MeinLogfile, "Fehler beim Kopieren der Datei: " & Quelldatei & " - " & ex2.Message, False, False, True, True)
                                        Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                                        log &= "   - Fehler beim Kopieren der Datei: " & Quelldatei & " - " & ex2.Message & vbCrLf
                                        Try
                                            ' If the free-space check itself throws, that error is
                                            ' swallowed and the run continues.
                                            If FreierSpeicherplatz(Laufwerksname(Zieldatei)) < FileLen(Quelldatei) Then
                                                SpeicherplatzVoll = True
                                                Abbruch = True
                                            End If
                                        Catch ex3 As Exception

                                        End Try
                                        If Abbruch = True Then Exit For
                                    End Try
                                    ' Clearing both names marks that no file is in progress, so
                                    ' the outer catch reports no file name when the folder listing
                                    ' itself fails.
                                    Quelldatei = ""
                                    Zieldatei = ""
                                Next
                            End If
                        Catch ex As Exception
                            ' This catch handles failures outside the per-file Try, such as
                            ' GetFiles on an unreadable folder. It sets QuelleFehlt, which skips
                            ' the delete pass so that target files are not removed because their
                            ' source could not be listed.
                            Dim FehlerDatei As String = Quelldatei
                            If Quelldatei <> "" Then
                                Quelldatei = Quelldatei & " - "
                            End If
                            Logfile.Schreibe(MeinLogfile, "Fehler beim Kopieren der Datei: " & Quelldatei & ex.Message, False, False, True, True)
                            Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                            log &= "   - Fehler beim Kopieren der Datei: " & Quelldatei & ex.Message & vbCrLf
                            QuelleFehlt = True
                            Try
                                ' This uses the name saved before " - " was appended to
                                ' Quelldatei.
                                If FreierSpeicherplatz(Laufwerksname(Zieldatei)) < FileLen(FehlerDatei) Then
                                    SpeicherplatzVoll = True
                                    Abbruch = True
                                    ' This Exit For leaves the folder loop directly, since this
                                    ' catch sits outside the file loop.
                                    Exit For
                                End If
                            Catch ex1 As Exception

                            End Try
                        End Try
                        If Abbruch = True Then Exit For
                    End If
                Next
            End If
            If Abbruch Then Exit While
        End While
        ' The total is written only after a complete, uninterrupted copy pass, under a section
        ' named by the FileLogger form's title. Bytes are divided by 1024 twice, so 5,242,880
        ' bytes are written as "5".
        If Abbruch = False And cmdGenerationenFullHD Then
            Ini.IniSchreibe(My.Forms.FileLogger.Text, "FileSize", (Gesamtgröße / 1024 / 1024).ToString, Laufwerkswurzel(cmdDriveNeu) & "\" & Trim(cmdGenerationlogName) & ".ini")
        End If
        LabelStatusQuelle.Text = ""
        ' A full disk or an unreadable source folder skips the delete pass, so nothing is removed
        ' from a target that is incomplete.
        If SpeicherplatzVoll Or QuelleFehlt Then
            GoTo Ende
        End If

        'Löschen im Zielordner
        Dim alleDateienLöschen As String = ""
        Sql("SELECT Profile.*")
        Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        ' The delete pass orders by profil_id first, so rows of one profile are adjacent.
        Sql("ORDER BY profile.profil_id,Profile.quellordner;")
        DSO(, True)

        Logfile.Schreibe(MeinLogfile, "Lösche nicht mehr benötigte Dateien im Zielordner", True, True)
        ' Resetting ProfilID makes the first row reload its ignore list instead of reusing the
        ' last list from the copy pass.
        ProfilID = 0
        While Ds.Read
            If ProfilID <> Ds("profil_id") Then
                myIgnorieren = Nothing
                Try
                    'neue Ignorierliste einlesen
                    myIgnorieren = Split(Ds("ignorieren"), ";")
                Catch ex As Exception

                End Try
            End If
            ProfilID = CType(Ds("profil_id"), Long)
            If Abbruch = True Then Exit While
            'Zielordner finden
            OrdnerAbsolut = CType(Ds("ordnerabsolut"), Boolean)
            ' Me.Quellordner is the form member and Quellordner the local variable. In absolute
            ' mode only the member is trimmed; the local keeps the drive, which is needed to
            ' rebuild source paths below.
            Me.Quellordner = Backslash(Ds("quellordner"))
            Quellordner = Backslash(Ds("quellordner"))
            ZielOrdnerKontrolle = Backslash(Ds("zielordner"))
            Zielordner = Backslash(Ds("zielordner"))
            If OrdnerAbsolut = True Then 'kein Backslash, wie es sein sollte:
                Me.Quellordner = Me.Quellordner.Substring(3)
                ' In absolute mode the scan starts one folder level deeper in the target. For
                ' Quellordner "D:\Daten\", the member becomes "Daten\", InStr finds the backslash
                ' at 6, Substring(0, 6) is "Daten\", and Zielordner becomes "E:\Backup\Daten\".
                Zielordner = Zielordner & Me.Quellordner.Substring(0, InStr(Me.Quellordner, "\"))
            End If
            AlleOrdner = New ArrayList
            AlleOrdner.Add(Zielordner)
            LabelOrdner.Text = "Lese " & Zielordner
            Logfile.Schreibe(MeinLogfile, "Lese " & Zielordner, True, True)
            LabelStatusQuelle.Text = ""
            status(False)
            Standard.GetAllDirectory(Zielordner, AlleOrdner)
            For Each ordner As String In AlleOrdner
                LabelOrdner.Text = "Lese " & ordner
                Doevent(0)
                If Abbruch Then Exit For
                ' Directory.GetFiles throws on a missing folder, so each listed folder is checked
                ' first.
                If System.IO.Directory.Exists(ordner) Then
                    For Each datei As String In Directory.GetFiles(ordner)
                        Label2.Text = "prüfe:"
                        LabelStatusQuelle.Text = IO.Path.GetFileName(datei)
                        Doevent(0)
                        Zieldatei = datei
                        If Not OrdnerAbsolut Then
                            ' The source path is rebuilt by swapping the target root for the
                            ' source root: with ZielOrdnerKontrolle "E:\Backup\" and Quellordner
                            ' "D:\Daten\", "E:\Backup\a\b.txt" maps to "D:\Daten\a\b.txt".
                            Quelldatei = Quellordner & Zieldatei.Substring(Len(ZielOrdnerKontrolle))
                        ElseIf OrdnerAbsolut = True Then 'kein Backslash, wie es sein sollte:
                            ' In absolute mode only the drive "D:\" is put back, since the target
                            ' already holds the full folder path: "E:\Backup\Daten\a\b.txt" maps
                            ' to "D:\Daten\a\b.txt".
                            Quelldatei = Quellordner.Substring(0, 3) & Zieldatei.Substring(Len(ZielOrdnerKontrolle))
                        End If
                        If Not ignoriere(Zieldatei, False) Then

                            ' A target file is deleted only when its rebuilt source path no longer
                            ' exists.
                            If Not System.IO.File.Exists(Quelldatei) Then
                                If System.IO.File.Exists(Zieldatei) Then
                                    Logfile.Schreibe(MeinLogfile, "lösche " & Zieldatei, False, False, True)

                                    ' With LöscheInPapierkorb the paths are not deleted here but
                                    ' appended to one Chr(0)-separated string, which goes to
                                    ' Lösche.Dateien in a single call after both loops.
                                    If LöscheInPapierkorb Then
                                        alleDateienLöschen &= Zieldatei & Chr(0)
                                    Else
                                        ' Immediate deletion failures are logged and collected,
                                        ' but they do not stop the pass.
                                        If Not Lösche.Dateien(Zieldatei) Then

                                            Logfile.Schreibe(MeinLogfile, Lösche.Fehlermeldung, False, False, True, True)
                                            log &= Lösche.Fehlermeldung & vbCrLf

                                        End If
                                    End If
                                End If
                            End If
                        Else
                            'Ordner komplett ignorieren
                            If System.IO.File.Exists(Zieldatei) Then
                                Logfile.Schreibe(MeinLogfile, "lösche " & Zieldatei, False, False, True)

                                ' Files rejected by ignoriere are removed from the target even if
                                ' the source still has them. Their attributes are reset first so
                                ' that read-only files can go too.
                                SetAttr(Zieldatei, vbNormal)
                                If LöscheInPapierkorb Then
                                    alleDateienLöschen &= Zieldatei & Chr(0)
                                Else
                                    If Not Lösche.Dateien(Zieldatei) Then

                                        Logfile.Schreibe(MeinLogfile, Lösche.Fehlermeldung, False, False, True, True)
                                        log &= Lösche.Fehlermeldung & vbCrLf

                                    End If
                                End If
                            End If
                        End If
                        If Abbruch = True Then Exit For
                    Next
                End If
                If Abbruch = True Then Exit For
            Next
            If Abbruch = True Then Exit While
        End While
        If alleDateienLöschen <> "" Then
            ' This runs after the loops, so even a stop through Abbruch still deletes the files
            ' already collected.
            If Not Lösche.Dateien(alleDateienLöschen, True, True) Then
                Logfile.Schreibe(MeinLogfile, Lösche.Fehlermeldung, False, False, True, True)
                log &= Lösche.Fehlermeldung & vbCrLf
            End If
        End If
Ende:
        DBC()
        ' A stop for any reason other than a full disk returns here without the error summary or a
        ' closing log entry.
        If Abbruch And Not SpeicherplatzVoll Then
            'Wenn auf Grund eines Fehler abgebrochen wurde:
            Exit Function
        End If
        If log <> "" Then
            cmdFehler = True
            Logfile.Schreibe(MeinLogfile, "Folgende Fehler sind aufgetreten:" & vbCrLf & vbCrLf & log, True, )
        End If
        If Not SpeicherplatzVoll Then
            Logfile.Schreibe(MeinLogfile, "DirectCopy abgeschlossen", True, True)
        Else
            ' A full disk is also recorded with SaveSetting under ProjektName, besides the log
            ' entry.
            SaveSetting(ProjektName, "Default", "Abbruch", True)
            Logfile.Schreibe(MeinLogfile, "DirectCopy abgebrochen", True, True)
        End If
    End Function

    ''' <summary>
    ''' Copies quelle to ziel in chunks so that the progress bar and label update and Abbruch can
    ''' stop the copy mid-file. It returns True whenever the read loop ends without an exception,
    ''' including a stop through Abbruch, and False after a read or write error; in both of those
    ''' cases the partial target is deleted.
    ''' </summary>
    Function Kopieren(ByVal quelle As String, ByVal ziel As String)
        'Hier wird die Quelldatei kopiert

        ' Einlesen der Dateigröße der Quelldatei
        Dim dateiGroesste As Single
        dateiGroesste = FileLen(quelle)

        ' Bytes auf Null setzen
        Dim kopierteBytes As Single
        kopierteBytes = 0

        ' Wenn der Dateityp bekannt ist, dann hier die
        ' entsprechende Klasse für den Filestream verwenden.
        ' So kann man den möglichen Schaden bei Beschädigung
        ' verringern.
        Dim weiterKopieren As Boolean
        Dim iBytes As Integer
        Dim iDatei As FileStream
        Dim oDatei As FileStream
        Dim AbbruchFertig As Boolean = False

        ProgressBar.Value = 0
        ProgressBar.Maximum = 100
        ' The source is opened read-only while still allowing other readers. If creating the
        ' target fails, the source is closed and the exception goes on to the caller's per-file
        ' catch.
        iDatei = System.IO.File.Open(quelle, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
        Try
            oDatei = System.IO.File.Create(ziel)
        Catch
            iDatei.Close()
            Throw
        End Try

        weiterKopieren = True

        ' A VB array bound is the highest index, so the buffer holds 4,194,305 bytes per read.
        Dim gelesenBytes(4194304) As Byte
        Try
            While True

                ' Dateistück einlesen
                iBytes = iDatei.Read(gelesenBytes, 0, gelesenBytes.Length)

                If iBytes <= 0 Then
                    ' Wenn keine Daten mehr zum einlesen da sind Abbrechen
                    Exit While
                End If

                ' Insgesamt kopierte Bytes um gelesene Bytes erhöhen
                kopierteBytes += iBytes
                Try
                    ' For a 20,000,000-byte file the first chunk gives 100 × 4,194,305 /
                    ' 20,000,000 ≈ 20.97, stored as 21. Out-of-range values, such as when the file
                    ' grew after its size was read, are ignored.
                    ProgressBar.Value = 100 * kopierteBytes / dateiGroesste
                Catch ex As Exception

                End Try

                ' Stück in andere Datei schreiben
                oDatei.Write(gelesenBytes, 0, iBytes)
                ' Because Maximum is 100, the shown percentage equals ProgressBar.Value.
                LabelStatusQuelle.Text = IO.Path.GetFileName(quelle) & " (" & Int((ProgressBar.Value * 100L) / ProgressBar.Maximum) & "% kopiert)"
                Doevent(0)
                ' Doevent lets the interface set Abbruch; the loop then ends and the partial
                ' target is deleted below.
                If Abbruch = True Then
                    weiterKopieren = False
                    Exit While
                End If
            End While
            AbbruchFertig = True

        Catch ex As Exception
            Logfile.Schreibe(MeinLogfile, "Fehler beim kopieren von " & quelle & " - " & ex.Message, True, True, , True)
            Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
            weiterKopieren = False

        End Try

        ' Both streams are closed before the partial file is deleted or its timestamps are set.
        iDatei.Close()
        oDatei.Close()

        If Not weiterKopieren Then
            If System.IO.File.Exists(ziel) Then
                Lösche.Dateien(ziel, False, True)
            End If
        Else
            ' ... und anderes Datum.
            System.IO.File.SetCreationTime(ziel, System.IO.File.GetCreationTime(quelle))
            ' All three timestamps are copied, so a later DirectCopy comparison sees equal
            ' modification times for this file.
            System.IO.File.SetLastAccessTime(ziel, System.IO.File.GetLastAccessTime(quelle))
            System.IO.File.SetLastWriteTime(ziel, System.IO.File.GetLastWriteTime(quelle))
        End If

        Kopieren = AbbruchFertig
    End Function

    Private Sub StatusLesen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Formstart ensures that StartAbgleich runs only on the first Shown event.
        If Formstart = False Then
            Formstart = True
            StartAbgleich()
        End If
    End Sub
End Class
