' Compacts the database named on the command line, then exits. Load quits at once if no command
' line is given. The first Activated shows the form, arms the timer and calls DBCompact. If that
' call is still running when the timer ticks, the user is asked whether to end the Filelogger.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Threading
Imports Dallemex

Public Class DBWForm
    ''' <summary>
    ''' Activated fires on every refocus, so this flag makes the compaction run only once.
    ''' </summary>
    Private FormStart As Boolean

    Private Sub DBWForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Kommandozeile As String

        Kommandozeile = MyRuntimes.HoleKommandozeile()

        If Kommandozeile = "" Then
            End
        End If
    End Sub
    Private Sub DBWForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim Kommandozeile As String

        If FormStart = False Then
            FormStart = True

            Show()
            ' DoEvents lets the form paint before DBCompact takes over this thread.
            Application.DoEvents()
            Timer.Enabled = True

            Kommandozeile = MyRuntimes.HoleKommandozeile()

            Database.Datenbank.DBCompact(Kommandozeile, False, True, True)

            End
        End If
    End Sub
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Dim Antwort As Meldung.Ergebnis

        ' Disabled first so the prompt appears only once.
        Timer.Enabled = False

        Antwort = Meldung.Msg("Datenbank konnte nicht komprimiert werden,#da der FileLogger noch aktiv ist.##Soll der FileLogger beendet werden?", Meldung.Stil.Fehler, Meldung.Buttons.JaNein, Meldung.ButtonDefault.Button1, "", "", False, "", False)
        If Antwort = Meldung.Ergebnis.Ja Then
            ' Ends the application only after a Ja answer; otherwise the handler just returns.
            MyRuntimes.GetProcess("Filelogger", True, False)
            End
        End If
    End Sub

End Class 'End class DBWForm
