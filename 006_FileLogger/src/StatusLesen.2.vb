' StartAbgleich prepares and launches one synchronisation run for the profile cmdProfil. It clears
' the working tables and fills PofilePool with that profile and its enabled, non-group
' sub-profiles. It then checks the source and target drives, may switch the target to another
' letter from cmdDrives, and rewrites the paths in Profile. For mirror runs it also rotates
' numbered generation folders on the target drive, then calls the sync method that matches the
' profile's synchrontyp. State passes through form-level fields (Abbruch, cmdDriveNeu,
' cmdDriveAlt, StatusMaxValue, cmdAktuelleGeneration) and through INI entries keyed by the project
' GUID, and each exit label (Fertig, Leer, Zurück, Fehler, END_APP) calls Datenbank.DBC.
Imports System.IO
Imports Database
Imports Dallemex
Imports FileLoggerRuntime

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    Public Sub StartAbgleich()

        ' Both flags are set only once a direct copy has been marked as started (see the
        ' Spiegelung case of the Select below), so a call in that state skips all preparation and
        ' goes straight to Fertig, which closes the form with OK.
        If cmdDirectCopy And cmdDirectCopyStart Then
            GoTo Fertig
        End If

        ' The connection opened here serves every Sql/DSO/DBE call below; a Retry from Fehler
        ' reopens it before jumping back to Wiederholung.
        Datenbank.DBO("")

        'Zähler initialisieren
        ZählerOrdner = 0
        ZählerDatei = 0

        'variablen definieren
        StatusMaxValue = 0
        cmdDrivesZähler = 0

        ' Abbruch is cleared here and again at Wiederholung; the drive checks set it, and it is
        ' tested after each called sync method to route control to Fehler.
        Abbruch = False

        status(True)

        Dim FehlerString As String = ""

        Dim Meldungstext As String = ""

        Dim LaufwerkMirror As String = ""

        Dim i As Integer = 0

        ' L sums the DBEResult values of the two drive-letter updates after Weiter, which decides
        ' whether those updates are reversed.
        Dim L As Long
        Dim LString As String = ""
        Dim Laufwerk As String

        Dim LList As TextBox

        Dim Laufwerke As String
        Dim LaufwerkZustand As String

        Dim Buchstabe As String
        Dim LocalIndex As String

        Dim ProfilString As String = ""

        Dim Entwicklungsordner As String

        Dim LB As ListBox

        ' Used as a scratch array for generation folders, for subfolders being deleted and for
        ' files being moved, so its contents change meaning between steps.
        Dim GenerationenOrdner As String()
        Dim UmGeneration As Integer = 0

        Dim sr As String()
        Dim z As Long
        Dim Restdatei As String
        Dim Datei As String
        Dim Unterordner As String

        Dim s As String

        ' FileSize, FreierSpeicher and Sicherheit are held in megabytes once the divisions by 1024
        ' below have been applied.
        Dim FileSize As Single
        Dim FreierSpeicher As Single = 0
        Dim Sicherheit As Single = 0

        Dim projektRoot As String

        Dim DifferenzEinmal As Boolean

        'Liste für aktuell verwendete Ziellaufwerke anlegen
        LList = New TextBox
        ' The TextBox is used only for its Text, which serves as the INI section name for the
        ' drive list and the generation counter.
        LList.Name = "Spiegelungen"
        LList.Text = "Spiegelungen"

        ' The default True applies when the key is missing, so DifferenzStunden becomes 3600
        ' unless the INI holds False, in which case it keeps its earlier value.
        If Ini.IniLese("Standard", "DifferenzStunden", True, ProgrammIni) Then
            DifferenzStunden = 3600
        End If

        DifferenzSekunden = Ini.IniLese("Standard", "DifferenzSekunden", 0, ProgrammIni)

        Dim myProjekt As Guid = Guid.NewGuid
        ' Only rows without a GUID get the new one, so a project keeps the same GUID across runs
        ' and the INI keys built from it stay stable.
        Datenbank.Sql("UPDATE _projekt SET [_projekt].[GUID] = '" _
                      & myProjekt.ToString _
                      & "' WHERE ((([_projekt].GUID) Is Null));")

        Datenbank.DBE("", True, True)

        ' The first row's GUID, upper-cased, becomes projektRoot, the key for this project's drive
        ' list in the "Spiegelungen" section.
        Datenbank.Sql("select guid from _projekt")
        Datenbank.DSO("", True)

        Datenbank.Ds.Read()

        projektRoot = UCase(Datenbank.Ds.Item("GUID"))

        'Laufwerke
        Laufwerke = ""

        If cmdDriveAround = True Then
            ' In drive-around mode the list of letters already used is restored, in the form built
            ' below, e.g. "E:F:" after E and F were each taken once.
            Laufwerke = Ini.IniLese(LList.Text, projektRoot, "", ProgrammIni)
        End If

        ' The working tables are emptied on every run so that PofilePool holds only this run's
        ' profiles.
        Datenbank.Sql("DELETE * FROM PofilePool;")
        Datenbank.DBE("", True, True)

        Datenbank.Sql("DELETE * FROM quelldateien;")
        Datenbank.DBE("", True, True)
        Datenbank.Sql("DELETE * FROM zieldateien;")
        Datenbank.DBE("", True, True)

        Datenbank.Sql("SELECT *")
        Datenbank.Sql("FROM Profile")
        Datenbank.Sql("WHERE profil_id=" & cmdProfil)

        Datenbank.DSO("", True)
        Datenbank.Ds.Read()
        ' MySynchronTyp here is the form-level field; the Select near the end dispatches on it.
        MySynchronTyp = Datenbank.Ds("Synchrontyp")

        'Alle Profile mit gleichem ZielLaufwerk auswählen
        ProfilString = Datenbank.Ds("profil_path")

        If (MySynchronTyp = SynchronTyp.Spiegelung) And (cmdProfil > 0) And (cmdGenerationen > 1) Then
            ' Counts the distinct first letters of zielordner among profiles whose path starts
            ' with the selected path; targets "D:\A" and "E:\B" give i = 2 and end the run through
            ' Zurück, which offers no retry.
            Datenbank.Sql("SELECT Left([zielordner],1) AS Ausdr1")
            Datenbank.Sql("FROM Profile")
            Datenbank.Sql("WHERE (((Profile.profil_path) Like '" & Replace(ProfilString, "'", "''") & "%') AND ((Profile.zielordner) Is Not Null))")
            Datenbank.Sql("GROUP BY Left([zielordner],1);")

            Datenbank.DSO("", True)

            While Datenbank.Ds.Read()
                i += 1
            End While

            If i > 1 Then
                Abbruch = True
                FehlerString = "Ein Spiegelung mit mehr als einer Generation kann nicht ausgeführt werden, wenn mehrere Profile verschiedenen Ziellaufwerke haben."
                GoTo Zurück
            End If
        End If

        Datenbank.Sql("INSERT INTO PofilePool ( profil_id )")
        Datenbank.Sql("Select Profile.profil_id")
        Datenbank.Sql("FROM Profile")
        ' The pool holds the profile itself plus every profile whose path continues with a dot,
        ' e.g. "Haus" takes "Haus.Bilder" but not "Hausboot", skipping locked and group rows;
        ' single quotes are doubled for the SQL literal.
        Datenbank.Sql("WHERE (profil_path='" & Replace(ProfilString, "'", "''") & "' OR profil_path Like '" & Replace(ProfilString, "'", "''") & ".%') and gesperrt = 0 and gruppe = 0;")

        Datenbank.DBE("", True, True)

' A Retry from Fehler re-enters here, so the pool is read again but not rebuilt, and the drive
' selection runs again with the current INI-independent state.
Wiederholung:

        FehlerString = ""

        Abbruch = False

        L = 0

        Datenbank.Sql("SELECT Profile.* FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id;")

        Datenbank.DSO("", True)

        'Nun alle Profile bearbeiten
        If Datenbank.Ds.HasRows Then

            'StatusMaxValue exklusive Files berechnen
            StatusMaxValue = 0

            ' Every row read adds 2 to StatusMaxValue, including FTP and group rows that skip the
            ' drive checks, except rows left early by GoTo Weiter or Exit While; three local
            ' profiles with existing drives give 6.
            While Datenbank.Ds.Read

                If Datenbank.Ds("gruppe") = False And
                    Datenbank.Ds("synchrontyp") <> SynchronTyp.FtpUpload And
                    Datenbank.Ds("synchrontyp") <> SynchronTyp.FtpSynchronisation And
                    Datenbank.Ds("synchrontyp") <> SynchronTyp.FtpDownloads Then

                    Quellordner = Datenbank.Ds("quellordner")
                    Zielordner = Datenbank.Ds("zielordner")

                    ' A UNC source is not checked; for any other source the drive part from
                    ' LaufwerkVon must exist as a directory, or the run stops through Fehler.
                    If Quellordner.Substring(0, 2) = "\\" Then

                        'Unkritischer Netzpad Quellordner

                    Else

                        If Directory.Exists(LaufwerkVon(Quellordner)) = False Then

                            SaveSetting(ProjektName, "Default", "Abbruch", True)
                            FehlerString = "Das Laufwerk auf dem der Quellordner##" & Quellordner & "##gepeichert ist, wurde nicht gefunden! Synchronisation wird abgebrochen."
                            Abbruch = True
                            GoTo Fehler

                        End If

                    End If

                    ' Einzelprofil here means the target is unavailable and a replacement drive
                    ' must be sought; it starts as True, so a UNC target whose creation throws
                    ' counts as unavailable.
                    Dim Einzelprofil As Boolean = True

                    If Zielordner.StartsWith("\\") Then

                        Try
                            If Not Directory.Exists(Zielordner) Then
                                Directory.CreateDirectory(Zielordner)
                            End If

                            Einzelprofil = Not Directory.Exists(Zielordner)
                        Catch ex As Exception

                        End Try

                    Else

                        Einzelprofil = Not Directory.Exists(LaufwerkVon(Zielordner))

                    End If

                    ' A nonzero InStr position counts as True in this Or, so in drive-around mode
                    ' the profile also seeks a new drive when its target letter is already listed
                    ' or the list is empty.
                    If cmdDriveAround = True Then
                        'CriteriaTexte eliminieren die ein Laufwerk aus der Suche ausschließen
                        Einzelprofil = Not Directory.Exists(LaufwerkVon(Zielordner)) _
                                       Or InStr(Laufwerke, Laufwerksname(Zielordner)) _
                                       Or Laufwerke = ""
                    Else
                        ' Outside drive-around mode the list starts empty for each profile, so any
                        ' existing drive from cmdDrives can be chosen.
                        Laufwerke = ""
                    End If

                    If Einzelprofil Then

                        'Zielordner auswählen
                        If Not IsNothing((cmdDrives)) Then

                            ' cmdDriveAlt is the current target drive in upper case; it is kept
                            ' out of the alternates named in the error message.
                            cmdDriveAlt = UCase(Laufwerksname(Zielordner))
                            cmdDriveNeu = ""
                            LaufwerkZustand = ""
                            LaufwerkMirror = ""

                            'Prüfen, ob alle Laufwerke ausgereizt sind
                            Einzelprofil = True
                            ' Einzelprofil is reused as an "every letter already used" flag; with
                            ' cmdDrives {E,F} and Laufwerke "E:F:" it stays True and the list is
                            ' reset so the rotation starts over, and an empty cmdDrives also
                            ' resets it.
                            For Each Laufwerk In cmdDrives
                                Einzelprofil = True
                                If InStr(Laufwerke, Laufwerk & ":") = 0 Then
                                    Einzelprofil = False
                                    Exit For
                                End If
                            Next

                            If Einzelprofil Then
                                Laufwerke = ""
                            End If

                            ' With cmdDrives {E,F,G}, Laufwerke "E:", F missing and G present: E
                            ' is skipped as used, F is appended as used ("E:F:"), G becomes
                            ' cmdDriveNeu and Laufwerke becomes "E:F:G:".
                            For Each Buchstabe In cmdDrives

                                If Not CBool(cmdDriveAlt = (Buchstabe & ":")) Then
                                    LaufwerkMirror = LaufwerkMirror & Buchstabe & ": "
                                End If

                                If Directory.Exists(Laufwerkswurzel(Buchstabe)) Then
                                    LaufwerkZustand = Buchstabe & ":"
                                Else
                                    Laufwerke = Laufwerke & Buchstabe & ":"
                                End If

                                If InStr(Laufwerke, Buchstabe & ":") = 0 And Directory.Exists(Laufwerkswurzel(Buchstabe)) Then
                                    cmdDriveNeu = Buchstabe & ":"
                                    Laufwerke = Laufwerke & Buchstabe & ":"
                                    StatusMaxValue += 2
                                    FehlerString = ""

                                    ' Jumping to Weiter leaves the profile loop, so the profiles
                                    ' after the first one that needs a new drive are not checked,
                                    ' and Zielordner keeps that profile's target for the updates
                                    ' below.
                                    GoTo Weiter

                                End If

                            Next

                            'Falls kein optimales Laufwerk vorhanden, das zuletzt gefundene nehmen
                            If cmdDriveNeu = "" And Not LaufwerkZustand = "" Then

                                ' When every existing drive had already been used, the last
                                ' existing one found is taken and the list restarts with only that
                                ' letter; Exit While still leads on to Weiter.
                                cmdDriveNeu = LaufwerkZustand
                                Laufwerke = cmdDriveNeu
                                StatusMaxValue += 2
                                FehlerString = ""
                                Exit While

                            End If

                            ' With no existing drive at all the run aborts, but Weiter still runs
                            ' first, so the drive-around log and the INI list are written before
                            ' control reaches Fehler.
                            If cmdDriveNeu = "" Then
                                FehlerString = "Das Ziellaufwerk " & UCase(Laufwerksname(Zielordner)) & " und Alternativlaufwerk(e) " & LaufwerkMirror & " konnte(n) nicht gefunden werden! Überprüfen Sie, ob eine Netzwerkverbindung besteht bzw. die entsprechenden externen Datenträger ordnungsgemäß angeschlossen und in Bereitschaft sind."
                                Abbruch = True
                                Exit While
                            End If

                        Else
                            If Zielordner.StartsWith("\\") Then
                                FehlerString = "Auf der Netzwerkpfad '" & Zielordner & "' konnte nicht zugegriffen werden!"
                            Else
                                FehlerString = "Das Laufwerk " & UCase(Laufwerksname(Zielordner)) & " konnte nicht gefunden werden!"
                            End If

                            Abbruch = True
                            Exit While
                        End If
                    End If
                End If

                StatusMaxValue += 2
            End While
        Else
            GoTo Leer
        End If
Weiter:

        If cmdDriveAround = True Then

            ' Each drive-around run appends a line with the list stored before this run and the
            ' newly chosen drive, then saves the updated list under the project GUID.
            FileOpen(1, AppData & "Logfiles" & "\" & "DriveAround.log", OpenMode.Append)
            PrintLine(1, "zuletzt geprüft: " & Ini.IniLese(LList.Text, projektRoot, "", ProgrammIni) & vbTab & "gesichert wird: " & cmdDriveNeu)
            FileClose()

            'INI schreiben
            Ini.IniSchreibe(LList.Text, projektRoot, Laufwerke, ProgrammIni)

        End If

        'Hier die Manipulation in der Datenbank vornehmen

        If Not cmdDriveNeu = "" And Not cmdDriveAlt = "" And Not cmdDriveNeu = cmdDriveAlt Then

            ' Targets are first restored from zielordner_original, so the letter swap always
            ' starts from the configured paths. Then sources on the old drive and all pool targets
            ' get the new letter; Mid keeps everything after the drive part ("X:", on Linux its folder).
            Datenbank.Sql("UPDATE Profile SET zielordner = zielordner_original ")
            Datenbank.Sql("WHERE (((Profile.zielordner_original) Is Not Null));")
            Datenbank.DBE("", True, True)

            ' With Zielordner "D:\Backup" and new drive E, LaufwerkVon gives "D:" (length 2), so
            ' Mid starts at 3 and a source "D:\Daten" becomes "E:\Daten"; Zielordner is the target
            ' of the profile where the loop stopped.
            Datenbank.Sql("UPDATE Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id SET Profile.quellordner = '" & Laufwerkswurzel(cmdDriveNeu) & "' & Mid([quellordner]," & Len(LaufwerkVon(Zielordner)) + 1 & ")")
            Datenbank.Sql("WHERE (((Left([quellordner]," & Len(LaufwerkVon(Zielordner)) & "))='" & LaufwerkVon(Zielordner) & "'));")
            Datenbank.DBE("", True, True)

            L = L + Datenbank.DBEResult

            Datenbank.Sql("UPDATE Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id SET Profile.zielordner = '" & Laufwerkswurzel(cmdDriveNeu) & "' & Mid([zielordner]," & Len(LaufwerkVon(Zielordner)) + 1 & ")")
            Datenbank.DBE("", True, True)

            L = L + Datenbank.DBEResult

            ' If neither update reports any changed rows, the two updates below map paths that
            ' start with the new root back to the old drive part.
            If L <= 0 Then

                Datenbank.Sql("UPDATE Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id SET Profile.quellordner = '" & LaufwerkVon(Zielordner) & "' & Mid([quellordner]," & Len(Laufwerkswurzel(cmdDriveNeu)) + 1 & ")")
                Datenbank.Sql("WHERE (((Left([quellordner]," & Len(Laufwerkswurzel(cmdDriveNeu)) & "))='" & Laufwerkswurzel(cmdDriveNeu) & "'));")
                Datenbank.DBE("", True, True)

                Datenbank.Sql("UPDATE Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id SET Profile.zielordner = '" & LaufwerkVon(Zielordner) & "' & Mid([zielordner]," & Len(Laufwerkswurzel(cmdDriveNeu)) + 1 & ")")
                Datenbank.Sql("WHERE (((Left([zielordner]," & Len(Laufwerkswurzel(cmdDriveNeu)) & "))='" & Laufwerkswurzel(cmdDriveNeu) & "'));")

                Datenbank.DBE("", True, True)

            End If

        End If

        ' Abbruch from the drive checks is handled only after the INI and database changes above
        ' have already been made.
        If Abbruch = True Then
            GoTo Fehler
        End If

        ' Reached only when no row added progress steps; the run then ends through Leer with a "no
        ' profiles" message.
        If StatusMaxValue = 0 Then
            GoTo Leer
        End If

        'Manipulierung bei Generationssicherung
        If MySynchronTyp = SynchronTyp.Spiegelung And (cmdGenerationen > 1 Or cmdGenerationenFullHD) Then

            ' The generation letter comes from the chosen replacement drive, otherwise from the
            ' current target's drive name.
            If cmdDriveNeu <> "" Then
                Laufwerk = cmdDriveNeu.Substring(0, 1)
            Else
                Laufwerk = Laufwerksname(Zielordner).Substring(0, 1)
            End If

            ' From here cmdDriveNeu is a bare letter; the paths below start at its root folder.
            cmdDriveNeu = Laufwerk

            Datenbank.Sql("select guid from _projekt")
            Datenbank.DSO("", True)
            Datenbank.Ds.Read()
            ' Appending "-" and the letter gives each drive its own generation counter in the INI.
            projektRoot = UCase(Datenbank.Ds.Item("GUID") & "-" & Laufwerk)

            If cmdGenerationenFullHD = True Then

                cmdAktuelleGeneration = 1
                ' In FullHD mode the generation count is the number of "<suffix> *" folders at the
                ' drive root, and free space is converted from bytes to megabytes.
                GenerationenOrdner = Directory.GetDirectories(Laufwerkswurzel(cmdDriveNeu) & "\", cmdGenerationSuffix & " *")
                Array.Sort(GenerationenOrdner)
                cmdGenerationen = GenerationenOrdner.Count

                FreierSpeicher = MyIO.FreierSpeicherplatz(cmdDriveNeu.Substring(0, 1)) / 1024 / 1024

                FileSize = 0
                ' The size of one generation is cached in "<suffix>.ini" at the drive root; if it
                ' is missing or zero and a generation exists, the first folder after sorting is
                ' measured file by file, skipping unreadable files, and the result is stored in
                ' MB.
                If File.Exists(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & ".ini") Then
                    FileSize = Ini.IniLese(FileLogger.Text, "FileSize", 0, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & ".ini")
                End If

                If FileSize = 0 And cmdGenerationen > 0 Then

                    Dallemex.Status.Show(Dallemex.Status.StatusAktion.Initialisierung, 0, "Ermittle Speicherplatzbedarf", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                    sr = Directory.GetFiles(GenerationenOrdner(0), "*.*", SearchOption.AllDirectories)
                    Dallemex.Status.Show(Dallemex.Status.StatusAktion.Initialisierung, sr.Length, "Ermittle Speicherplatzbedarf", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                    For Each s In sr

                        Try
                            FileSize = FileSize + FileLen(s)
                        Catch ex As Exception
                        End Try

                        Dallemex.Status.Show(Dallemex.Status.StatusAktion.Update, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                    Next

                    Dallemex.Status.Show(Dallemex.Status.StatusAktion.Abschluss, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                    FileSize = FileSize / 1024 / 1024
                    Ini.IniSchreibe(FileLogger.Text, "FileSize", FileSize.ToString, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & ".ini")

                End If

                ' Sicherheit is the reserve as a percentage of one generation: 1000 MB with a
                ' reserve of 10 gives 100 MB, so more than 1100 MB free allows one extra
                ' generation and less than 100 MB free removes one.
                Sicherheit = FileSize * cmdGenerationenFullHDReserve / 100

                If FreierSpeicher > FileSize + Sicherheit Then
                    cmdGenerationen += 1
                End If

                If FreierSpeicher < Sicherheit Then
                    cmdGenerationen -= 1
                End If

            End If

            ' The stored counter is advanced and wraps around: a stored 3 with three generations
            ' gives 4, which becomes 1.
            cmdAktuelleGeneration = Ini.IniLese(LList.Text, projektRoot, 0, ProgrammIni)
            cmdAktuelleGeneration += 1

            If cmdAktuelleGeneration > cmdGenerationen Then
                cmdAktuelleGeneration = 1
            End If

            'Umbenennung zur Generationssicherung
            If cmdGenerationUmbenennen = True Then

                ' Any exception in either renaming phase ends the run through Zurück with the
                ' message built below, with no retry.
                Try

                    '
                    '   Umbenennungsphase 1:
                    '
                    ' Die Generationsordner vom höchsten Wert her in 3 Ziffern konvertieren, um Verwechslungen zu vermeiden
                    GenerationenOrdner = Directory.GetDirectories(Laufwerkswurzel(cmdDriveNeu) & "\", cmdGenerationSuffix & " *")
                    ' The sorted ListBox only orders the paths as strings, so "Gen 10" comes
                    ' before "Gen 2"; the index taken from each name, not its list position, sets
                    ' the new number.
                    LB = New ListBox
                    EntwicklungsOrdner = UnixZeit(Nothing)
                    LocalIndex = ""
                    LB.Sorted = True

                    'Ordner in die Entwicklungsliste eintragen, nur wegen der Sortierung
                    For Each Ordner As String In GenerationenOrdner
                        LB.Items.Add(Ordner)
                    Next

                    'Ordner umbenennen, nur wenn es sich um Nummern handelt
                    For i = 0 To LB.Items.Count - 1

                        'Aktuellen Ordner ermitteln
                        LString = LB.Items(i)

                        'Alten Index löschen
                        LocalIndex = ""

                        'Nummer am Ende des Ordnernamens abtrennen
                        Do Until LString.EndsWith(" ")
                            ' Peels characters off the end up to the last space, e.g. "...\Gen 12"
                            ' yields LocalIndex "12"; the "<suffix> *" search pattern ensures each
                            ' name contains a space.
                            LocalIndex = LString.Substring(LString.Length - 1, 1) & LocalIndex
                            LString = LString.Substring(0, LString.Length - 1)
                        Loop

                        ' Each folder gets the temporary name "<suffix> <UnixZeit> <1000+n-1>",
                        ' e.g. index 2 gives 1001, so every number has the same width and string
                        ' sorting matches numeric order in the second phase.
                        LString = Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix

                        If Not IsNumeric(LocalIndex) Then
                            ' A non-numeric ending falls back to the list position i as the index.
                            LocalIndex = i
                        End If

                        'Verzeichnis mit neuer Nummer versehen
                        LString = LString & " " & EntwicklungsOrdner & " " & (1000 + CInt(LocalIndex) - 1).ToString

                        ' If the temporary name is already taken, the index is raised until a free
                        ' name is found, so no rename overwrites an existing folder.
                        While Directory.Exists(LString)
                            LocalIndex += 1
                            LString = Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix
                            LString = LString & " " & EntwicklungsOrdner & " " & (1000 + CInt(LocalIndex) - 1).ToString
                        End While

                        Rename(LB.Items(i), LString)

                    Next
                    '
                    '   Umbenennungsphase 2:
                    '
                    ' Generationsordner auf dem Speichermedium ermitteln
                    GenerationenOrdner = Directory.GetDirectories(Laufwerkswurzel(cmdDriveNeu) & "\", cmdGenerationSuffix & " *")

                    'Generationsordner auf aktuellen Stand bringen
                    LB.Items.Clear()

                    'Generationsordner der Liste hinzufügen
                    For Each Ordner As String In GenerationenOrdner
                        ' After phase 1 the list holds the timestamped names, sorted from oldest
                        ' to newest number.
                        LB.Items.Add(Ordner)
                    Next

                    'Einen Eintrag über dem aktuellen Stand aufbauen
                    UmGeneration = LB.Items.Count + 1

                    'Variable für Ziellaufwerke auf 1 setzen
                    cmdAktuelleGeneration = 1

                    'Die Elemente durchgehen
                    For i = LB.Items.Count - 1 To 0 Step -1

                        ' Trace with four folders and three generations: position 3 is deleted (4
                        ' > 3), positions 2, 1 and 0 become "Gen 4", "Gen 3" and "Gen 2", and
                        ' cmdAktuelleGeneration ends at 4.
                        If UmGeneration - 1 > cmdGenerationen Then

                            Dallemex.Status.Show(Dallemex.Status.StatusAktion.Initialisierung, 0, "Lösche überzählige Generationssicherung", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                            ' The subfolders are sorted and deleted from the end of the sort, so
                            ' child folders go before their parents and the progress display
                            ' counts one step per folder.
                            GenerationenOrdner = Directory.GetDirectories(LB.Items(i), "*.*", SearchOption.AllDirectories)
                            Array.Sort(GenerationenOrdner)

                            Dallemex.Status.Show(Dallemex.Status.StatusAktion.Initialisierung, GenerationenOrdner.Length, "Lösche überzählige Generationssicherung", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                            For z = GenerationenOrdner.Length - 1 To 0 Step -1
                                Try
                                    System.IO.Directory.Delete(GenerationenOrdner(CInt(z)), True)
                                Catch ex As Exception
                                End Try

                                Dallemex.Status.Show(Dallemex.Status.StatusAktion.Update, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                            Next

                            If Directory.Exists(LB.Items(i)) Then

                                ' Files left after the folder deletes have their attributes reset
                                ' to normal so that read-only files can also be removed.
                                For Each Restdatei In Directory.GetFiles(LB.Items(i), "*.*", SearchOption.AllDirectories)
                                    Try
                                        SetAttr(Restdatei, vbNormal)
                                        Kill(Restdatei)
                                    Catch ex As Exception
                                    End Try
                                Next

                            End If

                            'Ordner anders herum löschen, damit bei Abbruch keine Leere länger bestehende Ordner übrig bleiben
                            Try
                                System.IO.Directory.Delete(LB.Items(i), True)
                            Catch ex As Exception
                            End Try

                            ' Sicherheit is nonzero only in FullHD mode; if space is still short
                            ' after a deletion, lowering cmdGenerationen makes further folders
                            ' count as surplus in the following iterations.
                            If Sicherheit > 0 Then

                                FreierSpeicher = MyIO.FreierSpeicherplatz(cmdDriveNeu.Substring(0, 1)) / 1024 / 1024

                                If FreierSpeicher < Sicherheit Then
                                    cmdGenerationen -= 1
                                End If

                            End If

                            Dallemex.Status.Show(Dallemex.Status.StatusAktion.Abschluss, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                        Else

                            'Quelle neue Generationsnummer
                            LString = Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & UmGeneration

                            If Directory.Exists(LB.Items(i)) Then
                                ' The renamed folder gets the current UmGeneration, one above its
                                ' list position plus one, which frees the number 1 for the current
                                ' run.
                                Rename(LB.Items(i), LString)
                            End If

                            cmdAktuelleGeneration += 1

                        End If

                        'Generationszähler eins runterzählen
                        UmGeneration = UmGeneration - 1

                    Next

                    ' Counter past the limit means the highest renamed folder exceeds the
                    ' generation count: its subfolders and files are moved into "<suffix> 1" and
                    ' the emptied folder is deleted, so that content is reused as the new current
                    ' generation.
                    If cmdAktuelleGeneration > cmdGenerationen Then

                        Directory.CreateDirectory(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & "1")
                        GenerationenOrdner = Directory.GetDirectories(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration)

                        For Each Unterordner In GenerationenOrdner
                            LString = Replace(Unterordner, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & "1")
                            Rename(Unterordner, LString)
                        Next

                        GenerationenOrdner = Directory.GetFiles(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration)

                        For Each Datei In GenerationenOrdner
                            LString = Replace(Datei, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & "1")
                            Rename(Datei, LString)
                        Next

                        Try
                            System.IO.Directory.Delete(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration, True)
                        Catch ex As Exception
                        End Try

                    End If

                    ' In rename mode the current generation is always 1, and that value is what
                    ' goes into the INI below.
                    cmdAktuelleGeneration = 1

                Catch ex As Exception

                    Abbruch = True
                    FehlerString = "Fehler Sortieren der Generationsordner: " & ex.Message
                    GoTo Zurück

                End Try


            End If

            'Aktuellen Generationswert in die INI schreiben
            Ini.IniSchreibe(LList.Text, projektRoot, cmdAktuelleGeneration, ProgrammIni)

            'Feld "ZielOrdner_original" füllen für nächste Ausführung
            Datenbank.Sql("UPDATE Profile SET Profile.zielordner_original = [zielordner]")
            ' Only empty zielordner_original fields are filled, so the first generation run keeps
            ' the configured path and later runs build from it, as the restore before the letter
            ' swap requires.
            Datenbank.Sql("WHERE (((Profile.profil_path) Like '" & Replace(ProfilString, "'", "''") & "%') AND ((Profile.zielordner_original) Is Null));")
            Datenbank.DBE("", True, True)

            ' Example with original "D:\Backup", drive E, suffix "Gen" and generation 1: root mode
            ' gives "E:\Gen 1\Backup". The other mode gives "E:\BackupGen 1", because Mid keeps
            ' the original after its drive part.
            If cmdSuffixIsRoot = True Then
                'Zielordner aktualisieren

                Datenbank.Sql("UPDATE Profile SET Profile.zielordner = '" & Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationSuffix & " " & cmdAktuelleGeneration & "' & Mid([zielordner_original]," & Len(LaufwerkVon(Zielordner)) + 1 & ")")

            Else

                'Zielordner aktualisieren
                Datenbank.Sql("UPDATE Profile SET Profile.zielordner = '" & Laufwerkswurzel(cmdDriveNeu) & "' & Mid([zielordner_original]," & Len(LaufwerkVon(Zielordner)) + 1 & ") & '" & cmdGenerationSuffix & " " & cmdAktuelleGeneration & "'")

            End If

            ' Only pool profiles with a target are changed, so profiles outside this run keep
            ' their paths.
            Datenbank.Sql("WHERE (((Profile.zielordner) Is Not Null) AND ((Profile.profil_id) In (SELECT profil_id FROM PofilePool)));")

            Datenbank.DBE("", True, True)

        End If

        'Verhindern, dass ein Automatischer Start von Profilen erfolgreich wird, die folgende Einträge enthalten

        'Prüfung durchführen, um zu vermeiden das verbotene Pfade angegeben wurden
        If cmdAutoStart = True Then
            'Attribute prüfen

            Datenbank.Sql("SELECT Profile.synchrontyp FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id GROUP BY Profile.synchrontyp;")
            ' Only the first synchrontyp group is read, so with mixed types in the pool the check
            ' uses whichever type the database returns first.
            Datenbank.DSO("", True)
            Datenbank.Ds.Read()


            ' This variable exists only inside the If block and hides the field of the same name
            ' there; the Select below still uses the field set from the selected profile.
            Dim MySynchronTyp As Int32 = Datenbank.Ds.Item("synchrontyp")

            Datenbank.Sql("SELECT Count(*) AS anzahl")
            Datenbank.Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")

            ' For a mirror only the target column is counted; for any other type, a value of 2 in
            ' either the source or the target column counts, and any match blocks the autostart.
            If MySynchronTyp = SynchronTyp.Spiegelung Then
                Datenbank.Sql("WHERE ZielIstSystemordner=" & 2)
            Else
                Datenbank.Sql("WHERE (((Profile.QuelleIstSystemordner)=" & 2 & " )) OR (((Profile.ZielIstSystemordner)=" & 2 & "));")
            End If

            Datenbank.DSO("", True)
            Datenbank.Ds.Read()

            If Datenbank.Ds.Item("anzahl") > 0 Then

                Meldungstext = "Sie können keine automatische Synchronisation starten, da bei einem Profil ein Windows-Systemverzeichnis als Quell- oder Zielordner angegeben ist."
                Meldung.Msg(Meldungstext, Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Achtung - Möglicher Datenverlust bei automatischen Synchronisationen!", "", False, "", False)

                Abbruch = True

            End If

        End If

        If Abbruch = True Then
            GoTo Fehler
        End If

        If cmdDirectCopyStart = False Then
            ' The log header is written only when no direct copy has started, so a direct-copy run
            ' does not log it a second time.
            SchreibeLogfileHeader()
            Logfile.Schreibe(MeinLogfile, "Start Dateiabgleich", True, True, False, False)
            Logfile.Schreibe(MeinLogfile, "", False, True, False, False)
        End If

        Select Case MySynchronTyp

            Case SynchronTyp.Synchronisation
                ' A result of 0 without Abbruch shows the "up to date" message, but only for runs
                ' started by hand.
                If Synchronisieren() = 0 Then
                    If Abbruch = True Then
                        GoTo Fehler
                    End If

                    If cmdAutoStart = False Then
                        Meldung.Msg("Alle Dateien sind auf aktuellem Stand", Meldung.Stil.Keine, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    End If
                End If

            Case SynchronTyp.Spiegelung
                If cmdDirectCopy And cmdDirectCopyStart Then

                ElseIf cmdDirectCopy Then
                    ' The flag is set before DirectCopy runs, so any later call of StartAbgleich
                    ' while both flags hold takes the early exit at the top.
                    cmdDirectCopyStart = True
                    DirectCopy()

                    If Abbruch Then
                        GoTo Fehler
                    End If

                Else
                    Abgleich()
                    If Abbruch = True Then
                        GoTo Fehler
                    End If

                End If

            Case SynchronTyp.FtpUpload
                ' Clearing cmdDirectCopy sends an FTP upload error to the dialog with retry in
                ' Fehler rather than to the logging branch.
                cmdDirectCopy = False
                FtpUpload()

                If Abbruch = True Then
                    GoTo Fehler
                End If

            Case SynchronTyp.FtpDownloads
                If FtpDownloads() = 0 Then

                    If Abbruch = True Then
                        GoTo Fehler
                    End If

                    If cmdAutoStart = False Then
                        Meldung.Msg("Alle Dateien sind auf aktuellem Stand", Meldung.Stil.Keine, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    End If

                End If

            Case SynchronTyp.FtpSynchronisation

                If FtpSynchronisation() = 0 Then

                    If Abbruch = True Then
                        GoTo Fehler
                    End If

                    If cmdAutoStart = False Then
                        Meldung.Msg("Alle Dateien sind auf aktuellem Stand", Meldung.Stil.Keine, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    End If

                End If

        End Select

' A successful run closes with OK; the main FileLogger window is shown again only when the run was
' not started automatically.
Fertig:
        Datenbank.DBC()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        If cmdAutoStart = False Then
            FileLogger.Show()
        End If

        Close()

        Exit Sub

' Reached when the pool has no rows or no progress steps were counted; the autostart is reset and
' the dialog closes with Cancel.
Leer:
        Datenbank.DBC()
        'Autostart zurücksetzen
        setzeAutostartZurück()

        Meldung.Msg("Es wurden keine Profile für eine Synchronisation gefunden.", Meldung.Stil.Keine, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        FileLogger.Show()
        Close()

        Exit Sub

' Used for configuration errors that a retry would not change; the message is shown only when
' FehlerString is set.
Zurück:
        Datenbank.DBC()

        status(True)
        If FehlerString <> "" Then
            Meldung.Msg(FehlerString, Meldung.Stil.Ausrufezeichen, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Fehler", "", False, "", False)
        End If

        'Autostart zurücksetzen
        setzeAutostartZurück()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        FileLogger.Show()
        Close()
        Exit Sub
Fehler:
        Datenbank.DBC()
        status(True)

        If FehlerString <> "" Then

            ' In direct-copy mode the error is not shown: it is written to the log, recorded as
            ' Standard/Fehler in the INI, and the form closes with Abort.
            If cmdDirectCopy Then

                'Der Prozess wird gehandled
                cmdFehler = True

                'Die Fehlermeldung wird protokolliert
                Logfile.Schreibe(MeinLogfile, FehlerString, True, False, False, True)

                Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)

                Me.DialogResult = System.Windows.Forms.DialogResult.Abort

                Close()
                Exit Sub

            Else

                ' Retry reopens the database and restarts at Wiederholung with the same pool;
                ' Abort and Ignore both go on to the exit handling below.
                If Meldung.Msg(FehlerString, Meldung.Stil.Ausrufezeichen, Meldung.Buttons.AbortRetryIgnore, Meldung.ButtonDefault.Button1, "Fehler", "", False, "", False) = Meldung.Ergebnis.Retry Then

                    Datenbank.DBO("")
                    DifferenzEinmal = False
                    GoTo Wiederholung

                End If

            End If

        End If

        'Bei autostart Exit bei eigegangenen DirectCopy
        If cmdAutoStart = True And cmdDirectCopy = True Then
            ' With autostart and direct copy but no cmdFehler set, neither branch exits, so
            ' control falls into END_APP, which closes the database and ends the whole application
            ' with End.
            If cmdFehler Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                FileLogger.Show()
                Close()
                Exit Sub
            End If
        Else

            'Autostart zurücksetzen
            setzeAutostartZurück()

            ' Every other failed run resets the autostart, closes with Cancel and shows the main
            ' window again.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

            FileLogger.Show()
            Close()
            Exit Sub

        End If

END_APP: Datenbank.DBC()
        End

    End Sub

End Class
