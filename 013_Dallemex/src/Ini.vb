Imports System.IO
''' <summary>
''' Shared helpers around the Win32 private-profile functions; reads and writes use ProgrammIniDatei
''' whenever no file is given.
''' </summary>
Public Class Ini

    'Winapi Funktion zum Schreiben von Werten in eine Ini-Datei
    Public Shared WritePrivateProfileString As Kernel32.ProfilSchreiben = AddressOf Kernel32.Profil.WritePrivateProfileString

    'Winapi Funktion zum Lesen von Werten aus einer Ini-Datei
    Public Shared GetPrivateProfileString As Kernel32.ProfilLesen = AddressOf Kernel32.Profil.GetPrivateProfileString

    'Ini-Datei festlegen; diese kann im Code auch geändert werden
    Public Shared ProgrammIniDatei As String = MyStrings.Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), False, False, False) & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"

    'Öffentliche Funktion zur Verwendung der WritePrivate- bzw. GetPrivateProfileString Funktion  
    Public Shared Function IniWriteString(ByVal MySection As String, ByVal MyKey As String, ByVal MyValue As String, Optional ByVal IniDatei As String = "") As Int32
        ' Unlike IniSchreibe, this passes IniDatei to the API unchanged, with no fallback to
        ' ProgrammIniDatei.
        IniWriteString = WritePrivateProfileString(MySection, MyKey, MyValue, IniDatei)
    End Function

    Public Shared Function IniReadStringGet(ByVal MySektion As String, ByVal MyKey As String, ByVal MyDefault As String, Optional ByVal nSize As Short = 256, Optional ByVal IniDatei As String = "") As String
        Dim Buffer As String
        Dim BufferLen As Integer
        ' The API fills at most nSize characters including the terminating null and returns the
        ' count copied, so Substring cuts off the padding; with the default of 256, longer values
        ' are cut to 255 characters.
        Buffer = Space(nSize)
        BufferLen = GetPrivateProfileString(MySektion, MyKey, MyDefault, Buffer, nSize, IniDatei)
        IniReadStringGet = Buffer.Substring(0, BufferLen)
    End Function

    Public Shared Function IniSchreibe(ByVal MySection As String, ByVal MyKey As String, ByVal MyValue As String, Optional ByVal IniDatei As String = "") As Boolean
        ' The second check only fails if ProgrammIniDatei itself has been set to an empty string.
        If IniDatei = "" Then IniDatei = ProgrammIniDatei
        If IniDatei = "" Then
            Meldung.Msg("Zum Speichern von INI-Einträgen muss die INI-Datei angeben werden.", Meldung.Stil.Achtung, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Return False
        Else
            'Gab es die INI-Datei noch nicht, muss das Verzeichnis angelegt werden
            If Not Directory.Exists(Path.GetDirectoryName(IniDatei)) Then
                ' CreateDirectory also creates any missing parent folders.
                Directory.CreateDirectory(Path.GetDirectoryName(IniDatei))
            End If
            'Schreibt den Eintrag in die INI-Datei
            Return IniWriteString(MySection, MyKey, MyValue, IniDatei) <> 0
        End If
    End Function

    ''' <summary>
    ''' Returns a String, or Nothing when no file is known; callers such as PositionHolen rely on
    ''' implicit conversion to numbers.
    ''' </summary>
    Public Shared Function IniLese(ByVal MySection As String, ByVal MyKey As String, Optional ByVal MyDefault As String = "", Optional ByVal IniDatei As String = "") As Object
        If IniDatei = "" Then IniDatei = ProgrammIniDatei
        If IniDatei = "" Then
            Meldung.Msg("Zum Speichern von INI-Einträgen muss die INI-Datei angeben werden.", Meldung.Stil.Achtung, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Return Nothing
        Else
            'Parameter anhand des Schlüssel einlesen bzw. Standardwert
            Dim Rueckgabe As String = Trim(IniReadStringGet(MySection, MyKey, MyDefault, , IniDatei))
            'Ist Rückgabe leer, so ist der Paramter nicht in der Ini-Datei
            If Rueckgabe = "" Then Rueckgabe = MyDefault
            ' Because of the Trim, a value made only of whitespace counts as missing and yields
            ' MyDefault.
            Return Rueckgabe
        End If
    End Function

    ''' <summary>
    ''' Löscht überzählige Leerzeilen innerhalb von gleichen Sektionen
    ''' </summary>
    Public Shared Function IniKlarieren(Optional ByVal IniDatei As String = "") As Boolean
        If IniDatei = "" Then IniDatei = ProgrammIniDatei
        If IniDatei = "" Then
            Meldung.Msg("Zum INI-Klarieren muss die INI-Datei angeben werden.", Meldung.Stil.Achtung, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            ' Nothing in a Boolean function yields False; a file that does not exist also falls
            ' through and returns False.
            Return Nothing
        Else
            Dim FileNr As Integer
            Dim FileNr2 As Integer = 0
            Dim Zeile As String = ""
            ' Inhalt becomes True after the first non-blank line, so only headers after the first
            ' get a blank line in front.
            Dim Inhalt As Boolean = False

            FileNr = FreeFile()
            If File.Exists(IniDatei) Then
                FileOpen(FileNr, IniDatei, OpenMode.Input)
                Try
                    FileNr2 = FreeFile()
                    FileOpen(FileNr2, IniDatei & ".tmp", OpenMode.Output)
                    Do Until EOF(FileNr)
                        Zeile = Trim(LineInput(FileNr))
                        If Zeile <> "" Then
                            ' Example: the lines [A], blank, x=1, [B] become [A], blank, x=1,
                            ' blank, [B], blank; every blank input line is dropped.
                            If Inhalt Then
                                If Zeile.StartsWith("[") Then
                                    Zeile = vbCrLf & Zeile
                                End If
                            End If
                            ' Any line ending in ], not only a section header, gets a blank line
                            ' after it.
                            If Zeile.EndsWith("]") Then
                                Zeile &= vbCrLf
                            End If
                            PrintLine(FileNr2, Zeile)
                            Inhalt = True
                        End If
                    Loop
                Finally
                    FileClose(FileNr)
                    ' FileNr2 is still 0 if the temporary file could not be opened.
                    If FileNr2 <> 0 Then FileClose(FileNr2)
                End Try
                ' If reading or writing throws, the exception leaves the method before this point,
                ' so the original file stays in place.
                Kill(IniDatei)
                Rename(IniDatei & ".tmp", IniDatei)
                Return True
            End If
        End If
    End Function

End Class
