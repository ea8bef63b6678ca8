Imports System.IO
Imports Database
Imports Xunit

' In FileLogger's window, driven as its users do (keys and clicks through xdotool), on folders and a
' project database each test makes; the results are read in the folders, the database and the window names.
<Collection("Datenbank")>
Public Class FensterTests
    Implements IDisposable

    Private ReadOnly Ordner As String = NeuerOrdner("fenster")
    Private ReadOnly Db As String = Path.Combine(Ordner, "Projekt.mdb")
    Private ReadOnly Links As String = Path.Combine(Ordner, "Quelle mit Ä")
    Private ReadOnly Rechts As String = Path.Combine(Ordner, "Ziel")
    Private ReadOnly Home As String = Path.Combine(Ordner, "home")
    Private Programm As Process

    ' A project database from the template with a two-way profile (2) and a mirror profile (3) from Links to Rechts;
    ' the ini names it as the project to open, and the update check asks this machine (nothing listens there).
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Home, ".config", "FileLogger"))
        File.WriteAllText(Path.Combine(Home, ".config", "FileLogger", "FileLogger.ini"),
                          "[Standard]" & vbLf & "UpdateUrl=http://127.0.0.1:2640/update.lst" & vbLf & "Projektdatenbank=" & Db & vbLf)
        SyncTests.Projekt(Db, Links, Rechts)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Programm IsNot Nothing AndAlso Not Programm.HasExited Then Programm.Kill()
        BeendeTrayProgramme()
    End Sub

    Private Sub Schreibe(Datei As String, Text As String, Optional Minuten As Integer = 0)
        File.WriteAllText(Datei, Text)
        File.SetLastWriteTime(Datei, Now.AddMinutes(Minuten))
    End Sub

    ' An unattended run (the state a window test starts from).
    Private Sub Lauf(Profil As Integer, Optional Weitere As String = "")
        Using P = StarteProgramm("FileLogger.exe", "/db:" & Db & " /profil:" & Profil & " /autostart" & Weitere, Home)
            If Not P.WaitForExit(90000) Then
                P.Kill()
                Assert.True(False, "unattended run: " & Xdotool("search --onlyvisible --name . getwindowname %@"))
            End If
            Assert.Equal(0, P.ExitCode)
        End Using
    End Sub

    ' The first column of the first row of Abfrage in the project database, read while the program runs (Nothing
    ' without a row or when the read fails).
    Private Function Wert(Abfrage As String) As Object
        Datenbank.DataSource = Db
        Try
            Return If(Datenbank.DSO(Abfrage, False) AndAlso Datenbank.Ds.Read(), Datenbank.Ds(0), Nothing)
        Finally
            Datenbank.DBC()
        End Try
    End Function

    ' The rows of a table (Bedingung: a WHERE clause); -1 when the read fails.
    Private Function Anzahl(Tabelle As String, Optional Bedingung As String = "1 = 1") As Long
        Dim Zahl = Wert("SELECT Count(*) FROM " & Tabelle & " WHERE " & Bedingung)
        Return If(Zahl Is Nothing, -1, CLng(Zahl))
    End Function

    ' The first visible window (or control: Mono names each by its text) whose name matches Name (waits up to Sekunden; 0: does not wait).
    Private Function Fenster(Name As String, Optional Sekunden As Integer = 60) As String
        Return SucheFenster(Name, Sekunden)
    End Function

    Private Function Gibt(Name As String, Optional Sichtbar As Boolean = False) As Boolean
        Return Xdotool("search " & If(Sichtbar, "--onlyvisible ", "") & "--name """ & Name & """").Trim() <> ""
    End Function

    ' Waits for a message whose text is Text, answers it with Taste (the message has the focus) and waits for its end.
    Private Sub Antworte(Text As String, Taste As String)
        Assert.NotEqual("", Fenster("^" & Text & "$"))
        Xdotool("key " & Taste)
        Assert.True(Warte(Function() Not Gibt("^" & Text & "$", True)), Text)
    End Sub

    ' Answers the question ("FileLogger  Frage") with a click on its button Ja: keys sent to it are lost at times under Mono.
    Private Sub Bejahe()
        Xdotool("mousemove --window " & Fenster("^&?Ja$") & " 10 10 click 1")
        Assert.True(Warte(Function() Not Gibt("Frage$", True)), "Frage")
    End Sub

    Private Sub Tasten(Id As String, ParamArray Folge() As String)
        Xdotool("windowactivate --sync " & Id & " key --delay 150 " & String.Join(" ", Folge))
    End Sub

    ' Starts the program with Argumente and returns its main window once shown; a first start asks once how
    ' often to look for updates (R1): that question is answered, and so is a message Meldung the start shows (the window
    ' is returned once it is answered).
    Private Function Hauptfenster(Argumente As String, Optional Meldung As String = Nothing) As String
        Programm = StarteProgramm("FileLogger.exe", Argumente, Home)
        Dim Ende = Now.AddSeconds(60)
        Do
            Dim Frage = Xdotool("search --onlyvisible --name ""^ *LiveUpdate$""").Trim()
            If Frage <> "" Then
                Tasten(Frage.Split(ChrW(10))(0), "Return")
                Warte(Function() Not Gibt("^ *LiveUpdate$", True), 5)
            End If
            If Meldung IsNot Nothing AndAlso Gibt(Meldung, True) Then
                Xdotool("key Return")
                If Warte(Function() Not Gibt(Meldung, True), 5) Then Meldung = Nothing
            End If
            Dim Haupt = Fenster("FileLogger - Projekt", 0)
            If Haupt <> "" AndAlso Meldung Is Nothing Then
                WarteAufTrayProgramm()
                Return Haupt.Split(ChrW(10))(0)
            End If
            Assert.True(Now < Ende AndAlso Not Programm.HasExited, "no main window")
            Threading.Thread.Sleep(300)
        Loop
    End Function

    ' After F10 in a window started with /profil: the messages that follow are answered with Return until the program ends.
    Private Sub BisZumEnde()
        For Versuch = 1 To 15
            If Programm.WaitForExit(2000) Then Exit For
            Xdotool("key Return")
        Next
        Assert.True(Programm.WaitForExit(30000))
    End Sub

    ' The tabs count the differences per kind (window names of the tab pages); the folder tab splits the source
    ' folders on the separator into the tree (table Ordner), and choosing a folder there shows only its files.
    <Fact>
    Public Sub TabsUndOrdnerbaum()
        Schreibe(Path.Combine(Rechts, "gleich.txt"), "alt")
        Schreibe(Path.Combine(Links, "gleich.txt"), "neu", 2)
        Schreibe(Path.Combine(Links, "Unter ordner", "neu ü.txt"), "neu")
        Schreibe(Path.Combine(Rechts, "rechts.txt"), "r")
        Dim Haupt = Hauptfenster("/db:" & Db & " /profil:2")
        Assert.True(Warte(Function() Gibt("^Alle \(3\)$")))
        ' The list's tabs (focus starts on them): changed, then new (xdotool's pattern takes the umlaut byte-wise).
        For Each Reiter In {"^Ge.*nderte \(1\)$", "^Neue \(2\)$"}
            Tasten(Haupt, "ctrl+Tab")
            Assert.True(Warte(Function() Gibt(Reiter, True)), Reiter & ": " & Xdotool("search --onlyvisible --name ""[(]"" getwindowname %@"))
        Next
        ' Back to the profile tabs, on to "Ordner", into its tree; down to "Unter ordner" level by level from the root.
        Tasten(Haupt, "shift+Tab", "shift+Tab", "ctrl+Tab")
        Assert.True(Warte(Function() Anzahl("Ordner", "parent = '" & Links & "/' AND ordner = 'Unter ordner/'") = 1))
        Tasten(Haupt, "Tab", "Home")
        For Each Ebene In Path.Combine(Links, "Unter ordner").Split("/"c).Skip(1)
            Tasten(Haupt, "Right", "Down")
        Next
        Assert.True(Warte(Function() Gibt("^Alle \(1\)$") AndAlso Gibt("^Neue \(1\)$")))
        Assert.Equal("neu ü.txt", Wert("SELECT quelldatei_name FROM Quelldateien WHERE anzeigen = -1"))
        Assert.Equal(1L, Anzahl("Quelldateien", "anzeigen = -1"))
    End Sub

    ' Per file: the file clicked in the list is set to "Aktionen > markierte Dateien > Ignorieren"; F10 then copies
    ' only the other new file.
    <Fact>
    Public Sub EntscheidungProDatei()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Schreibe(Path.Combine(Links, "b.txt"), "b")
        Dim Haupt = Hauptfenster("/db:" & Db & " /profil:2")
        ' The first file's row (a.txt) lies under the folder's row.
        Xdotool("mousemove --window " & Fenster("^Alle \(2\)$") & " 40 75 click 1")
        Menü(Haupt, "key alt+k", "key m", "key i")
        Assert.True(Warte(Function() Anzahl("Quelldateien", "quelldatei_name = 'a.txt' AND synchronstatus_aktuell = 9") = 1))
        Tasten(Haupt, "F10")
        ' The copy window ("Synchronisation ...") closes once it is done with the files.
        Assert.True(Warte(Function() File.Exists(Path.Combine(Rechts, "b.txt")) AndAlso Not Gibt("^Synchronisation", True), 30))
        Assert.False(File.Exists(Path.Combine(Rechts, "a.txt")))
    End Sub

    ' "eingelesene Dateien als aktuellen Stand übernehmen" copies nothing and keeps the read files as the synchronised
    ' state: a new compare (F5) judges against it (the file new in the source now counts as deleted in the target).
    <Fact>
    Public Sub StandÜbernehmen()
        Schreibe(Path.Combine(Links, "neu.txt"), "n")
        Schreibe(Path.Combine(Rechts, "rechts.txt"), "r")
        Dim Haupt = Hauptfenster("/db:" & Db & " /profil:2")
        Assert.True(Warte(Function() Gibt("^Alle \(2\)$")))
        ' The menu "Bearbeiten" is opened with the mouse: its items' states are set on that click.
        Menü(Haupt, "mousemove --window " & Fenster("^MenuStrip1$") & " 120 15 click 1", "key a")
        Bejahe()
        Assert.True(Warte(Function() Anzahl("Quelldateien") = 0))
        Assert.Equal(2L, Anzahl("Dateien"))
        Tasten(Haupt, "F5")
        Assert.True(Warte(Function() Anzahl("Quelldateien", "synchronstatus_original = 8 AND quelldatei_name = 'neu.txt'") = 1))
        Assert.Equal(7, CInt(Wert("SELECT synchronstatus_original FROM Quelldateien WHERE zieldatei_name = 'rechts.txt'")))
        Assert.False(File.Exists(Path.Combine(Rechts, "neu.txt")))
        Assert.False(File.Exists(Path.Combine(Links, "rechts.txt")))
    End Sub

    ' "alle Dateien > kompletten Quellordner wiederherstellen" and F10 put the source back as the target holds it:
    ' a deleted file returns, a changed one is taken back, a new one is deleted; the target stays.
    <Fact>
    Public Sub QuellordnerWiederherstellen()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Schreibe(Path.Combine(Links, "Unter ordner", "b.txt"), "b")
        Lauf(2)
        File.Delete(Path.Combine(Links, "Unter ordner", "b.txt"))
        Schreibe(Path.Combine(Links, "a.txt"), "geändert", 2)
        Schreibe(Path.Combine(Links, "neu.txt"), "neu")
        Dim Haupt = Hauptfenster("/db:" & Db & " /profil:2")
        Assert.True(Warte(Function() Gibt("^Alle \(3\)$")))
        Menü(Haupt, "key alt+k", "key a", "key Return")
        Tasten(Haupt, "F10")
        BisZumEnde()
        Assert.Equal("a", File.ReadAllText(Path.Combine(Links, "a.txt")))
        Assert.Equal("b", File.ReadAllText(Path.Combine(Links, "Unter ordner", "b.txt")))
        Assert.False(File.Exists(Path.Combine(Links, "neu.txt")))
        Assert.Equal("a", File.ReadAllText(Path.Combine(Rechts, "a.txt")))
        Assert.False(File.Exists(Path.Combine(Rechts, "neu.txt")))
    End Sub

    ' Two mirror runs with generations; "Aktionen > Generation wiederherstellen" lists them, the older one chosen
    ' becomes the profile's target and is compared; "alle Quellen wiederherstellen" and F10 take its file back.
    <Fact>
    Public Sub GenerationWiederherstellen()
        For Each Fassung In {"v1", "v2"}
            Schreibe(Path.Combine(Links, "a.txt"), Fassung, If(Fassung = "v2", 2, 0))
            Lauf(3, " /generation:3 /generationsuffix:Gen")
        Next
        ' Source and newest generation are alike: the compare at the start says so.
        Dim Haupt = Hauptfenster("/db:" & Db & " /profil:3", "^Alle Dateien sind auf aktuellem Stand.$")
        ' The menu's last items from its first: Aufräumen, FastSynch, Generation wiederherstellen; its second entry (Gen 1).
        Menü(Haupt, "key alt+k", "key --delay 150 Up Up Up Right", "key --delay 150 Down Return")
        Bejahe()
        Assert.True(Warte(Function() Gibt("^Alle \(1\)$")))
        Assert.Equal(Rechts & "Gen 1", Wert("SELECT zielordner FROM profile WHERE profil_id = 3"))
        Menü(Haupt, "key alt+k", "key a", "key q")
        Tasten(Haupt, "F10")
        BisZumEnde()
        Assert.Equal("v1", File.ReadAllText(Path.Combine(Links, "a.txt")))
    End Sub

    ' FastSynch (Ctrl+F5) makes the profile 'FastSynch', asks for the two folders (typed; the empty target field
    ' opens a folder browser, which is closed), compares them; "Start" mirrors the source to the target.
    <Fact>
    Public Sub FastSynch()
        Dim Quelle = Path.Combine(Ordner, "fast quelle"), Ziel = Path.Combine(Ordner, "fast ziel")
        Directory.CreateDirectory(Quelle)
        Directory.CreateDirectory(Ziel)
        Schreibe(Path.Combine(Quelle, "neu.txt"), "neu")
        Schreibe(Path.Combine(Ziel, "alt.txt"), "alt")
        Dim Haupt = Hauptfenster("")
        Tasten(Haupt, "ctrl+F5")
        Dim Dialog = Fenster("^FastSynch$")
        Xdotool("windowactivate --sync " & Dialog & " type --delay 20 """ & Quelle & """")
        Xdotool("key Tab")
        Tasten(Fenster("^Browse For Folder$"), "Escape")
        Xdotool("windowactivate --sync " & Dialog & " type --delay 20 """ & Ziel & """")
        Xdotool("key Return")
        Assert.True(Warte(Function() Gibt("^Alle \(2\)$"), 30))
        Assert.Equal(Quelle & "/", Wert("SELECT quellordner FROM profile WHERE profil = 'FastSynch'"))
        ' Under Mono the keys no longer reach the main window after this dialog: the toolbar's "Start" is clicked.
        Xdotool("mousemove --window " & Fenster("^ToolStrip1$") & " 649 13 click 1")
        Antworte("Alle Dateien sind auf aktuellem Stand.", "Return")
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Ziel, "neu.txt")))
        Assert.False(File.Exists(Path.Combine(Ziel, "alt.txt")))
    End Sub
End Class
