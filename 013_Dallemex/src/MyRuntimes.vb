' Gathers independent shared helpers for the running program: process and shell handling,
' working-folder changes, small Boolean and key conversions, substring counting, list box search,
' and Ctrl+A select-all wiring for a form's text and combo boxes. Trenner and Komma share the
' TrennerGesetzt flag, so the two form one sequence state. GetProcess names each process through
' Prozessname, so programs hosted by Mono compare by their .exe name.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Principal
Imports System.Runtime.InteropServices

Public Class MyRuntimes

    ''' <summary>
    ''' False means the next Trenner or Komma call is the first of a sequence and returns no
    ''' separator; since both read and set it, a call to one counts as a call to the other, so each
    ''' sequence should start with a reset call.
    ''' </summary>
    Public Shared TrennerGesetzt As Boolean

    Public Shared Function IsUserAdmin() As Boolean
        ' CType throws InvalidCastException when the current principal is not a WindowsPrincipal,
        ' so such callers get an exception rather than False.
        Dim Principal As WindowsPrincipal = CType(My.User.CurrentPrincipal, _
          WindowsPrincipal)
        Return Principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    Public Shared Sub Autostart(ByVal Path As String)
        Try
            Process.Start(Path)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            ' Mono's shell execute opens no document, folder or URL here: the desktop's opener does (with / for \).
            Process.Start("xdg-open", """" & Path.Replace("\", "/") & """")
        Catch ex As Exception
            ' Failures other than the Unix fallback are only shown as a message; the caller gets
            ' no result telling whether the start worked.
            Meldung.Fehlermeldung(ex.Message)
        End Try
    End Sub

    Public Shared Function HoleKommandozeile() As String
        Try
            ' Command returns the arguments after the program name as one string; any error yields
            ' "".
            Return Command()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Sub GeheZuArbeitsverzeichnis(Optional ByVal Ordner As String = "")
        Try
            If Ordner = "" Then
                ' ChDir does not change the current drive, so the drive is switched first, then
                ' the root, then the target; errors are swallowed, so a failing call can leave
                ' only the drive changed.
                Call ChDrive(Application.StartupPath)
                Call ChDir("\")
                Call ChDir(Application.StartupPath)
            Else
                Call ChDrive(Ordner)
                Call ChDir("\")
                Call ChDir(Ordner)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Check Whether Process Is Open Or Not AndAlso Kill It
    Public Shared Function GetProcess(ByVal ProcessName As String, Optional ByVal ProcessKill As Boolean = False, Optional ByVal ProcessActivate As Boolean = False) As Integer
        Dim p As System.Diagnostics.Process
        ' Counts matching processes still running when the loop ends: each match adds one and each
        ' successful Kill takes it back.
        Dim Resultat As Long = 0
        For Each p In Process.GetProcesses
            ' Names compare ignoring case, through Prozessname.
            If LCase(Prozessname(p)) = LCase(ProcessName) Then
                Resultat += 1
                Try
                    If ProcessKill Then
                        If ProcessActivate Then
                            ' With both flags set the user is asked once per matching process: Yes
                            ' ends it, any other answer brings its window to the front instead.
                            If Meldung.Msg("'" & ProcessName & "' ist noch geöffnet.####" & _
                                    "Wenn das Programm geschlossen wird, werden eventuelle " & "Änderungen nicht gespeichert.####" & _
                                    "Möchten Sie '" & ProcessName & "' beenden?", _
                                    Meldung.Stil.Frage, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button2, "", "", False, "", False) = Meldung.Ergebnis.Ja Then
                                p.Kill()
                                ' The decrement runs only after Kill returns; if Kill throws, the
                                ' Catch skips it. Example: three matches, ProcessKill only, one
                                ' Kill fails, result 1.
                                Resultat -= 1
                            Else
                                AppActivate(CInt(p.Id))
                            End If
                        Else
                            p.Kill()
                            Resultat -= 1
                        End If
                    Else
                        If ProcessActivate Then
                            AppActivate(CInt(p.Id))
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return CInt(Resultat)
    End Function

    ''' <summary>
    ''' The name GetProcess compares. Mono runs every .NET program as mono (mono-sgen): there it is the name of the .exe
    ''' its command line runs. A process that ended meanwhile has none ("").
    ''' </summary>
    Private Shared Function Prozessname(ByVal p As Process) As String
        Try
            If p.ProcessName <> "mono" And p.ProcessName <> "mono-sgen" Then Return p.ProcessName
            ' /proc/<id>/cmdline holds the arguments separated by NUL characters; the first ending
            ' in .exe, ignoring case, gives the name without folder and extension. With no such
            ' argument First throws and the Catch returns "".
            Return IO.Path.GetFileNameWithoutExtension(IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(ChrW(0)).First(Function(Teil) LCase(Teil).EndsWith(".exe")))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' Boolean umkehren
    Public Shared Function TrueToFalse(ByVal Wert As Boolean) As Boolean
        ' Returns Not Wert.
        Return CBool(IIf(Wert = True, False, True))
    End Function

    ' Boolean zu 0 oder -1 konvertieren, auf Wunsch ohne Vorzeichen (0 oder 1)
    Public Shared Function TrueAbs(ByVal Wert As Boolean, Optional ByVal KeinVorzeichen As Boolean = False) As Long
        If KeinVorzeichen Then
            TrueAbs = CLng(IIf(Wert = True, 1, 0))
        Else
            ' -1 is the same value CLng(True) gives in Visual Basic.
            TrueAbs = CLng(IIf(Wert = True, -1, 0))
        End If
    End Function

    ' Liefert True wenn die gedrückte Taste [Enter]/[Return] ist.
    Public Shared Function IstEnter(ByVal KeyChar As String) As Boolean
        ' True only for a single carriage return; any other string, vbCrLf included, gives False.
        IstEnter = Not (KeyChar <> vbCr)
    End Function

    ' Trennzeichen einfügen - Text1 & Trenner() & Text2
    Public Shared Function Trenner(Optional ByVal Zurücksetzen As Boolean = False, _
            Optional ByVal Trennzeichen As String = vbCrLf) As String
        ' A reset returns "" and makes the next call count as the first again.
        If Zurücksetzen Then
            TrennerGesetzt = False
            Trenner = ""
            Exit Function
        End If
        ' After a reset, building s = s & Trenner() & item for items A, B and C gives A, vbCrLf,
        ' B, vbCrLf, C: only the first call returns "".
        If TrennerGesetzt = False Then
            TrennerGesetzt = True
            Trenner = ""
        Else
            Trenner = Trennzeichen
        End If
    End Function

    ' Komma einfügen - Text1 & Komma() & Text2
    Public Shared Function Komma(Optional ByVal Zurücksetzen As Boolean = False) As String
        If Zurücksetzen Then
            TrennerGesetzt = False
            Komma = ""
            Exit Function
        End If
        ' Same pattern with a fixed comma: items A, B and C appended as s & Komma() & item give
        ' "A,B,C".
        If TrennerGesetzt = False Then
            TrennerGesetzt = True
            Komma = ""
        Else
            Komma = ","
        End If
    End Function

    Public Shared Function IstDebugOrdner() As Boolean
        ' True when the startup folder holds any *.vshost.exe file; otherwise the function ends
        ' without Return and yields False.
        Dim AnzahlVshostDateien As Integer = System.IO.Directory.GetFiles(Application.StartupPath, "*.vshost.exe").Count
        If AnzahlVshostDateien > 0 Then Return True
    End Function

    Public Shared Function IstReleaseOrdner() As Boolean
        ' Compares the name MyIO.OrdnerName returns for the startup path, ignoring case; any other
        ' name yields the default False.
        If LCase(MyIO.OrdnerName(Application.StartupPath)) = "release" Then Return True
    End Function

    Public Shared Function EingabeIstNumerisch(ByVal Key As Char) As Char
        ' Digits, point, comma and backspace (Chr(8)) pass through; any other key returns Nothing,
        ' which for a Char is the character with code 0.
        If InStr("0123456789.," & Chr(8), Key) = 0 Then Return Nothing
        Return Key
    End Function

    Public Shared Function AnzahlZeichen(ByVal Zeichenfolge As String, ByVal Finde As String, ByVal CompareType As System.StringComparison) As Integer
        ' Nothing or an empty search text gives -1, which callers can tell apart from zero
        ' matches.
        If IsNothing(Finde) OrElse Finde.Length = 0 Then Return -1
        Dim AnzahlGefunden As Integer = 0
        Dim Position As Integer = -1
        Do
            ' Each search restarts one character after the last hit, so overlapping matches count:
            ' "aaa" with "aa" finds positions 0 and 1 and returns 2.
            Position = Zeichenfolge.IndexOf(Finde, Position + 1, CompareType)
            If Position >= 0 Then
                AnzahlGefunden += 1
            End If
        Loop Until Position < 0
        Return AnzahlGefunden
    End Function

    Public Shared Function FindListBoxItem(ByVal Suche As String, ByVal ListBox As ListBox) As Integer
        If Suche.Equals("") Then Return -1
        Try
            ' Matching is a case-sensitive substring test on each item's ToString; when no item
            ' matches, the function returns -1.
            Dim FoundText As String = (From Element In ListBox.Items.Cast(Of Object)() Where Element.ToString().Contains(Suche) Select Element).FirstOrDefault.ToString()
            If Not FoundText Is Nothing Then
                ' The index is that of the first item whose text equals the found text exactly.
                Dim FoundIndex As Integer = ListBox.Items.Cast(Of Object)().ToList().FindIndex(Function(Element) Element.ToString() = FoundText)
                Return FoundIndex
            Else
                Return -1
            End If
        Catch
            Return -1
        End Try
    End Function

    ' Text in Textbox auswählen mit [Strg] + [a]
    Public Shared Sub AllesMarkieren(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.Control Then
                Select Case e.KeyCode
                    Case Keys.A
                        ' Late-bound call: a sender with no SelectAll method raises an error that
                        ' the Catch swallows.
                        sender.selectall()
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub ControlsInit(ByVal MyForm As Form)
        For Each ctl As Control In MyForm.Controls
            ' Matches on the exact runtime type name, so controls of other types, including
            ' classes derived from TextBox or ComboBox, get no handler.
            Select Case LCase(ctl.GetType.Name)
                Case "textbox", "combobox"
                    AddHandler ctl.KeyDown, AddressOf AllesMarkieren
            End Select
            ' Nested containers such as panels and group boxes are walked through SubControls,
            ' which recurses to any depth.
            If ctl.HasChildren Then SubControls(ctl)
        Next ctl
    End Sub

    Private Shared Sub SubControls(ByVal ParentControl As Control)
        For Each ctl As Control In ParentControl.Controls
            Select Case LCase(ctl.GetType.Name)
                Case "textbox", "combobox"
                    AddHandler ctl.KeyDown, AddressOf AllesMarkieren
            End Select
            If ctl.HasChildren Then SubControls(ctl)
        Next ctl
    End Sub

End Class
