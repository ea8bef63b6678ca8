' Stand-in for the shell32 recycle bin (SHFileOperation FO_DELETE, SHEmptyRecycleBin): the freedesktop trash in ~/.local/share/Trash.
Imports System.IO

Namespace Global.Shell32
    Public Delegate Function DateiOperation(Of T)(ByRef Operation As T) As Integer

    Public Class Papierkorb
        Private Const FO_DELETE As Integer = 3
        Private Const FOF_ALLOWUNDO As Integer = &H40

        Public Shared ReadOnly Property Ordner As String
            Get
                Dim Daten As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
                If String.IsNullOrEmpty(Daten) Then Daten = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local/share")
                Return Path.Combine(Daten, "Trash")
            End Get
        End Property

        ''' <summary>
        ''' Reads wFunc, pFrom (names separated and closed by NUL) and fFlags of the caller's structure.
        ''' FO_DELETE with FOF_ALLOWUNDO moves each name to the trash, without it deletes. 0 = success.
        ''' </summary>
        Public Shared Function SHFileOperation(Of T)(ByRef Operation As T) As Integer
            Dim Werte As Object = Operation
            Dim Feld = Function(Name As String) GetType(T).GetField(Name).GetValue(Werte)
            ' Copy, move and rename are not carried out: any wFunc but FO_DELETE returns 1 here,
            ' where Windows performs the operation.
            If CInt(Feld("wFunc")) <> FO_DELETE Then Return 1
            Dim Ergebnis As Integer = 0
            For Each Name As String In CStr(Feld("pFrom")).Split(ControlChars.NullChar)
                If Name = "" Then Continue For
                Try
                    If Path.DirectorySeparatorChar = "/"c Then Name = Name.Replace("\"c, "/"c)
                    Name = Path.GetFullPath(Name)
                    ' No confirmation dialog is shown here whatever fFlags holds, unlike Windows,
                    ' which asks before deleting unless FOF_NOCONFIRMATION is set.
                    If (CInt(Feld("fFlags")) And FOF_ALLOWUNDO) <> 0 Then
                        InDenPapierkorb(Name)
                    ElseIf Directory.Exists(Name) Then
                        Directory.Delete(Name, True)
                    Else
                        File.Delete(Name)
                    End If
                Catch ex As Exception
                    Ergebnis = 2
                End Try
            Next
            Return Ergebnis
        End Function

        Private Shared Sub InDenPapierkorb(ByVal Name As String)
            If Not File.Exists(Name) AndAlso Not Directory.Exists(Name) Then Throw New FileNotFoundException(Name)
            Directory.CreateDirectory(Path.Combine(Ordner, "files"))
            Directory.CreateDirectory(Path.Combine(Ordner, "info"))
            Dim Basis As String = Path.GetFileName(Name)
            Dim Ziel As String = Basis
            Dim Info As FileStream = Nothing
            For Nummer As Integer = 2 To Integer.MaxValue
                Try
                    If Not File.Exists(Path.Combine(Ordner, "files", Ziel)) AndAlso Not Directory.Exists(Path.Combine(Ordner, "files", Ziel)) Then
                        Info = New FileStream(Path.Combine(Ordner, "info", Ziel & ".trashinfo"), FileMode.CreateNew)
                        Exit For
                    End If
                Catch ex As IOException
                End Try
                Ziel = Path.GetFileNameWithoutExtension(Basis) & "." & Nummer & Path.GetExtension(Basis)
            Next
            Using Schreiber As New StreamWriter(Info)
                Schreiber.Write("[Trash Info]" & vbLf & "Path=" & Uri.EscapeUriString(Name) & vbLf & "DeletionDate=" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            End Using
            Try
                If Directory.Exists(Name) Then Directory.Move(Name, Path.Combine(Ordner, "files", Ziel)) Else File.Move(Name, Path.Combine(Ordner, "files", Ziel))
            Catch
                File.Delete(Path.Combine(Ordner, "info", Ziel & ".trashinfo"))
                Throw
            End Try
        End Sub

        ''' <summary>Empties the whole trash (root path and flags do not narrow it here).</summary>
        Public Shared Function SHEmptyRecycleBin(ByVal Fenster As Integer, ByVal Wurzelpfad As String, ByVal Flags As Integer) As Integer
            For Each Teil As String In {"files", "info"}
                Dim Teilordner As String = Path.Combine(Ordner, Teil)
                If Not Directory.Exists(Teilordner) Then Continue For
                For Each Eintrag As String In Directory.GetDirectories(Teilordner)
                    Directory.Delete(Eintrag, True)
                Next
                For Each Eintrag As String In Directory.GetFiles(Teilordner)
                    File.Delete(Eintrag)
                Next
            Next
            Return 0
        End Function

        Public Shared Function SHUpdateRecycleBinIcon() As Integer
            Return 0
        End Function
    End Class
End Namespace
