' Shows a modal countdown form for logoff, shutdown, restart, power-off or standby and returns
' whether the countdown ran out rather than being cancelled.
Option Strict On
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices

Public Class WindowsShutdown

    Enum Variante As Integer
        BenutzerAbmelden = 0
        Herunterfahren = 1
        NeuStarten = 2
        RechnerAusschalten = 8
        ''' <summary>
        ''' Ausschalten and Herunterfahren_Energiesparen_15 are aliases with the same values as
        ''' RechnerAusschalten and Energiesparen.
        ''' </summary>
        Ausschalten = RechnerAusschalten
        Energiesparen = 99
        Herunterfahren_Energiesparen_15 = Energiesparen
    End Enum

    Public Shared Function Shutdown(ByVal Sekunden As Integer, ByVal Variante As WindowsShutdown.Variante, Optional ByVal ShutdownErzwingen As Boolean = False) As Boolean
        Dim F As New ShutdownForm
        Dim KeinDialogFenster As Byte = 4
        Dim OK As Boolean
        With F
            .Zähler.Text = CStr(Sekunden)
            .VarianteWert.Text = CStr(CInt(Variante))
            If ShutdownErzwingen Then
                ' Forcing adds 4 to the code in Variante, so NeuStarten 2 becomes 6, while
                ' VarianteWert keeps the plain 2.
                .Variante.Text = CStr(CInt(Variante) + KeinDialogFenster)
            Else
                .Variante.Text = CStr(CInt(Variante))
            End If
            .ShowDialog()
            ' The countdown leaves -1 in Zähler once it ran out; Abbrechen stops it at 0 or above.
            OK = (CInt(.Zähler.Text) < 0)
            .Dispose()
        End With
        F = Nothing
        Return OK
    End Function

End Class
