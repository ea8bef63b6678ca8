''' <summary>
''' Holds program-wide state shared by the updater's code (component field indices, a component
''' table, working directory, error text) and a helper that processes pending UI messages.
''' </summary>
Module Standard

    '------------------------------------------------
    Public Enum KomponenteTyp

        Kategorie = 0
        Version = 1
        Name = 2
        Url = 3
        Ziel = 4
        Vergleich = 5
        ''' <summary>
        ''' Same value as Vergleich, the highest field index, so it works as an upper bound rather
        ''' than a count.
        ''' </summary>
        AnzahlParameter = 5

    End Enum

    '------------------------------------------------
    Public KomponenteSplit As String(), KomponenteAnzahl As Long
    ''' <summary>
    ''' Starts as a one-element array with bounds 0 to 0.
    ''' </summary>
    Public UpdateKomponente(,) As String = New String(0, 0) {}
    Public Arbeitsverzeichnis As String = CStr(Dallemex.MyStrings.Backslash(Windows.Forms.Application.StartupPath, False, False, False))
    Public NeuesSetup As Boolean
    Public Fehlermeldung As String
    Public ProgrammIni As String
    Public cmdProjekt As String = ""
    Public cmdProgramm As String = ""
    Public cmdUrl As String = ""
    Public cmdKategorie As String = ""

    '================================================================
    Sub doevent()
        ' Lets queued window messages run so the form keeps responding during long work.
        Windows.Forms.Application.DoEvents()
    End Sub

End Module
