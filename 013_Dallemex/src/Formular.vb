''' <summary>
''' Saves and restores a form's position, size and window state as INI entries, and centers forms on
''' the primary monitor. The INI section is the form's name plus an optional suffix.
''' PositionSpeichern writes the values that PositionHolen reads back, so both must get the same
''' suffix for a form. In the normal state all four bounds are stored; otherwise only the state and
''' location are stored, so the form keeps its current size when restored. BeginUpdate and EndUpdate
''' wrap the Win32 LockWindowUpdate call to suspend and resume drawing, and must be used as a pair.
''' </summary>
Public Class Formular

    Public Shared Sub PositionHolen(ByVal Formular As Form, Optional ByVal AbmessungAnpassen As Boolean = True, Optional ByVal IniSektion As String = "")
        Try
            ' An empty Windowstate entry means the form was never saved, so the form is centered
            ' instead of restored.
            If Ini.IniLese(Formular.Name & IniSektion, "Windowstate", "") <> "" Then
                ' The stored state is read back as text and compared with the enum's integer
                ' value, where Normal is 0.
                If Ini.IniLese(Formular.Name & IniSektion, "Windowstate", CInt(Formular.WindowState)) = FormWindowState.Normal Then
                    Formular.Left = Ini.IniLese(Formular.Name & IniSektion, "Left", Formular.Left)
                    Formular.Top = Ini.IniLese(Formular.Name & IniSektion, "Top", Formular.Top)
                    If AbmessungAnpassen Then
                        Formular.Height = Ini.IniLese(Formular.Name & IniSektion, "Height", Formular.Height)
                        Formular.Width = Ini.IniLese(Formular.Name & IniSektion, "Width", Formular.Width)
                    End If
                Else
                    Formular.Left = Ini.IniLese(Formular.Name & IniSektion, "Left", Formular.Left)
                    Formular.Top = Ini.IniLese(Formular.Name & IniSektion, "Top", Formular.Top)
                    ' No Height or Width is written for a non-normal state, so the form keeps the
                    ' size it was given at design time.
                    Formular.WindowState = Ini.IniLese(Formular.Name & IniSektion, "Windowstate", CInt(Formular.WindowState))
                End If
            Else
                Dim Abmessungen = SystemInformation.PrimaryMonitorSize
                ' Example: on a 1920-pixel-wide screen, a form 800 pixels wide gets Left = 560.
                Formular.Left = (Abmessungen.Width - Formular.Width) / 2
                Formular.Top = (Abmessungen.Height - Formular.Height) / 2
            End If
            ' A minimized window reports off-screen coordinates such as -32000, so that saved
            ' state is turned into a maximized window at the origin.
            If (Formular.Top < 0 Or Formular.Left < 0) And Formular.WindowState = FormWindowState.Minimized Then
                Formular.Top = 0
                Formular.Left = 0
                Formular.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the form opens at whatever bounds
            ' were already set.
            Meldung.Fehlermeldung(ex.Message)
        End Try
    End Sub

    Public Shared Sub PositionSpeichern(ByVal Formular As Form, Optional ByVal IniSektion As String = "")
        Try
            If Formular.WindowState = FormWindowState.Normal Then
                Ini.IniSchreibe(Formular.Name & IniSektion, "Left", Formular.Left)
                Ini.IniSchreibe(Formular.Name & IniSektion, "Top", Formular.Top)
                Ini.IniSchreibe(Formular.Name & IniSektion, "Height", Formular.Height)
                Ini.IniSchreibe(Formular.Name & IniSektion, "Width", Formular.Width)
                Ini.IniSchreibe(Formular.Name & IniSektion, "Windowstate", CInt(Formular.WindowState))
            Else
                Ini.IniSchreibe(Formular.Name & IniSektion, "Windowstate", CInt(Formular.WindowState))
                Ini.IniSchreibe(Formular.Name & IniSektion, "Left", Formular.Left)
                Ini.IniSchreibe(Formular.Name & IniSektion, "Top", Formular.Top)
            End If
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
        End Try
    End Sub

    Public Shared Sub Zentrieren(ByVal Formular As Form)
        Try
            Dim Abmessungen = SystemInformation.PrimaryMonitorSize
            Formular.Left = (Abmessungen.Width - Formular.Width) / 2
            Formular.Top = (Abmessungen.Height - Formular.Height) / 2
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only one window can be locked at a time, and passing a zero handle unlocks it.
    ''' </summary>
    Private Declare Function LockWindowUpdate Lib "USER32" _
    (ByVal hwndLock As IntPtr) As Integer

    Public Shared Sub BeginUpdate(ByVal Form As Form)
        Try
            ' Any failure is swallowed, so a form that could not be locked simply redraws as
            ' usual.
            LockWindowUpdate(Form.Handle)
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub EndUpdate()
        Try
            LockWindowUpdate(IntPtr.Zero)
        Catch ex As Exception
        End Try
    End Sub

End Class
