Imports Microsoft.Win32
Public Class Registrierung
    ''' <summary>
    ''' Returns -1 when the stored code matches the code computed from the stored name. Otherwise it
    ''' returns the remaining trial days, never below 0, or 0 when the stored values cannot be
    ''' decrypted. With no declared type the result is an Object.
    ''' </summary>
    Public Shared Function IstRegistriert(ByVal Programm As String, ByVal ProgrammGUID As String, Optional ByVal TestDauer As Integer = 30, Optional ByVal KeinStartMeldung As Boolean = False)
        Dim Set1 As String = ""
        Dim Set2 As String = ""
        Dim SollSet3 As Long = 0
        Dim Set3 As Long = 0
        ' The key name depends only on the GUID, so each program GUID gets its own set of values.
        Dim RegFade As String = "Framework 3.5\{" & ProgrammGUID & "}"
        Dim Datum As Date = Now()
        Dim RegKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft")
        Try
            RegKey.CreateSubKey(RegFade)
        Catch ex As Exception
        End Try

        ' CreateSubKey above opens or creates the key; it is opened again here with write access.
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\" & RegFade, True)
        'Set-Wert 1 Setzen bzw. auslesen----------------------------------
        Set1 = RegKey.GetValue("Set1", "")
        ' A missing Set1 marks the first start, which stores the start date, the demo text and the
        ' code 000000. All three are encrypted with Programm & "Registrierung".
        If Set1 = "" Then
            If KeinStartMeldung = False Then Meldung.Msg("Sie können das Programm " & CStr(TestDauer) & " Tage uneingeschränkt testen.##Nach Ablauf der Testzeit müssen Sie sich registrieren.", Meldung.Stil.Achtung, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            'Beim ersten Start das Programm Set-Wert 1 setzen
            RegKey.SetValue("Set1", MyStrings.Verschlüsseln(Programm & "Registrierung", CStr(Datum)))
            RegKey.SetValue("Set2", MyStrings.Verschlüsseln(Programm & "Registrierung", "nicht registrierte Demoversion"))
            RegKey.SetValue("Set3", MyStrings.Verschlüsseln(Programm & "Registrierung", "000000"))
        End If
        Try
            Set1 = MyStrings.Entschlüsseln(Programm & "Registrierung", CStr(RegKey.GetValue("Set1", "")))
            Set2 = MyStrings.Entschlüsseln(Programm & "Registrierung", CStr(RegKey.GetValue("Set2", "")))
            ' The demo text gives a positive checksum, so it never matches the stored code 000000,
            ' which converts to 0.
            SollSet3 = BerechneFreischaltCode(Set2, Programm, ProgrammGUID)
            Set3 = CInt(MyStrings.Entschlüsseln(Programm & "Registrierung", CStr(RegKey.GetValue("Set3", ""))))
        Catch ex As Exception
            ' A decryption or conversion failure returns 0, the same value as an expired trial but
            ' with no message.
            IstRegistriert = 0
            Exit Function
        End Try
        Try
            Call RegKey.Close()
        Catch ex As Exception
        End Try

        'Testdauer berechnen----------------------------------------------
        If Set1 <> "" Then
            If SollSet3 = Set3 Then
                Return -1
            Else
                ' Example: a 30-day trial started 12 days ago leaves 18; the week arguments have
                ' no effect on a day count.
                TestDauer = TestDauer - DateDiff(DateInterval.Day, CDate(Set1), Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                If TestDauer <= 0 Then
                    Meldung.Msg("Um das Programm weiterhin nutzen zu können, müssen Sie sich registrieren", Meldung.Stil.Stopschild, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    TestDauer = 0
                End If
                Return TestDauer
            End If
        Else
            Return TestDauer
        End If
    End Function

    ''' <summary>
    ''' Sums the character codes of Programm, GUID and text, then multiplies the sum by the
    ''' character count. Example: the text AB alone would give (65+66)*2 = 262. A leading ### is
    ''' stripped, as in Freischalten, so both give the same result for such names.
    ''' </summary>
    Public Shared Function BerechneFreischaltCode(ByVal _text As String, ByVal Programm As String, ByVal ProgramGUID As String) As Long
        If _text.StartsWith("###") Then _text = _text.Substring(3)
        _text = Programm & ProgramGUID & _text
        Dim Pruefsumme As Long = 0
        Dim Laenge As Long = 0
        While Len(_text) > 0
            Pruefsumme = Pruefsumme + Asc(_text.Substring(0, 1))
            _text = _text.Substring(1)
            Laenge = Laenge + 1
        End While
        Pruefsumme = Pruefsumme * Laenge
        Return Pruefsumme
    End Function

    Public Shared Function Freischalten(ByVal Programm As String, ByVal ProgrammGUID As String, ByVal Username As String, ByVal Freischaltcode As String) As Boolean
        If Username.StartsWith("###") Then Username = Username.Substring(3)

        Dim RegFade As String = "Framework 3.5\{" & ProgrammGUID & "}"

        Dim RegKey As RegistryKey = Nothing
        RegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft")
        Try
            RegKey.CreateSubKey(RegFade)
        Catch ex As Exception
        End Try
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\" & RegFade, True)

        ' The entered code is a String, so this comparison converts it to a number.
        Dim ErzeugterFreischaltCode As Long = BerechneFreischaltCode(Username, Programm, ProgrammGUID)
        'Registry kopieren
        If ErzeugterFreischaltCode = Freischaltcode Then
            ' Set1 is reset to now, and Set3 keeps the code as entered; IstRegistriert later
            ' checks it against the checksum of the stored name.
            RegKey.SetValue("Set1", MyStrings.Verschlüsseln(Programm & "Registrierung", CStr(Now())))
            RegKey.SetValue("Set2", MyStrings.Verschlüsseln(Programm & "Registrierung", Username))
            RegKey.SetValue("Set3", MyStrings.Verschlüsseln(Programm & "Registrierung", Freischaltcode))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each pass creates a new Freischaltung dialog; any result other than Cancel or OK shows the
    ''' failure message and opens the dialog again.
    ''' </summary>
    Public Shared Function Show(ByVal Programm As String, ByVal ProgrammGUID As String, Optional ByVal BestellURL As String = "") As DialogResult
Wiederholung:
        Dim Freischaltform As New Freischaltung
        Freischaltform.Programm.Text = Programm
        Freischaltform.ProgrammGUID.Text = ProgrammGUID
        If BestellURL <> "" Then
            Freischaltform.BestellURL.Visible = True
            Freischaltform.BestellURL.Links(0).LinkData = BestellURL
        Else
            Freischaltform.BestellURL.Visible = False
        End If
        Select Case Freischaltform.ShowDialog()
            Case Windows.Forms.DialogResult.Cancel
                Return Windows.Forms.DialogResult.Cancel
            Case Windows.Forms.DialogResult.OK
                Meldung.Msg("Vielen Dank für die Registrierung!##Starten Sie jetzt das Programm neu", Meldung.Stil.Info, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Return Windows.Forms.DialogResult.OK
            Case Else
                Meldung.Msg("Die Freischaltung war nicht erfolgreich. Überprüfen Sie die korrekte Schreibweise Ihres Namens und des Freischaltcodes. Achten Sie dabei auf Groß-/Kleinschreibung.", Meldung.Stil.Info, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                GoTo Wiederholung
        End Select
    End Function

    Public Shared Function User(ByVal Programm As String, ByVal ProgrammGUID As String) As String
        Dim Set2 As String = ""
        Dim RegFade As String = "Framework 3.5\{" & ProgrammGUID & "}"

        Dim Datum As Date = Now()
        ' If the key does not exist, RegKey is Nothing and both calls below throw, which is
        ' caught, so the demo text is returned.
        Dim RegKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\" & RegFade, True)
        Try
            Set2 = MyStrings.Entschlüsseln(Programm & "Registrierung", CStr(RegKey.GetValue("Set2", "")))
        Catch ex As Exception
        End Try
        Try
            Call RegKey.Close()
        Catch ex As Exception
        End Try
        If Set2 = "" Then Return "nicht registrierte Demoversion"
        If Set2 = "nicht registrierte Demoversion" Then Return Set2
        ' Set2 holds the name that Freischalten stored after stripping any ### prefix.
        Return "registriert für " & Set2
    End Function

End Class
