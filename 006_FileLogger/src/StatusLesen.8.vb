' Reads one sync profile from the database and writes CSV listings of the files in its source
' folder and, for local targets, its target folder. LeseDateien drives the run: it loads the
' profile fields and opens a CSV under AppData's Temp folder as file number 1. LeseQuelldateien
' and LeseZieldateien then walk the folders recursively, appending one quoted, semicolon-separated
' line per file to a shared StringBuilder, which LeseDateien prints to that file. FTP profiles
' show the FtpLesen dialog while ZielDateien.csv is open, instead of walking a target folder. All
' methods share the form-level Abbruch flag, set by the cancel button or on errors; every loop
' polls it, and the readers return Nothing once it is set.
Imports FileLoggerRuntime
Imports Database
Imports System.IO
Imports Dallemex
Imports System.Text

Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when all listings are written and False once Abbruch has been set. IsFtpUpload
    ''' switches the target phase from a local folder walk to the FTP branch.
    ''' </summary>
    Public Function LeseDateien(ByVal Profil_ID As Long, Optional ByVal IsFtpUpload As Boolean = False) As Boolean

        ' Reset here so that a cancel left over from an earlier run does not stop this one at
        ' once.
        Abbruch = False

        Datenbank.Sql("SELECT Profile.* FROM Profile WHERE (((Profile.profil_id)=" & Profil_ID & "));")
        Datenbank.DSO1("", True)
        Datenbank.Ds1.Read()
        ' Both roots get a trailing backslash, so the lock file name can be appended directly and
        ' relative paths can be cut by the root's length.
        Quellordner = MyStrings.Backslash(Datenbank.Ds1!quellordner)
        Zielordner = MyStrings.Backslash(Datenbank.Ds1!zielordner)
        If CBool(Datenbank.Ds1!LockDatei) AndAlso Directory.Exists(Quellordner) Then
            ' Opening for Output creates an empty lock file or truncates an existing one. The
            ' parameterless FileClose closes it, along with every other file opened by FileOpen.
            FileOpen(99, Quellordner & Datenbank.Ds1!LockDateiName, OpenMode.Output)
            FileClose()
        End If
        Dim MyOrdnerstruktur As Boolean = Datenbank.Ds1!ordnerabsolut

        Dim MySchreibweise As Byte = Datenbank.Ds1!schreibweise
        Dim MyProfilname As String = Datenbank.Ds1!profil
        MyProfilId = Datenbank.Ds1!profil_id
        Dim MySynchrontyp As Integer
        Dim MyRekursiv As Boolean = Datenbank.Ds1!Rekursiv
        MySynchrontyp = Datenbank.Ds1!Synchrontyp
        ' If the ignorieren field cannot be split, for example when it is a database null, the
        ' exception is swallowed and myIgnorieren stays Nothing.
        myIgnorieren = Nothing
        Try
            myIgnorieren = Split(Datenbank.Ds1!ignorieren, ";")
        Catch ex As Exception

        End Try
        Ordnerliste = New ArrayList
        Dateidaten = ""
        If Directory.Exists(Quellordner) Then
            Logfile.Schreibe(MeinLogfile, "Lese Quelle: " & Quellordner, False, False, True)
            Me.Text = "Lese " & Quellordner
            ' Append mode keeps whatever the file already holds; this method never truncates it.
            FileOpen(1, AppData & "Temp\QuellDateien.csv", OpenMode.Append)
            Try
            Dim Protokoll As New System.Text.StringBuilder
            ' The same builder object is passed down the whole recursion, so every nested call
            ' appends to it. A Nothing result means the walk was cancelled, and nothing is
            ' printed.
            Protokoll = LeseQuelldateien(Quellordner, Quellordner, Zielordner, Ordnerliste, MyOrdnerstruktur, Profil_ID, MySchreibweise, MyRekursiv, Protokoll)
            If Not IsNothing(Protokoll) Then
                If Protokoll.Length > 0 Then
                    ' Drops the last vbCrLf because PrintLine adds its own line end.
                    Protokoll.Remove(Protokoll.Length - 2, 2)
                    PrintLine(1, Protokoll.ToString)
                End If
            End If
            Finally
            ' Runs even if reading the source root throws; the exception still leaves LeseDateien
            ' afterwards.
            FileClose()
            End Try
            If Abbruch = True Then GoTo Ausstieg
        End If

        status()

        Dim MyZielOrdner As String
        Dim MyQuellOrdner As String
        ' Keeps the original roots, because LeseZieldateien needs them to map target paths back to
        ' source paths while Zielordner may be extended below.
        MyZielOrdner = Zielordner : MyQuellOrdner = Quellordner
        If Not IsFtpUpload Then
            'Only Windows to Windows
            If MyOrdnerstruktur = True Then
                ' Absolute folder structure: the three-character drive prefix is dropped and the
                ' source path is nested under the target. For example, "C:\Daten\" and
                ' "E:\Backup\" give Zielordner "E:\Backup\Daten\".
                Quellordner = Quellordner.Substring(3)
                Zielordner = Zielordner & Quellordner
            End If




            Ordnerliste = New ArrayList
            Dateidaten = ""
            If Directory.Exists(Zielordner) Then
                Logfile.Schreibe(MeinLogfile, "Lese Ziel:   " & Zielordner, False, False, True)
                Me.Text = "Lese " & Zielordner
                FileOpen(1, AppData & "Temp\ZielDateien.csv", OpenMode.Append)
                Dim Protokoll As New System.Text.StringBuilder
                ' The original roots are passed for path mapping, and the possibly nested
                ' Zielordner is passed as the starting folder.
                Protokoll = LeseZieldateien(MyQuellOrdner, MyZielOrdner, Zielordner, Ordnerliste, MyOrdnerstruktur, Profil_ID, MySchreibweise, MyRekursiv, Protokoll)
                If Not IsNothing(Protokoll) Then
                    If Protokoll.Length > 0 Then
                        Protokoll.Remove(Protokoll.Length - 2, 2)
                        PrintLine(1, Protokoll.ToString)
                    End If
                End If
                FileClose()
                If Abbruch = True Then GoTo Ausstieg
            End If
        Else
            ' Synchrontyp 4 and 5 always show the FTP dialog and skip the check for stored data. A
            ' cancel aborts; otherwise the code jumps straight to Ausführen.
            If MySynchrontyp = 4 Or MySynchrontyp = 5 Then
                FileOpen(1, AppData & "Temp\ZielDateien.csv", OpenMode.Append)
                If FtpLesen.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Abbruch = True
                End If
                FileClose()
                FtpLesen.Dispose()
                If Abbruch = True Then GoTo Ausstieg
                GoTo Ausführen
            Else
                ' Other FTP types offer a server scan only when the dateien table has no rows for
                ' this profile yet. If rows exist, the code goes on to Ausführen without reading.
                Datenbank.Sql("SELECT count(*) as anzahl FROM dateien WHERE profil_id=" & CStr(Profil_ID))
                Datenbank.DSO1("", True)
                Datenbank.Ds1.Read()
                If Datenbank.Ds1!anzahl = 0 Then
                    Dim Meldungstext As String = ""
                    If MyProfilname <> "FastSynch" Then
                        Meldungstext = "Im Profil """ & MyProfilname & """ sind noch keine Daten gespeichert.##Soll der FTP-Server jetzt nach Inhalten für einen Abgleich durchsucht werden?"
                    Else
                        Meldungstext = "Sollen die Dateien mit dem FTP-Server abgeglichen werden?"
                    End If

                    ' With a ProfilZähler of at most one, the question is asked unless
                    ' cmdAutoStart is set. Under autostart nothing is asked and the run continues
                    ' without a scan.
                    If ProfilZähler <= 1 Then
                        If cmdAutoStart = False Then
                            If Meldung.Msg(Meldungstext, Meldung.Stil.Ja_Nein) = Meldung.Ergebnis.Ja Then
                                FileOpen(1, AppData & "Temp\ZielDateien.csv", OpenMode.Append)
                                If FtpLesen.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                                    Abbruch = True
                                End If
                                FileClose()
                                FtpLesen.Dispose()
                                If Abbruch = True Then GoTo Ausstieg
                            End If
                        End If
                    Else
                        ' With several profiles, a Yes does not scan: an information message is
                        ' shown and the run aborts. A No continues without a scan.
                        If Meldung.Msg(Meldungstext, Meldung.Stil.Ja_Nein) = Meldung.Ergebnis.Ja Then
                            Meldung.Msg("Die Synchronisation enthält  Profile die auf " & CStr(ProfilZähler) & " unterschiedliche FTP-Server mit unterschiedlichen Zugangsdaten zugreifen.##Um eine gemeinsame Synchronisation durchzuführen, muss jeder FTP-Server erst einmal synchronisiert werden.", Meldung.Stil.Information)
                            Abbruch = True
                            GoTo Ausstieg
                        End If
                    End If

                End If
            End If


        End If
Ausführen:
        status()
        Return True

' Cancel path. Closes any file still open, ignoring errors from FileClose, and reports failure.
Ausstieg:
        Try
            FileClose()
        Catch ex As Exception

        End Try
        Return False


    End Function


    ''' <summary>
    ''' Lists one source folder and, if Rekursiv, its subfolders. Quellroot stays the starting
    ''' folder throughout, so relative paths can be built. Returns Protokoll, or Nothing once
    ''' Abbruch is set; recursive callers ignore the result because they share the builder.
    ''' </summary>
    Public Function LeseQuelldateien(ByVal Quellordner As String, ByVal Quellroot As String, ByVal Zielordner As String, ByRef Ordnerliste As ArrayList, ByVal MyOrdnerstruktur As Boolean, ByVal profil_id As Long, ByVal MySchreibweise As Byte, ByVal Rekursiv As Boolean, ByVal Protokoll As System.Text.StringBuilder) As System.Text.StringBuilder
        Dim RootOrdner As Boolean = True
        ZählerOrdner = ZählerOrdner + 1
        ' Any pending Dateidaten text is flushed to file 1 before the folder is read. The trailing
        ' vbCrLf is cut because PrintLine adds one.
        If Dateidaten <> "" Then
            If Dateidaten.EndsWith(vbCrLf) Then
                Dateidaten = Dateidaten.Substring(0, Len(Dateidaten) - Len(vbCrLf))
            End If
            PrintLine(1, Dateidaten)
            Dateidaten = ""
        End If

        If Abbruch = True Then Exit Function
        Quellordner = MyStrings.Backslash(Quellordner)
        Quellroot = MyStrings.Backslash(Quellroot)
        Zielordner = MyStrings.Backslash(Zielordner)
        LabelOrdner.Text = Replace(Quellordner, Quellroot, "")

        LabelStatusQuelle.Text = Format(ZählerDatei, "#,##0") & " Dateien in " & Format(ZählerOrdner, "#,##0") & " Ordnern"
        Doevent()
        If Not ignoriere(Quellordner) Then
            DirInfo = New DirectoryInfo(Quellordner)
            Dim aFile As FileInfo
            Dim aFiles() As FileInfo = DirInfo.GetFiles("*.*")
            For Each aFile In aFiles
                Quelldatei = aFile.FullName
                ZählerDatei = ZählerDatei + 1

                Zieldatei = Zielordner
                ' Relative layout: with Quellroot "C:\Daten\", the file "C:\Daten\Sub\a.txt" and
                ' Zielordner "E:\Backup\", the target is "E:\Backup\Sub\a.txt". Absolute layout
                ' drops only "C:\", giving "E:\Backup\Daten\Sub\a.txt".
                If MyOrdnerstruktur = False Then
                    Zieldatei = Zieldatei & Quelldatei.Substring(Quellroot.Length)
                ElseIf MyOrdnerstruktur = RootOrdner Then
                    Zieldatei = Zieldatei & Quelldatei.Substring(3)
                End If
                ' Schreibweise 2 gives upper case and 1 gives lower case; other values leave both
                ' paths as they are. The conversion runs before ignoriere, so ignore checks see
                ' the converted path.
                Select Case MySchreibweise
                    Case 2
                        Quelldatei = UCase(Quelldatei)
                        Zieldatei = UCase(Zieldatei)
                    Case 1
                        Quelldatei = LCase(Quelldatei)
                        Zieldatei = LCase(Zieldatei)
                End Select
                If Not ignoriere(Quelldatei) Then

                    ' Columns: profile id, source folder, source name, last write time, length,
                    ' target folder, target name, each one quoted.
                    Protokoll.Append("""" & profil_id & """;""" & MyStrings.Backslash(System.IO.Path.GetDirectoryName(Quelldatei)) & """;""" & System.IO.Path.GetFileName(Quelldatei) & """;""" & aFile.LastWriteTime.ToString & """;""" & (aFile.Length).ToString & """;""" & MyStrings.Backslash(System.IO.Path.GetDirectoryName(Zieldatei)) & """;""" & System.IO.Path.GetFileName(Zieldatei) & """" & vbCrLf)

                End If
                ' Abbruch is checked after every file, so a cancel takes effect inside the current
                ' folder.
                Doevent(100)
                If Abbruch = True Then Exit Function
            Next
        End If


        If Rekursiv Then
            If Not ignoriere(Quellordner) Then

                ' Ordnerliste gets every subfolder, including ones that the recursive call then
                ' ignores.
                Ordnerliste.AddRange(Directory.GetDirectories(Quellordner))
                For Each iOrdner As String In Directory.GetDirectories(Quellordner)
                    ' An error in one subfolder is logged and recorded as Fehler in section
                    ' Standard of the program INI, and the loop moves on to the next subfolder.
                    Try
                        LeseQuelldateien(iOrdner, Quellroot, Zielordner, Ordnerliste, MyOrdnerstruktur, profil_id, MySchreibweise, Rekursiv, Protokoll)
                    Catch ex As Exception
                        Logfile.Schreibe(MeinLogfile, "Fehler " & ex.Message, False, True, False, True)
                        Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                    End Try
                Next iOrdner
            End If
            ' After a child call aborts, the remaining children exit at their first Abbruch check,
            ' and Nothing is passed up the chain.
            If Abbruch = True Then Exit Function
        End If
        If Abbruch = True Then Exit Function

        Return Protokoll
    End Function


    ''' <summary>
    ''' Mirrors LeseQuelldateien for the target side. QuellRoot and ZielRoot are the original
    ''' profile roots, and Zielordner is the folder currently being read.
    ''' </summary>
    Public Function LeseZieldateien(ByVal QuellRoot As String, ByVal ZielRoot As String, ByVal Zielordner As String, ByRef Ordnerliste As ArrayList, ByVal MyOrdnerstruktur As Boolean, ByVal profil_id As Long, ByVal MySchreibweise As Byte, ByVal rekursiv As Boolean, ByVal Protokoll As System.Text.StringBuilder) As System.Text.StringBuilder

        Dim RootOrdner As Boolean = True
        ZählerOrdner = ZählerOrdner + 1

        If Dateidaten <> "" Then
            If Dateidaten.EndsWith(vbCrLf) Then
                Dateidaten = Dateidaten.Substring(0, Len(Dateidaten) - Len(vbCrLf))
            End If
            PrintLine(1, Dateidaten)
            Dateidaten = ""

        End If

        If Abbruch = True Then Exit Function
        Zielordner = MyStrings.Backslash(Zielordner)
        LabelOrdner.Text = Replace(Zielordner, ZielRoot, "")
        LabelStatusQuelle.Text = Format(ZählerDatei, "#,##0") & " Dateien in " & Format(ZählerOrdner, "#,##0") & " Ordnern gefunden"
        Try
            If Not ignoriere(Zielordner) Then
                DirInfo = New DirectoryInfo(Zielordner)
                Dim aFile As FileInfo
                Dim aFiles() As FileInfo = DirInfo.GetFiles("*.*")

                For Each aFile In aFiles
                    Zieldatei = aFile.FullName
                    ZählerDatei = ZählerDatei + 1
                    ' Maps a target path back to its source. Relative layout: ZielRoot
                    ' "E:\Backup\" and "E:\Backup\Sub\a.txt" give "C:\Daten\Sub\a.txt". Absolute
                    ' layout: "E:\Backup\Daten\Sub\a.txt" gives "C:\" plus "Daten\Sub\a.txt".
                    If MyOrdnerstruktur = False Then
                        Quelldatei = QuellRoot & Zieldatei.Substring(Len(ZielRoot))
                    ElseIf MyOrdnerstruktur = RootOrdner Then
                        Quelldatei = QuellRoot.Substring(0, 3) & Zieldatei.Substring(Len(ZielRoot))
                    End If
                    ' Only the target path is case-converted. The derived source path keeps its
                    ' case, and it is the one ignoriere checks.
                    Select Case MySchreibweise
                        Case 2
                            Zieldatei = UCase(Zieldatei)
                        Case 1
                            Zieldatei = LCase(Zieldatei)
                    End Select

                    If Not ignoriere(Quelldatei) Then

                        ' The column order differs from the source listing: the target folder and
                        ' name come before the time and length.
                        Protokoll.Append("""" & profil_id & """;""" & MyStrings.Backslash(System.IO.Path.GetDirectoryName(Quelldatei)) & """;""" & System.IO.Path.GetFileName(Quelldatei) & """;""" & MyStrings.Backslash(System.IO.Path.GetDirectoryName(Zieldatei)) & """;""" & System.IO.Path.GetFileName(Zieldatei) & """;""" & aFile.LastWriteTime.ToString & """;""" & (aFile.Length).ToString & """" & vbCrLf)

                    End If
                    Doevent(100)
                    If Abbruch = True Then Exit Function
                Next
            End If


            If rekursiv Then
                ' This Try covers the whole subfolder loop, so a logged exception here ends the
                ' loop over the remaining subfolders without setting Abbruch.
                Try
                    If Not ignoriere(Zielordner) Then
                        Ordnerliste.AddRange(Directory.GetDirectories(Zielordner))
                        For Each iOrdner As String In Directory.GetDirectories(Zielordner)
                            LeseZieldateien(QuellRoot, ZielRoot, iOrdner, Ordnerliste, MyOrdnerstruktur, profil_id, MySchreibweise, rekursiv, Protokoll)
                        Next iOrdner
                    End If

                Catch ex As Exception

                    Logfile.Schreibe(MeinLogfile, "Lese " & ex.Message, False, True, False)
                End Try
                If Abbruch = True Then Exit Function
            End If
        Catch ex As Exception
            ' A failure while reading this folder shows an error and sets Abbruch, which stops the
            ' entire walk.
            Meldung.Msg("Fehler beim Lesen von """ & Zielordner & """" & "##" & ex.Message, Meldung.Stil.Fehler)
            Abbruch = True
        End Try
        If Abbruch = True Then Exit Function

        Return Protokoll
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Only sets the flag; the reading loops poll it after each file and folder.
        Abbruch = True
    End Sub

    ''' <summary>
    ''' With initialisieren the bar is reset; otherwise it advances one step. With StatusMaxSize 300
    ''' and StatusMaxValue 2, the first step gives width 150 and "50%".
    ''' </summary>
    Private Sub status(Optional ByVal initialisieren As Boolean = False)
        If initialisieren = True Then
            StatusValue = 0
            StatusBar.Width = 0
            LabelOrdner.Text = ""
        Else
            StatusValue = StatusValue + 1
            StatusBar.Width = StatusValue * StatusMaxSize / StatusMaxValue
            ' The percentage is shown only when the bar is wider than 25, so the text fits.
            If StatusBar.Width > 25 Then
                StatusBar.Text = CInt(CLng(StatusValue * 100) / StatusMaxValue) & "%"

            Else
                StatusBar.Text = ""
            End If
        End If
        Doevent()
    End Sub

End Class
