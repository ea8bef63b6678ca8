Public Class Sleeper
    ' The sleep window (mode 98): shows the seconds left in Label1, or the Energiesparen image while a listed process blocks.
End Class
