Module Standard
    ' The action code (0 Abmelden, 1 Herunterfahren, 2 Neustart, 8 Ausschalten, 99 Energiesparen, 98 Schlafen), the one given at start, its display name and the seconds left.
    Public ShutDownAktion As Long
    Public ShutDownAktionBeiStart As Long
    Public ShutDownAktionText As String = ""
    Public ShutDownTimer As Long
End Module
