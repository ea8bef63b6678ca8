' Wraps file-system, registry and shell operations for a Windows desktop application. These cover
' copying, moving and deleting files and folder trees, and writing and reading text files in the
' system ANSI code page. They also classify paths as drives, folders or system folders, clean file
' names, create and read shortcuts, register file associations, and query shell file types, icons,
' drive identity and free space. All members are Shared and the class keeps no state besides
' constants. The folder operations build on the single-file helpers: DirectoryMove calls FileKopy
' or FileMove per file, and DirectoryDelete calls FileKill. Larger folder jobs drive the Status
' progress display and end it only if it was not already active, while most errors are reported
' through Meldung and turned into a False or empty result.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Management
Imports Dallemex.MyStrings

Public Class MyIO

    ''' <summary>
    ''' Gibt die SW-Konstanten an, die die Fenstereigenschaften des neuen Prozesses bei der Anzeige festlegen.
    ''' </summary>
    Const SW_SHOW As Short = 5

    ''' <summary>
    ''' Zeigt einen Systemdialog an, der "ver-bs" aufruft, z. B. "Öffnen", "Drucken" usw. für ein Objekt. 
    ''' Dieses Objekt kann eine Datei, ein Verzeichnis, eine Verknüpfung oder eine ausführbare Datei sein.
    ''' </summary>
    Const SEE_MASK_INVOKEIDLIST As Integer = &HC

    ''' <summary>
    ''' Mirrors the native SHELLEXECUTEINFO layout field by field in declaration order, so the order
    ''' must not change; OrdnerEigenschaften fills only cbSize, fMask, lpFile, lpVerb and nShow and
    ''' leaves every other field at zero or Nothing.
    ''' </summary>
    Private Structure SHELLEXECUTEINFO
        Dim cbSize As Integer
        Dim fMask As Integer
        Dim hwnd As Integer
        Dim lpVerb As String
        Dim lpFile As String
        Dim lpParameters As String
        Dim lpDirectory As String
        Dim nShow As Integer
        Dim hInstApp As Integer
        Dim lpIDList As Integer
        Dim lpClass As String
        Dim hkeyClass As Integer
        Dim dwHotKey As Integer
        Dim hIcon As Integer
        Dim hProcess As Integer
    End Structure


    ''' <summary>
    ''' Folder identifiers for HoleSystemOrdner. Every value except Windows is handed to
    ''' Environment.GetFolderPath as an Environment.SpecialFolder number, so each must be a valid
    ''' SpecialFolder value; Windows uses -1 because it is resolved separately as the parent of the
    ''' System folder.
    ''' </summary>
    Public Enum Systemordner
        Windows = -1
        WindowsSystem = 37
        Programme = 38
        StartmenüProgramme = 2
        Startmenü = 11
        Autostart = 7
        Cookies = 33
        Desktop = 16
        Favoriten = 6
        Verlauf = 34
        TemporäreInternetDateien = 32
        ZuletztGeöffneteDokumente = 8
        SendenAn = 9
        MeineMusik = 13
        MeineBilder = 39
        MeineDateien = 5
        Vorlagen = 21
    End Enum


    ''' <summary>
    ''' Registers a file association under HKEY_CLASSES_ROOT in two parts: a program key holding the
    ''' description, the DefaultIcon entry "path,index" and the shell\open\command line, then the
    ''' extension key whose default value points at that program key. There is no Try, so a missing
    ''' registry write permission raises an exception to the caller. Existing keys are opened by
    ''' CreateSubKey and their values overwritten.
    ''' </summary>
    Public Shared Sub Assoziieren(ByVal Dateierweiterung As String, ByVal ProgrammPath As String, ByVal ProgrammKey As String, ByVal Bezeichnung As String, Optional ByVal ProgrammIcon As Byte = 0, Optional ByVal ÜbergabeAlsBefehlszeile As Boolean = True)

        ' Accepts the extension with or without a dot: "txt" becomes ".txt", ".txt" stays as it
        ' is.
        If Not Dateierweiterung.StartsWith(".") Then
            Dateierweiterung = "." & Dateierweiterung
        End If

        ' Spaces are removed because the program key is used both as a registry key name and as
        ' the value the extension key points to, and both must match. InStr returns 0 when no
        ' space is left, which equals Nothing for an Integer and ends the loop.
        ProgrammKey = Trim(ProgrammKey)
        While InStr(ProgrammKey, " ") <> Nothing
            ProgrammKey = Replace(ProgrammKey, " ", "")
        End While

        'Key für Assoziierung finden/erstellen
        Dim regKey As RegistryKey = Registry.ClassesRoot.CreateSubKey(ProgrammKey)
        ' Nothing as value name writes the key's default value, which the shell shows as the file
        ' type description.
        regKey.SetValue(Nothing, Bezeichnung)

        'Icon einbinden
        Dim regDefaultIcon As RegistryKey = regKey.CreateSubKey("DefaultIcon")
        ' The icon index is a Byte, so only icons 0 to 255 of the program file can be selected.
        regDefaultIcon.SetValue(Nothing, ProgrammPath & "," & ProgrammIcon)
        regDefaultIcon.Close()

        'Einstellungen der Übergabe festlegen
        Dim regÖffnenBefehl As RegistryKey = regKey.CreateSubKey("shell\open\command")

        ' With command-line passing the command becomes "<path>" "%1", e.g. "C:\Prog\app.exe"
        ' "%1", so the opened file arrives quoted as first argument; otherwise the program is
        ' started without the file name.
        If ÜbergabeAlsBefehlszeile Then
            regÖffnenBefehl.SetValue(Nothing, Chr(34) & ProgrammPath & Chr(34) & " " & Chr(34) & "%1" & Chr(34))
        Else
            regÖffnenBefehl.SetValue(Nothing, Chr(34) & ProgrammPath & Chr(34))
        End If
        regÖffnenBefehl.Close()
        regKey.Close()

        'Dateierweiterung zuordnen
        regKey = Registry.ClassesRoot.CreateSubKey(Dateierweiterung)
        regKey.SetValue(Nothing, ProgrammKey)
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Resolves a Systemordner value to a path; Windows is derived as the directory above the
    ''' System folder, e.g. C:\Windows\System32 gives C:\Windows.
    ''' </summary>
    Public Shared Function HoleSystemOrdner(ByVal Typ As Dallemex.MyIO.Systemordner) As String

        Select Case Typ
            Case Dallemex.MyIO.Systemordner.Windows
                Return Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.System))
            Case Else
                ' Typ is converted implicitly to Environment.SpecialFolder; a number not defined
                ' there makes GetFolderPath throw, which reaches the caller.
                Return Environment.GetFolderPath(Typ)
        End Select
    End Function

    ''' <summary>
    ''' Kopiert eine angegebene Datei zum angegebenen Pfadnamen.
    ''' </summary>
    ''' <param name="Quelle">Der Name der zu kopierenden Datei.</param>
    ''' <param name="Ziel">Kopiert die Datei zum Pfadnamen.</param>
    ''' <returns>Rückgabewert: True</returns>
    Public Shared Function FileKopy(ByVal Quelle As String, ByVal Ziel As String) As Boolean
        ' Copies while the attributes of both files are temporarily set to Normal, then gives the
        ' copy the attributes the source had. Returns False when the source does not exist or when
        ' a step outside the inner Try blocks fails, and in the latter case the message is shown
        ' through Meldung.
        Try
            If File.Exists(Quelle) Then
                ' Saved before being cleared so they can be restored on the source and copied onto
                ' the target afterwards.
                Dim sAttribute As FileAttribute = GetAttr(Quelle)

                'Attribute der Quelldatei / Ziedatei zur Bearbeitung setzen
                Try
                    SetAttr(Quelle, FileAttribute.Normal)
                Catch ex As Exception
                End Try
                Try
                    ' The target may not exist yet; the SetAttr error is then ignored.
                    SetAttr(Ziel, FileAttribute.Normal)
                Catch ex As Exception
                End Try

                'Ordner erstellen , falls der Zielordner nicht existiert
                Try
                    ' CreateDirectory does nothing for an existing folder; the Try only absorbs
                    ' errors such as a target without a directory part.
                    Directory.CreateDirectory(Path.GetDirectoryName(Ziel))
                Catch ex As Exception
                End Try

                'Datei kopieren
                FileCopy(Quelle, Ziel)
                ' FileCopy and the final SetAttr on the target sit outside the inner Try blocks,
                ' so their failure goes to the outer Catch and yields False.
                Try
                    'Quell-Dateiattribute erneut setzen.
                    SetAttr(Quelle, sAttribute)
                Catch ex As Exception
                End Try

                'Ziel-Dateiattribute setzen.
                SetAttr(Ziel, sAttribute)

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verschiebt eien Datei vom Quellort zum Zielort.
    ''' </summary>
    Public Shared Function FileMove(ByVal Quelle As String, ByVal Ziel As String) As Boolean
        ' Moves one file: clears attributes, ensures the target folder, deletes an existing
        ' target, then renames or copies and deletes. A missing source still returns True; only an
        ' exception returns False.
        Try
            'Wenn die Quelldatei vorhanden ist, dann...
            If File.Exists(Quelle) Then
                Dim sAttribute As FileAttribute = FileAttribute.Normal

                'Quelldatei für Bearbeitung vorbereiten.
                sAttribute = GetAttr(Quelle)
                ' Unlike in FileKopy this is not wrapped, so failing to clear the source attribute
                ' aborts the move and is reported.
                SetAttr(Quelle, FileAttribute.Normal)

                'Existierende Datei entschärfen, wird wahrscheinluch überschrieben
                Try
                    SetAttr(Ziel, FileAttribute.Normal)
                Catch ex As Exception
                End Try

                'Kopier- oder Zielordner erstellen, falls nicht vorhanden.
                If Not Directory.Exists(Path.GetDirectoryName(Ziel)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(Ziel))
                End If

                'Zieldatei beseitigen, falls schon existiert
                If File.Exists(Ziel) Then
                    SetAttr(Ziel, FileAttribute.Normal)
                    Kill(Ziel)
                End If

                'Auf dem gleichen Laufwerk umbenennen, sonst mit Copy und Kill machen
                If LCase(Quelle.Substring(0, 1)) = LCase(Ziel.Substring(0, 1)) Then
                    Rename(Quelle, Ziel)
                Else
                    FileCopy(Quelle, Ziel)
                    Kill(Quelle)
                End If

                'Originales Dateiattribut der Quelldatei an kopierte Datei setzen.
                SetAttr(Ziel, sAttribute)
            End If

            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one file or, when the path contains "*", every file matching the pattern through
    ''' Kill; errors in the wildcard case, including no match, are ignored. Returns True unless
    ''' deleting a single file throws, and the message is then shown only when FehlermeldungAnzeigen
    ''' is set.
    ''' </summary>
    Public Shared Function FileKill(ByVal Datei As String, Optional ByVal FehlermeldungAnzeigen As Boolean = True)
        Try
            If InStr(Datei, "*") > 0 Then
                Try
                    Kill(Datei)
                Catch ex As Exception
                End Try
            Else
                ' A missing file is not an error and still returns True; the attribute is cleared
                ' first so read-only files can be deleted.
                If File.Exists(Datei) Then
                    SetAttr(Datei, FileAttribute.Normal)
                    Kill(Datei)
                End If
            End If

            Return True
        Catch ex As Exception
            If FehlermeldungAnzeigen Then
                Meldung.Fehlermeldung(ex.Message)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes a folder by first killing each file individually through FileKill, which clears
    ''' attributes, and then removing the folder itself. With more than 100 files a Status progress
    ''' display is started and advanced once per file. A missing folder counts as success.
    ''' </summary>
    Public Shared Function DirectoryDelete(ByVal Ordner As String, Optional ByVal recursive As Boolean = True, _
                                           Optional ByVal FehlermeldungAnzeigen As Boolean = True, Optional ByVal StatusText As String = "") As Boolean
        Dim Erfolg As Boolean
        Dim IstAktiv As Boolean = False
        ' Remembers whether a progress display was already running so that a display belonging to
        ' an outer caller is not ended here.
        Dim StatusWarAktiv As Boolean = Status.StatusIstAktiv

        If StatusText = "" Then
            StatusText = "Ordner wird gelöscht"
        End If

        If StatusWarAktiv Then
            IstAktiv = False
        End If

        Try
            'Überprüfen ob der Ordner vorhanden ist.
            If Directory.Exists(Ordner) Then
                Dim lstDateien() As String

                'Lade Dateinamen in die Liste
                If recursive Then
                    ' recursive decides whether files in subfolders are deleted one by one too;
                    ' Directory.Delete below gets the same flag, so a non-recursive call on a
                    ' folder that still has subfolders throws and returns False.
                    lstDateien = Directory.GetFiles(Ordner, "*.*", SearchOption.AllDirectories)
                Else
                    lstDateien = Directory.GetFiles(Ordner, "*.*", SearchOption.TopDirectoryOnly)
                End If

                ' Example: 150 files start a display with 150 as its count; 100 files or fewer run
                ' without one.
                If lstDateien.Count > 100 Then
                    Status.Show(Status.StatusAktion.Start, lstDateien.Count,
                                StatusText, "Status", False, "", "", False, 0, Nothing, False, 0L, True)
                    IstAktiv = True
                End If

                Dim Datei As String
                For Each Datei In lstDateien
                    ' Per-file errors do not stop the loop; FileKill reports them itself according
                    ' to FehlermeldungAnzeigen, and its result is not evaluated here.
                    MyIO.FileKill(Datei, FehlermeldungAnzeigen)
                    If IstAktiv Then
                        Status.Show(Status.StatusAktion.Setzen, 100L, "", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
                    End If
                Next

                ' Checked again so Directory.Delete is not called on a folder that no longer
                ' exists.
                If Directory.Exists(Ordner) Then
                    Directory.Delete(Ordner, recursive)
                End If
            End If

            Erfolg = True
        Catch ex As Exception
            If FehlermeldungAnzeigen = True Then
                Meldung.Fehlermeldung(ex.Message)
            End If
            Erfolg = False
        End Try

        ' The display is ended only if this call started it and none was active before the call.
        If IstAktiv And Not (StatusWarAktiv) Then
            Status.Show(Status.StatusAktion.Ende, 100L, "", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
        End If

        Return Erfolg
    End Function

    ''' <summary>
    ''' Copies or moves a folder tree. Relative paths are resolved against the current directory. A
    ''' move on one drive first tries Directory.Move; copies, moves across drives and failed fast
    ''' moves handle each file through FileKopy or FileMove, with progress shown for large trees.
    ''' Returns False if any file failed or an exception occurred, and a missing source folder
    ''' returns True.
    ''' </summary>
    Public Shared Function DirectoryMove(ByVal Quellordner As String, ByVal Zielordner As String, Optional ByVal Kopieren As Boolean = False) As Boolean

        Dim Erfolg As Boolean
        Dim QuellordnerGröße As Long = 0
        Dim QuellordnerDateien() As String
        Dim DateiFehler As Boolean = False

        Dim IstAktiv As Boolean
        Dim StatusIstAktiv As Boolean = Status.StatusIstAktiv

        If StatusIstAktiv Then
            IstAktiv = False
        End If

        Try
            'Absoluten Quellpfad erstellen
            If Not Quellordner.Contains(":") And Not Quellordner.StartsWith("\\") Then
                Quellordner = Backslash(Backslash(CurDir(), False, False, False) & Quellordner, False, False, False)
            End If
            'Absoluten Zielpfad erstellen
            If Not Zielordner.Contains(":") And Not Zielordner.StartsWith("\\") Then
                Zielordner = Backslash(Backslash(CurDir(), False, False, False) & Zielordner, False, False, False)
            End If

            If Directory.Exists(Quellordner) Then

                'Kopieren oder verschieben
                If Kopieren Or LCase(Quellordner).Substring(0, 2) <> LCase(Zielordner).Substring(0, 2) Then
Kopieren:
                    ' Only files are listed; their subfolders in the target are created by
                    ' FileKopy and FileMove as each file is written.
                    QuellordnerDateien = Directory.GetFiles(Quellordner, "*.*", SearchOption.AllDirectories)
                    Directory.CreateDirectory(Zielordner)

                    Try
                        Dim f As String
                        For Each f In QuellordnerDateien
                            ' Sizes are summed only until 25,000,000 bytes is exceeded; Exit Try
                            ' then leaves the loop early, and a file whose length cannot be read
                            ' ends the summation through the Catch.
                            QuellordnerGröße += FileLen(f)
                            If QuellordnerGröße > 25000000 Then
                                Exit Try
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                    ' Progress is shown above the size limit or above 25 files, e.g. for 30 small
                    ' files or for 3 files of 10,000,000 bytes each (30,000,000 in total).
                    IstAktiv = QuellordnerGröße > 25000000 Or QuellordnerDateien.Count > 25

                    If IstAktiv Then
                        If Kopieren Then
                            Status.Show(Status.StatusAktion.Start, QuellordnerDateien.Count + 2,
                                        "Ordner wird kopiert", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
                        Else
                            Status.Show(Status.StatusAktion.Start, QuellordnerDateien.Count + 2,
                                        "Ordner wird verschoben", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
                        End If
                    End If

                    ' Both roots are normalised the same way because each target name is built by
                    ' cutting the source root's length off the file path.
                    Quellordner = Backslash(Quellordner, False, False, False)
                    Zielordner = Backslash(Zielordner, False, False, False)

                    Dim File As String
                    Dim ZielFile As String
                    For Each File In QuellordnerDateien
                        If IstAktiv Then
                            Status.Show(Status.StatusAktion.Setzen, 100L, "", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
                        End If
                        ' Example: with Quellordner "C:\A\" and Zielordner "D:\B\", the file
                        ' "C:\A\x\y.txt" yields "D:\B\" & "x\y.txt" = "D:\B\x\y.txt".
                        ZielFile = Zielordner & File.Substring(Quellordner.Length)
                        If Kopieren = True Then
                            ' A failing file sets DateiFehler, but the loop goes on with the
                            ' remaining files.
                            If Not FileKopy(File, ZielFile) Then DateiFehler = True
                        Else
                            If Not FileMove(File, ZielFile) Then DateiFehler = True
                        End If
                    Next

                    ' The source tree is deleted only after a move in which every file succeeded,
                    ' so no data is removed when one file failed.
                    If Not Kopieren And Not DateiFehler Then
                        Directory.Delete(Quellordner, True)
                    End If
                Else
                    ' If the fast move throws, e.g. because the target folder already exists, GoTo
                    ' jumps back to the Kopieren label and the same move is done file by file;
                    ' Kopieren is False there, so FileMove is used.
                    Try
                        'Wenn Quellordner und Zielordner
                        'auf dem gleichen Laufwerk sind,
                        'dann versuche den Ordner mit .Net zu verschieben,
                        'bei Problemen auf die alternative Variante zurückgreifen.
                        If Directory.Exists(Quellordner) Then
                            ' Directory.Move needs an existing parent folder and fails if the
                            ' target itself exists, so the target is normalised, shortened by its
                            ' last character, and its parent folder is created beforehand.
                            Zielordner = Backslash(Zielordner, False, False, False)
                            Zielordner = Zielordner.Substring(0, Zielordner.Length - 1)
                            If Zielordner <> "" Then
                                Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Zielordner))
                            End If
                            Directory.Move(Quellordner, Zielordner)
                        End If
                    Catch ex As Exception
                        'Wenn es Probleme beim schnellen Verschieben gibt, dann verschiebe die Ordner-Dateien einzeln.
                        GoTo Kopieren
                    End Try
                End If

            End If

            ' DateiFehler is still False when the source folder does not exist, so that case
            ' reports success.
            Erfolg = Not DateiFehler
        Catch ex As Exception
            If Kopieren = True Then
                Meldung.Fehlermeldung("Fehler beim Kopieren des Ordners.####" & ex.Message)
            Else
                Meldung.Fehlermeldung("Fehler beim Verschieben des Ordners.####" & ex.Message)
            End If
            Erfolg = False
        End Try

        ' Same rule as in DirectoryDelete: only a display started here, and not already running
        ' before, is ended.
        If IstAktiv And Not (StatusIstAktiv) Then
            Status.Show(Status.StatusAktion.Ende, 100L, "", "Status", False, "", "", False, 0, Nothing, False, 0L, True)
        End If

        Return Erfolg
    End Function

    ''' <summary>
    ''' With Kopieren set, DirectoryMove always takes the per-file branch and never deletes the
    ''' source.
    ''' </summary>
    Public Shared Function DirectoryCopy(ByVal Quellordner As String, ByVal Zielordner As String) As Boolean
        Return DirectoryMove(Quellordner, Zielordner, True)
    End Function

    ''' <summary>
    ''' Overwrites the file with the text in the system default ANSI code page (Encoding.Default),
    ''' creating its folder first; errors are shown and return False.
    ''' </summary>
    Public Shared Function FileOutput(ByVal Datei As String, ByVal Zeichenfolge As String,
                                      Optional ByVal Leerzeile As Boolean = False,
                                      Optional ByVal MitZeilenWechsel As Boolean = True) As Boolean
        Dim ZeilenWechsel As String = ""

        Try
            ' A bare file name has no directory part; nothing is created and the file is written
            ' relative to the current directory.
            If Path.GetDirectoryName(Datei) <> "" Then
                Directory.CreateDirectory(Path.GetDirectoryName(Datei))
            End If

            If MitZeilenWechsel Then
                ' ZeilenWechsel is still empty here, so the IIf yields vbNewLine and the text ends
                ' with a line break whenever MitZeilenWechsel is True, e.g. "abc" is written as
                ' "abc" & vbNewLine.
                ZeilenWechsel = IIf(ZeilenWechsel.EndsWith(vbNewLine), "", vbNewLine)
            End If
            My.Computer.FileSystem.WriteAllText(Datei, Zeichenfolge & ZeilenWechsel, False, System.Text.Encoding.Default)
            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like FileOutput but writes the text exactly as given; with the default empty text it creates
    ''' the file or truncates it to zero length.
    ''' </summary>
    Public Shared Function FileWrite(ByVal Datei As String,
                                     Optional ByVal Zeichenfolge As String = "") As Boolean
        Try
            If Path.GetDirectoryName(Datei) <> "" Then
                Directory.CreateDirectory(Path.GetDirectoryName(Datei))
            End If

            My.Computer.FileSystem.WriteAllText(Datei, Zeichenfolge, False, System.Text.Encoding.Default)
            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the text, with a line break by the same IIf logic as FileOutput, in the default ANSI
    ''' code page. There is no Try, so I/O errors reach the caller; the return value is 0 whenever
    ''' the method returns normally.
    ''' </summary>
    Public Shared Function FileAppend(ByVal Datei As String, ByVal Zeichenfolge As String,
                                      Optional ByVal MitZeilenWechsel As Boolean = True) As Integer
        If Path.GetDirectoryName(Datei) <> "" Then
            Directory.CreateDirectory(Path.GetDirectoryName(Datei))
        End If

        Dim ZeilenWechsel As String = ""
        If MitZeilenWechsel Then
            ZeilenWechsel = IIf(ZeilenWechsel.EndsWith(vbNewLine), "", vbNewLine)
        End If

        My.Computer.FileSystem.WriteAllText(Datei, Zeichenfolge & ZeilenWechsel, True, System.Text.Encoding.Default)

        Return 0
    End Function

    ''' <summary>
    ''' Reads the whole file in the default ANSI code page. A missing or unreadable file yields "",
    ''' the same as an empty file, so callers cannot tell these cases apart.
    ''' </summary>
    Public Shared Function FileInput(ByVal Datei As String) As String
        Try
            If File.Exists(Datei) Then
                Return My.Computer.FileSystem.ReadAllText(Datei, System.Text.Encoding.Default)
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the last path segment of a folder; a three-character root such as "C:\" is returned
    ''' unchanged, since Path.GetFileName would give "" for it.
    ''' </summary>
    Public Shared Function OrdnerName(ByVal Ordner As String) As String
        If Ordner.Length = 3 And Ordner.EndsWith(":\") Then
            Return Ordner
        Else
            ' Backslash is called with its second flag set here, unlike most other calls;
            ' GetFileName then takes the text after the last separator, e.g. "Bilder" from
            ' "C:\Daten\Bilder".
            Ordner = Backslash(Ordner, False, True, False)

            Return Path.GetFileName(Ordner)
        End If
    End Function

    ''' <summary>
    ''' Returns the folder above Ordner through Path.GetDirectoryName, e.g. "C:\Daten" for
    ''' "C:\Daten\Bilder"; for a drive root GetDirectoryName returns Nothing.
    ''' </summary>
    Public Shared Function OrdnerParent(ByVal Ordner As String)
        Ordner = Backslash(Ordner, False, True, False)

        Return Path.GetDirectoryName(Ordner)
    End Function

    ''' <summary>
    ''' True means the folder was created by this call; False means it already existed or creation
    ''' failed, and a failure is shown as an info message.
    ''' </summary>
    Public Shared Function CheckDirectory(ByVal Ordner As String) As Boolean
        Try
            If Not Directory.Exists(Ordner) Then
                Directory.CreateDirectory(Ordner)
                Return True
            End If

            Return False
        Catch ex As Exception
            Meldung.Msg(ex.Message, Meldung.Stil.Info, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any trimmed path of at most three characters after Backslash normalisation counts as a
    ''' drive: "C:\" qualifies, "C:\a" does not.
    ''' </summary>
    Public Shared Function IstLaufwerk(ByVal Ordner As String)
        If Len(Dallemex.MyStrings.Backslash(Trim(Ordner), False, False, False)) <= 3 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Decides whether a string names a folder by trying several checks in turn: existing files are
    ''' rejected, then the attribute, Directory.Exists and a directory listing are tried. An
    ''' exception outside the inner Try returns False.
    ''' </summary>
    Public Shared Function IstOrdner(ByVal Ordner As String)
        Try
            'Leerzeichen am Anfang und Ende entfernen
            Ordner = Trim(Ordner)

            'Leere Ordnerbezeichnungen ausschließen
            If Ordner.Length > 0 Then
                'Dateien/Verlinkungen ausschließen.
                If File.Exists(Ordner) Then
                    Return False
                End If

                'Ordnerattribut verifizieren ohne Backslash
                Try
                    ' GetAttr must equal exactly 16, the plain directory attribute; a folder
                    ' carrying further attributes, e.g. read-only (17), fails this test and is
                    ' confirmed by the later checks.
                    If GetAttr(Ordner) = 16 Then
                        Return True
                    End If

                    'Ordnerattribut verifizieren mit Backslash
                    If GetAttr(Dallemex.MyStrings.Backslash(Ordner, False, False, False)) = 16 Then
                        Return True
                    End If

                    If Directory.Exists(Ordner) Then
                        Return True
                    End If

                    'Medien die am Computer angeschlossen werden funktionieren gut
                    If Directory.GetDirectories(Ordner).Count >= 0 Then
                        Return True
                    End If
                Catch ex As Exception
                    ' On any error above, a path whose second and third characters are ":\" is
                    ' accepted as a drive folder without further checks; otherwise a successful
                    ' listing decides, and a failing one throws to the outer Catch.
                    Ordner = Dallemex.MyStrings.Backslash(Ordner, False, False, False)
                    'Laufwerkskennung?
                    If Mid(Ordner, 2).StartsWith(":" & "\") Then
                        Return True
                    ElseIf Directory.GetDirectories(Ordner).Count >= 0 Then
                        Return True
                    End If
                End Try

                ' Final format check: fewer than three characters or no drive prefix such as "C:\"
                ' returns False; everything else falls through to True.
                Ordner = Dallemex.MyStrings.Backslash(Ordner, False, False, False)
                If Len(Ordner) < 3 Then
                    Return False
                Else
                    'Laufwerkskennung?
                    If Not Mid(Ordner, 2).StartsWith(":" & "\") Then
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        'Der Ordner ist ein Ordner.
        Return True
    End Function

    Public Shared Function IstGleicherOrdner(ByVal QuellOrdner As String, ByVal ZielOrdner As String) As Boolean
        ' Both paths are trimmed and passed through Backslash first, so the comparison in
        ' MyStrings.IstGleich works on the same normalised form.
        Return MyStrings.IstGleich(Backslash(Trim(QuellOrdner), False, False, False), Backslash(Trim(ZielOrdner), False, False, False))
    End Function

    ''' <summary>
    ''' True when the folder exactly matches one of the listed special folders, or is the roaming
    ''' AppData folder or any folder above it up to the drive root. A folder that does not exist is
    ''' never treated as a system folder.
    ''' </summary>
    Public Shared Function IstSystemOrdner(ByVal Ordner As String) As Boolean
        'Leerzeichen am Anfang und Ende entfernen.
        Ordner = Backslash(LCase(Trim(Ordner)), False, False, False)

        If Not Directory.Exists(Ordner) Then
            Return False
        End If

        'Anwendungdaten des Benutzers überprüfen
        Dim pfad As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim Newpfad As String
        ' Walks upward from roaming AppData, e.g. C:\Users\U\AppData\Roaming, C:\Users\U\AppData,
        ' C:\Users\U, C:\Users, C:\. GetDirectoryName of the root returns Nothing, which VB
        ' compares equal to "", so the loop ends after the root has been checked.
        Do Until pfad = ""
            Newpfad = Path.GetDirectoryName(pfad)
            If IstGleicherOrdner(Ordner, pfad) Then
                Return True
            Else
                pfad = Newpfad
            End If
        Loop

        ' These are exact matches; subfolders of these paths are only covered by
        ' IstInSystemOrdner.
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Windows)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.System)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Programs)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Startup)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Cookies)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Desktop)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Favorites)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.History)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Recent)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.SendTo)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Personal)) Then
            Return True
        End If
        If IstGleicherOrdner(Ordner, Environment.GetFolderPath(Environment.SpecialFolder.Templates)) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Uses containment rather than equality: each special folder path, lowercased and normalised,
    ''' is searched anywhere inside the lowercased Ordner with InStr. So C:\Windows\Temp matches
    ''' through the Windows folder, and a folder below Program Files through ProgramFiles.
    ''' </summary>
    Public Shared Function IstInSystemOrdner(ByVal Ordner As String) As Boolean
        'Leerzeichen am Anfang und Ende entfernen.
        Ordner = Backslash(LCase(Trim(Ordner)), False, False, False)

        If Not Directory.Exists(Ordner) Then
            Return False
        End If

        ' The Windows folder is derived as the parent of the System folder, as in
        ' HoleSystemOrdner.
        If InStr(Ordner, LCase(Backslash(Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.System)), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.System), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Programs), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Startup), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Cookies), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Favorites), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.History), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.InternetCache), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Recent), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.SendTo), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Personal), False, False, False))) > 0 Then
            Return True
        End If
        If InStr(Ordner, LCase(Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Templates), False, False, False))) > 0 Then
            Return True
        End If
        ' A path not starting with a drive prefix such as "C:\", e.g. a UNC path, is also reported
        ' as inside a system folder.
        If Not Mid(Ordner, 2).StartsWith(":" & "\") Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Turns a text into a file name for use in HTML and URLs: quotes and separators are removed or
    ''' replaced, listed special and accented characters are substituted, and spaces and hyphens
    ''' become single underscores with none at the start or end.
    ''' </summary>
    Public Shared Function DateinameHtmlKonform(ByVal Dateiname As String)
        ' Backslashes become forward slashes so path separators keep a URL form.
        Dateiname = ReplaceAll(Dateiname, "\", "/", False)
        Dateiname = ReplaceAll(Dateiname, "'", "", False)
        Dateiname = ReplaceAll(Dateiname, Chr(34), "", False)
        Dateiname = ReplaceAll(Dateiname, "„", "", False)
        ' "&amp;" must be handled before ";" is replaced on the following lines and before the
        ' table below turns "&" into "_".
        Dateiname = ReplaceAll(Dateiname, "&amp;", " ", False)
        Dateiname = ReplaceAll(Dateiname, ",", " ", False)
        Dateiname = ReplaceAll(Dateiname, ";", " ", False)

        'HTML-Zeichen entfernen (bekannte sind hier aufgelistet, bitte bei fehlenden Erweitern.)
        Dim HTMLEncode() As String = Split("|;`;?;:;,;*;(;);%;$;#;&;–;—;ˆ;~;¡;¦;¨;¯;´;¸;¿;˜;˜;‚;‹;›;<;=;=;=;>;±;«;»;×;÷;¢;£;¤;¥;§;©;¬;®;°;µ;µ;¶;·;†;‡;•;…;‰;€;¼;½;¾;¹;²;³;ª;Á;á;à;À;â;Â;Ä;ä;Ã;ã;å;Å;Æ;æ;Ç;ç;Ð;ð;é;É;È;è;ê;Ê;ë;Ë;ƒ;Í;í;ì;Ì;î;Î;Ï;ï;Ñ;ñ;º;ó;Ó;Ò;ò;Ô;ô;ö;Ö;õ;Õ;Ø;ø;Ø;œ;Œ;Š;š;ß;ß;Þ;þ;™;Ú;ú;Ù;ù;Û;û;ü;Ü;ý;Ý;ÿ;Ÿ", ";")
        Dim HTMLDecode() As String = Split(";;;_;_;;;;_;_;_;_;-;-;;;;;-;-;;;;;;;_;_;_;_;_;_;_;_;_;_;_;_;C;L;_;Y;_;_;_;_;_;_;_;_;-;_;_;_;_;P;E;14;12;34;1;2;3;a;A;a;a;A;a;A;Ae;ae;A;a;a;A;Ae;ae;C;c;D;d;e;E;E;e;e;E;e;E;f;I;i;i;I;i;I;I;i;N;n;o;o;O;O;o;O;o;oe;Oe;o;O;O;o;O;oe;Oe;S;s;ss;ss;p;p;tm;U;u;U;u;U;u;ue;Ue;y;Y;y;Y", ";")

        For i = 0 To HTMLEncode.Length - 1
            ' The Contains check only skips ReplaceAll for characters that do not occur.
            If Dateiname.Contains(HTMLEncode(i)) Then
                Dateiname = ReplaceAll(Dateiname, HTMLEncode(i), HTMLDecode(i), False)
            End If
        Next

        'Gemeine Leerzeichen Arten und eingabefehlerhafte Unterstrich-Leerzeicken-Kombinationen ersetzen
        Dateiname = Trim(Dateiname)
        ' Non-breaking spaces (character A0 hex) directly next to a space or an underscore are
        ' dropped before spaces are turned into underscores.
        Dateiname = ReplaceAll(Dateiname, Chr(&HA0) & " ", " ", False)
        Dateiname = ReplaceAll(Dateiname, " " & Chr(&HA0), " ", False)
        Dateiname = ReplaceAll(Dateiname, Chr(&HA0) & "_", "_", False)
        Dateiname = ReplaceAll(Dateiname, "_" & Chr(&HA0), "_", False)
        Dateiname = ReplaceAll(Dateiname, "  ", " ", False)
        Dateiname = ReplaceAll(Dateiname, " ", "_", False)
        Dateiname = ReplaceAll(Dateiname, "-", "_", False)
        Dateiname = ReplaceAll(Dateiname, "__", "_", False)
        ' Leading and trailing underscores are stripped one at a time; a name made only of
        ' underscores ends as "".
        Do Until Not Dateiname.StartsWith("_")
            Dateiname = Dateiname.Substring(1)
        Loop

        Do Until Not Dateiname.EndsWith("_")
            Dateiname = Dateiname.Substring(0, Dateiname.Length - 1)
        Loop

        ' Underscores directly before a dot are removed repeatedly, e.g. "Bild .png" becomes
        ' "Bild_.png" through the space rule and then "Bild.png".
        While InStr(Dateiname, "_" & ".", CompareMethod.Binary) > 0
            Dateiname = Replace(Dateiname, "_" & ".", ".", , , CompareMethod.Binary)
        End While

        'Rückgabe
        Return Trim(Dateiname)
    End Function

    ''' <summary>
    ''' Returns True for : * ? " &lt; &gt; | and False for any other input, including "\" and "/";
    ''' the return type is String, so callers receive the text "True" or "False".
    ''' </summary>
    Public Shared Function ZeichenIstOrdnerKonform(ByVal Zeichen As String) As String
        Select Case Zeichen
            Case ":"
                Return True
            Case "*"
                Return True
            Case "?"
                Return True
            Case "" & Chr(34)
                Return True
            Case "<"
                Return True
            Case ">"
                Return True
            Case "|"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Removes the characters Windows does not allow in file names plus apostrophes and square
    ''' brackets, then trims, e.g. "a:b?.txt" becomes "ab.txt"; slashes go too, so the result cannot
    ''' contain a folder part.
    ''' </summary>
    Public Shared Function DateinameSystemKonform(ByVal Dateiname As String) As String
        Dateiname = ReplaceAll(Dateiname, "\", "", False)
        Dateiname = ReplaceAll(Dateiname, "/", "", False)
        Dateiname = ReplaceAll(Dateiname, ":", "", False)
        Dateiname = ReplaceAll(Dateiname, "*", "", False)
        Dateiname = ReplaceAll(Dateiname, "?", "", False)
        Dateiname = ReplaceAll(Dateiname, Chr(34), "", False)
        Dateiname = ReplaceAll(Dateiname, "<", "", False)
        Dateiname = ReplaceAll(Dateiname, ">", "", False)
        Dateiname = ReplaceAll(Dateiname, "|", "", False)
        Dateiname = ReplaceAll(Dateiname, "'", "", False)
        Dateiname = ReplaceAll(Dateiname, "[", "", False)
        Dateiname = ReplaceAll(Dateiname, "]", "", False)
        Return Trim(Dateiname)
    End Function

    ''' <summary>
    ''' Lowercase extension including the dot, e.g. ".jpg" for "Foto.JPG", or "" when there is none.
    ''' </summary>
    Public Shared Function GetFileExtension(ByVal Datei As String) As String
        Return Path.GetExtension(LCase(Datei))
    End Function

    ''' <summary>
    ''' Key codes are combined by addition: a modifier in hundreds (Ctrl 100 up to AltShift 600)
    ''' plus a key, with F1 to F12 as 1 to 12 and digits and capital letters as their character
    ''' codes 48 to 90. Example: CtrlShift + F5 = 505, Alt + A = 265.
    ''' </summary>
    Public Enum Taste
        None = 0
        Ctrl = 100
        Alt = 200
        Shift = 300
        CtrlAlt = 400
        CtrlShift = 500
        AltShift = 600
        F1 = 1
        F2 = 2
        F3 = 3
        F4 = 4
        F5 = 5
        F6 = 6
        F7 = 7
        F8 = 8
        F9 = 9
        F10 = 10
        F11 = 11
        F12 = 12
        N0 = 48
        N1 = 49
        N2 = 50
        N3 = 51
        N4 = 52
        N5 = 53
        N6 = 54
        N7 = 55
        N8 = 56
        N9 = 57
        A = 65
        B = 66
        C = 67
        D = 68
        E = 69
        F = 70
        G = 71
        H = 72
        I = 73
        J = 74
        K = 75
        L = 76
        M = 77
        N = 78
        O = 79
        P = 80
        Q = 81
        R = 82
        S = 83
        T = 84
        U = 85
        V = 86
        W = 87
        X = 88
        Y = 89
        Z = 90
    End Enum

    ''' <summary>
    ''' Creates a shortcut file through the WScript.Shell COM object. An empty name, working
    ''' directory or description is derived from Quelldatei. With SpeichernDialog the user picks the
    ''' location, and the chosen folder is remembered through Ini for the next call; cancelling
    ''' returns False. An invalid key combination is reported and returns False before anything is
    ''' written.
    ''' </summary>
    Public Shared Function CreateShortcut(ByVal Quelldatei As String,
                                          Optional ByVal NameVerlinkung As String = "",
                                          Optional ByVal Befehlszeilenparameter As String = "",
                                          Optional ByVal Beschreibung As String = "",
                                          Optional ByVal Arbeitsverzeichnis As String = "",
                                          Optional ByVal Tastenkombination As Dallemex.MyIO.Taste = Dallemex.MyIO.Taste.None,
                                          Optional ByVal SpeichernDialog As Boolean = True) As Boolean

#Region "Variablendefinition"
        Dim AktuellesVerzeichnis = CurDir()
#End Region

#Region "Standardvariables austauschen"
        ' Without a dialog, the default name is only the file name, so the shortcut is saved
        ' relative to the current directory.
        If Arbeitsverzeichnis = "" Then Arbeitsverzeichnis = Path.GetDirectoryName(Quelldatei)
        If NameVerlinkung = "" Then NameVerlinkung = Path.GetFileNameWithoutExtension(Quelldatei)
#End Region

#Region "Break If DialogResult.Cancel"
        If SpeichernDialog Then
            Dim MyDialog As New SaveFileDialog
            With MyDialog
                ' The start folder is read through Ini.IniLese and created if it does not exist
                ' yet.
                .InitialDirectory = Ini.IniLese(Nothing, "Verlinkung", Arbeitsverzeichnis, Backslash(Application.StartupPath, False, False, False) & "weco.ini")
                If Not Directory.Exists(.InitialDirectory) Then
                    Directory.CreateDirectory(.InitialDirectory)
                End If
                .FileName = NameVerlinkung
                .Title = "Verlinkung erstellen"
                .Filter = "Verknüpfungen (*.lnk)|*.lnk"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The folder of the chosen file is written back so the next dialog opens
                    ' there.
                    Ini.IniSchreibe(Nothing, "Verlinkung", Path.GetDirectoryName(.FileName), Backslash(Application.StartupPath, False, False, False) & "weco.ini")
                    NameVerlinkung = .FileName
                Else
                    Return False
                End If
            End With
        End If
#End Region

#Region "Wechsel ins Verzeichnis, da sonst Problem beim CreateObject"
        'In den Ordner wechseln, in dem sich der Compiler befindet, sonst Auftreten von Fehlern
        ChDrive(AktuellesVerzeichnis)
        ' Changing to the drive root first and then back re-enters the same current directory that
        ' was read at the start.
        ChDir("\")
        ChDir(AktuellesVerzeichnis)
#End Region

#Region "Tastenkombinationsvermerk erstellen"
        Dim Verknüpfung_Taste As String = ""

        'Hotkey entschlüsseln
        If Tastenkombination <> Taste.None Then
            Dim Key As Integer
            Select Case Tastenkombination
                ' Values below 100 carry no modifier and are rejected, e.g. Taste.F5 alone (5).
                Case Is < 100
                    Meldung.Msg("Tastenkombinationen sind nur in Verbindung mit einer Steuerungstaste möglich.",
                                Meldung.Stil.Stopschild, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1,
                                "Die Verknüpfung konnte nicht erstellt werden.", "", False, "", False)
                    Return False
                Case Else
                    'Ok. Mindestens eine Steuerungstaste wurde angegeben.
                    If CStr(Tastenkombination).EndsWith("00") Then
                        Meldung.Msg("Die ausschließliche Verwendung von Steuerungstasten als Tastenkombination ist nicht möglich.",
                                    Meldung.Stil.Stopschild, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1,
                                    "Die Verknüpfung konnte nicht erstellt werden.", "", False, "", False)
                        Return False
                    End If
            End Select

            'Falls es einen Funktionstasten oder Zahlen / Großbuchstabenwert gibt, entziffern.
            Key = CInt(CStr(Tastenkombination).Substring(1))
            Select Case CInt(CStr(Tastenkombination).Substring(0, 1)) * 100
                Case Taste.Ctrl
                    Verknüpfung_Taste = "CTRL"
                Case Taste.Alt
                    Verknüpfung_Taste = "ALT"
                Case Taste.Shift
                    Verknüpfung_Taste = "SHIFT"
                Case Taste.CtrlAlt
                    Verknüpfung_Taste = "CTRL+ALT"
                Case Taste.CtrlShift
                    Verknüpfung_Taste = "CTRL+SHIFT"
                Case Taste.AltShift
                    Verknüpfung_Taste = "ALT+SHIFT"
            End Select
            ' 1 to 12 become function keys and 48 to 90 the character with that code; any other
            ' key value leaves only the modifier text.
            Select Case Key
                Case 1 To 12 : Verknüpfung_Taste += "+F" & Key
                Case 48 To 90 : Verknüpfung_Taste += "+" & Chr(Key)
            End Select
        End If
#End Region

#Region "Verlinkung erstellen"
        Try
            ' Names ending in .lnk or .url keep their extension; any other name gets ".lnk", e.g.
            ' "Editor" becomes "Editor.lnk".
            If Not (LCase(NameVerlinkung).EndsWith(".lnk") Or LCase(NameVerlinkung).EndsWith(".url")) Then
                NameVerlinkung &= ".lnk"
            End If

            ' WScript.Shell's CreateShortcut opens or creates the shortcut object in memory;
            ' nothing is written to disk until Save.
            Dim WSS_object = CreateObject("WScript.Shell")
            Dim WSS = WSS_object.CreateShortcut(NameVerlinkung)
            WSS.TargetPath = Quelldatei
            If Not Verknüpfung_Taste = "" Then WSS.Hotkey = Verknüpfung_Taste
            ' The default description is the target's name followed by " ausführen".
            If Beschreibung = "" Then Beschreibung = Path.GetFileNameWithoutExtension(Quelldatei) & " ausführen"
            WSS.Description = Beschreibung
            WSS.WorkingDirectory = Arbeitsverzeichnis
            WSS.Arguments = Befehlszeilenparameter
            WSS.Save()

            'Verlinkung war erfolgreich
            Return True
        Catch ex As Exception
            Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1,
                        "Die Verknüpfung konnte nicht erstellt werden.", "", False, "", False)
            Return False
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Selects which property GetShortcutPath and GetShortcutParameters read from a shortcut.
    ''' </summary>
    Public Enum ShortcutParameter
        TargetPath
        Hotkey
        Description
        WorkingDirectory
    End Enum

    ''' <summary>
    ''' Reads one property of an existing .lnk file through WScript.Shell. Other extensions, COM
    ''' errors and enum values not handled below all return "".
    ''' </summary>
    Public Shared Function GetShortcutPath(ByVal LnkDatei As String, ByVal Parameter As Dallemex.MyIO.ShortcutParameter) As String
        If Path.GetExtension(LCase(LnkDatei)) <> ".lnk" Then
            Return ""
        End If

        Try
            Dim WSS_object = CreateObject("WScript.Shell")
            Dim WSS = WSS_object.CreateShortcut(LnkDatei)
            Select Case Parameter
                Case ShortcutParameter.Description
                    Return WSS.Description.ToString
                Case ShortcutParameter.Hotkey
                    Return WSS.Hotkey.ToString
                Case ShortcutParameter.TargetPath
                    Return WSS.TargetPath.ToString
                Case ShortcutParameter.WorkingDirectory
                    Return WSS.WorkingDirectory.ToString
            End Select
        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Performs the same lookup as GetShortcutPath and returns the same property for the same
    ''' arguments.
    ''' </summary>
    Public Shared Function GetShortcutParameters(ByVal LnkDatei As String, ByVal Parameter As Dallemex.MyIO.ShortcutParameter) As String
        If Path.GetExtension(LCase(LnkDatei)) <> ".lnk" Then
            Return ""
        End If

        Try
            Dim WSS_object = CreateObject("WScript.Shell")
            Dim WSS = WSS_object.CreateShortcut(LnkDatei)
            Select Case Parameter
                Case ShortcutParameter.Description
                    Return WSS.Description.ToString
                Case ShortcutParameter.Hotkey
                    Return WSS.Hotkey.ToString
                Case ShortcutParameter.TargetPath
                    Return WSS.TargetPath.ToString
                Case ShortcutParameter.WorkingDirectory
                    Return WSS.WorkingDirectory.ToString
            End Select
        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Finds the program associated with a file's extension. An empty file named "tmp" plus that
    ''' extension is written to the temp folder so FindExecutable has an existing file to inspect,
    ''' and it is deleted afterwards. Only the extension of Datei matters, e.g. "report.pdf" looks
    ''' up ".pdf".
    ''' </summary>
    Public Shared Function FindExe(ByVal Datei As String) As String
        Dim DirPath = ""
        ' A 255-character buffer of spaces for FindExecutable to write the result into.
        Dim Pfad As String = New String(" ", 255)

        Datei = Backslash(Path.GetTempPath(), False, False, False) & "tmp" & Path.GetExtension(Datei)
        MyIO.FileOutput(Datei, "")

        'Pfad ermitteln
        If FindExecutable(Datei, DirPath, Pfad) <= 32 Then Pfad = Nothing
        Try
            Kill(Datei)
        Catch ex As Exception
        End Try
        Pfad = Trim(Pfad)
        ' Cuts characters from the end until the text ends in ".exe", removing the terminating
        ' null and buffer padding; a result without ".exe" is shortened to "".
        While Pfad <> "" AndAlso Not LCase(Pfad).EndsWith(".exe")
            Pfad = Pfad.Substring(0, Pfad.Length - 1)
        End While

        'Ergebnis zurückgeben
        Return Pfad
    End Function

    ''' <summary>
    ''' True only for an existing drive that is ready; a name DriveInfo rejects throws and gives
    ''' False, and IsReady is False, for example, for a removable drive without media.
    ''' </summary>
    Public Shared Function DriveExists(ByVal Drive As String) As Boolean
        If Trim(Drive) = "" Then
            Return False
        End If

        Dim DriveInfoSource As System.IO.DriveInfo

        Try
            DriveInfoSource = New System.IO.DriveInfo(Drive)
            Return DriveInfoSource.IsReady
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the shell's Properties dialog for a file or folder by invoking the "properties" verb,
    ''' which requires SEE_MASK_INVOKEIDLIST. The result of ShellExecuteEx is not checked. Inside
    ''' this method the parameter Path hides System.IO.Path.
    ''' </summary>
    Public Shared Sub OrdnerEigenschaften(ByVal Path As String)
        Dim shExecuteInfo As New SHELLEXECUTEINFO

        'Struktur von shExecuteInfo füllenn
        With shExecuteInfo
            ' The API expects the structure size in cbSize; Len supplies it from the VB structure.
            .cbSize = Len(shExecuteInfo)
            .lpFile = Path
            .nShow = SW_SHOW
            .fMask = SEE_MASK_INVOKEIDLIST
            .lpVerb = "properties"
        End With

        ShellExecuteEx(shExecuteInfo)
    End Sub

    ''' <summary>
    ''' Receives the results of SHGetFileInfo; the fixed-size character arrays are marshalled inline
    ''' with MAX_PATH (260) and 80 elements to match the native layout.
    ''' </summary>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_PATH)> Public szDisplayName() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=80)> Public szTypeName() As Char
    End Structure

    ''' <summary>
    ''' SHGFI_TYPENAME fills szTypeName and SHGFI_ICON fills hIcon; with ICON, SMALLICON (1) selects
    ''' the small size, while LARGEICON is 0, so the large icon is the default.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260
    Private Const SHGFI_TYPENAME As Integer = &H400
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0

    ''' <summary>
    ''' cbFileInfo must be the marshalled size of SHFILEINFO, which is why each call site passes
    ''' Marshal.SizeOf.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As Integer

    ''' <summary>
    ''' Returns the shell's type description text for a file; attributes 0 are passed, so the path
    ''' is looked up as given.
    ''' </summary>
    Public Shared Function DateiTyp(ByVal Datei As String) As String
        Dim shfi As New SHFILEINFO
        Dim strReturnValue As String
        SHGetFileInfo(Datei, 0, shfi, System.Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFI_TYPENAME)
        ' The array has a fixed length of 80 with null characters after the text; the loop copies
        ' characters up to the first null.
        strReturnValue = New String(shfi.szTypeName)

        Dim StrShortName = ""
        For X = 0 To strReturnValue.Length
            If Asc(strReturnValue.Substring(X, 1)) = 0 Then
                Exit For
            End If
            StrShortName &= strReturnValue.Substring(X, 1)
        Next

        Return StrShortName
    End Function

    ''' <summary>
    ''' The ANSI entry point is declared, so strings are marshalled as ANSI and lpResult is a
    ''' preallocated String the API writes into.
    ''' </summary>
    Private Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" _
    (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer

    Private Declare Function ShellExecuteEx Lib "shell32.dll" ( _
        ByRef s As SHELLEXECUTEINFO) As Integer

    ''' <summary>
    ''' Frees an icon handle returned by SHGetFileInfo.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Integer


    ''' <summary>
    ''' Returns the small shell icon for a file. The Icon from FromHandle is cloned so the returned
    ''' object has its own copy before DestroyIcon frees the native handle; the uncloned Icon would
    ''' refer to the destroyed handle.
    ''' </summary>
    Public Shared Function DateiSmallIcon(ByVal Datei As String) As Icon
        Dim shfi As New SHFILEINFO
        Dim Icon As Icon
        SHGetFileInfo(Datei, 0, shfi, System.Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFI_ICON Or SHGFI_SMALLICON)
        Icon = DirectCast(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone(), System.Drawing.Icon)
        DestroyIcon(shfi.hIcon)
        Return (Icon)
    End Function

    ''' <summary>
    ''' Same as DateiSmallIcon but with SHGFI_ICON alone, which yields the large icon because
    ''' SHGFI_LARGEICON is 0.
    ''' </summary>
    Public Shared Function DateiLargeIcon(ByVal Datei As String) As Icon
        Dim shfi As New SHFILEINFO
        Dim Icon As Icon
        SHGetFileInfo(Datei, 0, shfi, System.Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFI_ICON)
        Icon = DirectCast(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone(), System.Drawing.Icon)
        DestroyIcon(shfi.hIcon)
        Return (Icon)
    End Function

    ''' <summary>
    ''' Selects what GetDirectoryKey returns; SemikolonListe combines drive type, volume label and
    ''' hashed serial number.
    ''' </summary>
    Public Enum OrdnerInfo
        DriveType
        VolumeLabel
        SerialNumber
        SerialNumberMD5
        SemikolonListe
    End Enum

    ''' <summary>
    ''' Identifies the drive holding Ordner by drive type, volume label and volume serial number.
    ''' Each part is read in its own Try, so a failing part becomes "Unknown" while the others are
    ''' still returned. The default result is "type;label;md5"; the raw serial is returned only when
    ''' SerialNumber is requested.
    ''' </summary>
    Public Shared Function GetDirectoryKey(ByVal Ordner As String, Optional ByVal OrdnerInfo As Dallemex.MyIO.OrdnerInfo = Dallemex.MyIO.OrdnerInfo.SemikolonListe)
        Try
            Dim MyDrive As System.IO.DriveInfo = Nothing
            Dim SerialDriveSkript As Scripting.FileSystemObject = New Scripting.FileSystemObject
            Dim DriveType As String = "Lokal"
            Dim VolumeLabel As String = "Lokal"
            Dim SerialNumber As String = "Lokal"
            Dim SerialNumberMD5 As String = ""

            Try
                ' If this fails, MyDrive stays Nothing and every later access throws, so each part
                ' falls back to its Catch value.
                MyDrive = New System.IO.DriveInfo(Ordner)
            Catch ex As Exception
            End Try

            'Drivetyp ermitteln.
            Try
                DriveType = MyDrive.DriveType.ToString
            Catch ex As Exception
                ' DriveType.Unknown.ToString gives "Unknown", which is also the fallback text for
                ' the label and the serial number.
                DriveType = System.IO.DriveType.Unknown.ToString
            End Try

            'VolumeLabel ermitteln.
            Try
                VolumeLabel = MyDrive.VolumeLabel.ToString
            Catch ex As Exception
                VolumeLabel = System.IO.DriveType.Unknown.ToString
            End Try

            'Drive-Seriennummer ermitteln.
            Try
                ' The serial number comes from Scripting.FileSystemObject's Drives collection
                ' indexed by the drive root, and is hashed with MD5 for the combined key.
                SerialNumber = SerialDriveSkript.Drives(MyDrive.RootDirectory).SerialNumber.ToString
                SerialNumberMD5 = MD5(SerialDriveSkript.Drives(MyDrive.RootDirectory).SerialNumber.ToString)
            Catch ex As Exception
                SerialNumber = System.IO.DriveType.Unknown.ToString
                Ordner = Replace(Backslash(Ordner, False, False, False), "\\", "")
                SerialNumberMD5 = ""
            End Try

            Select Case OrdnerInfo
                Case Dallemex.MyIO.OrdnerInfo.DriveType
                    Return DriveType
                Case Dallemex.MyIO.OrdnerInfo.SerialNumber
                    Return SerialNumber
                Case Dallemex.MyIO.OrdnerInfo.SerialNumberMD5
                    Return SerialNumberMD5
                Case Dallemex.MyIO.OrdnerInfo.VolumeLabel
                    Return VolumeLabel
                Case Else
                    ' Example: a fixed drive labelled "Daten" gives "Fixed;Daten;" followed by the
                    ' hash; with an unreadable serial the last field is empty.
                    Return DriveType & ";" & VolumeLabel & ";" & SerialNumberMD5
            End Select
        Catch ex As Exception
            ' An unexpected error returns the text "Nothing", not a Nothing reference.
            Return "Nothing"
        End Try
    End Function

    ''' <summary>
    ''' Reads the free bytes of a drive through WMI. A longer input is reduced to its first
    ''' character in upper case, e.g. "c:\Daten" queries DeviceID "C:"; a single letter is used as
    ''' given. A query error returns 0, and so does a letter WMI does not list, because the loop
    ''' then ends and the function returns its default value.
    ''' </summary>
    Public Shared Function FreierSpeicherplatz(ByVal Laufwerk As String) As Single
        If Laufwerk.Length > 1 Then
            Laufwerk = UCase(Laufwerk.Substring(0, 1))
        End If

        Dim Abfrage = "SELECT Caption, FreeSpace FROM Win32_LogicalDisk WHERE DeviceID = " & Chr(34) & Laufwerk & ":" & Chr(34)
        Dim Sucher As New Management.ManagementObjectSearcher(Abfrage)
        Dim Datenträger As Management.ManagementObject

        Try
            For Each Datenträger In Sucher.Get
                ' The first matching disk ends the function; FreeSpace is converted from its
                ' string form to Single.
                Return Datenträger("FreeSpace").ToString
            Next
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
