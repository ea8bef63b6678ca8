Imports System.Runtime.InteropServices
Public Class Lösche

    ''' <summary> enthält die letzte Fehlermeldung die vom Programm ausgegeben wurde </summary>
    Public Shared Fehlermeldung As String = ""

#Region "Structure and Module for SHFileOperation"

    ''' <summary>
    ''' The ANSI entry point is bound, so the path strings are marshalled in the system code page.
    ''' </summary>
    Private Shared SHFileOperation As Shell32.DateiOperation(Of SHFileOperationStruct) = AddressOf Shell32.Papierkorb.SHFileOperation

    ''' <summary>
    ''' Field order and types must match the native structure the shell reads; do not reorder or
    ''' insert fields.
    ''' </summary>
    Private Structure SHFileOperationStruct
        ' The window handle to the dialog to display information about the status of the file operation.
        Public hWnd As Integer
        ' A value that indicates which operation to perform. May be any of WFunc values defined
        Public wFunc As Integer
        ' A pointer to one or more source file names. These names should be fully qualified paths to prevent unexpected results.
        ' Multiple names must be null-separated. The list of names must be double null-terminated.
        Public pFrom As String
        ' A pointer to the destination file or directory name. This parameter must be set to null
        ' if it is not used. Wildcard characters are not allowed. Multiple destination files (one for each source file)
        ' cannot be specified. Like the pFrom member, this string must be double null-terminated
        Public pTo As String
        ' Flags that control the file operation.
        Public fFlags As Short
        ' When the function returns, this member contains TRUE if any file operations were aborted before they were completed;
        ' otherwise, it contains FALSE. An anonymous flag is used for the fFlags parameter. However, when fAnyOperationsAborted 
        ' is returned, it contains the state of the flag that is originally denoted as FOF_WANMAPPINGSINPROGRESS (see FOF)
        Public fAnyOperationsAborted As Boolean
        ' When ORing the fFlags value with FOF_WANMAPPINGSINPROGRESS, set to NULL. When the function returns if 
        ' fAnyOperationsAborted member holds TRUE, then this parameter, holds a pointer to an FILEOP_MAPPINGHANDLE

        Public hNameMappings As Integer ' pointer, Set to null
        ' The title to use for a progress dialog box. This member is used only if fFlags includes the FOF_SIMPLEPROGRESS flag.
        Public lpszProgressTitle As String ' only used if FOF_SIMPLEPROGRESS
    End Structure
#End Region

#Region "clsSafeNativeMethods Class"
    ''' <summary>
    '''	Contains the PInvoke declarations for the various API's used within this 
    '''	assembly (File operations and Shell Change Notification operations).
    ''' </summary>
    Private Class clsSafeNativeMethods
#Region "SHEmptyRecycleBin"

        Friend Const UserInterface_NOCONFIRMATION As Short = &H1S
        ' don't ask the user to confirm if they want to delete the contents of the
        ' recycle bin. If this flag is not specified, a dialog asking confirmation
        ' is shown.

        Friend Const UserInterface_NOPROGRESS As Short = &H2S
        ' don't display a progress dialog box when emptying the recycle bin

        Friend Const UserInterface_NOSOUND As Short = &H4S
        ' don't make sound when the recycle bin is being emptied.


        ''' <summary>
        '''	Empties the Recycle Bin on the specified drive.
        ''' </summary>
        ''' <param name="hWnd">
        '''	To display no user interface, set this parameter to NULL
        ''' </param>
        ''' <param name="pszRootPath">
        '''	The Recycle Bin that is to be emptied. The pszRootPath parameters
        '''	specifies a root drive. If NULL, all Recycle Bins on all drives will be
        '''	emptied. If the string length is zero, no action occurs.
        ''' </param>
        ''' <param name="dwFlags">
        '''	Flags that control the operation
        ''' </param>
        Friend Shared SHEmptyRecycleBin As Func(Of Integer, String, Integer, Integer) = AddressOf Shell32.Papierkorb.SHEmptyRecycleBin

#End Region

#Region "SHUpdateRecycleBinIcon"

        Friend Shared SHUpdateRecycleBinIcon As Func(Of Integer) = AddressOf Shell32.Papierkorb.SHUpdateRecycleBinIcon

#End Region

    End Class

#End Region

#Region "Methtods"

    ''' <summary>
    ''' Ensures the text ends in exactly two added null characters at most, e.g. "C:\a.txt" becomes
    ''' "C:\a.txt" plus two nulls, and a text already ending in one null gets one more. ByRef, so
    ''' the caller's variable changes too. A Nothing value throws.
    ''' </summary>
    Private Shared Function CheckNullChars(ByRef myText As String) As String
        ' The double-null test comes first, because a text ending in two nulls also ends in one.
        If Not myText.EndsWith(ControlChars.NullChar & ControlChars.NullChar) Then
            If Not myText.EndsWith(ControlChars.NullChar) Then
                myText = myText & ControlChars.NullChar & ControlChars.NullChar
            Else
                myText = myText & ControlChars.NullChar
            End If
        End If

        Return myText
    End Function

    Public Shared Function Dateien(ByVal Datei As String, Optional ByVal InPapierkorb As Boolean = False, Optional ByVal FehlermeldungAnzeigen As Boolean = True) As Boolean
        Dim DeleteFileInfo As SHFileOperationStruct
        Dim Flags As Integer
        Dim FOF_ALLOWUNDO As Integer = &H40
        'Preserves undo information, if possible.

        Dim FOF_NOCONFIRMATION As Integer = &H10
        ' Respond with "yes to all" for any dialog box that is displayed.

        Dim FO_DELETE As Integer = &H3
        ' Delete the file(s) specified in pFrom.



        Fehlermeldung = ""
        ' Fehlermeldung was cleared just before, so afterwards it holds only this call's error, or
        ' stays empty on success.
        Try
            If InPapierkorb = False Then
                ' Clearing the attributes first lets Kill delete read-only files too; this branch
                ' deletes permanently.
                SetAttr(Datei, FileAttribute.Normal)
                Kill(Datei)
            Else
                Flags = FOF_ALLOWUNDO
                ' &H40 + &H10 = &H50; adding equals Or here because the bits do not overlap.
                Flags = Flags + FOF_NOCONFIRMATION
                ' pFrom is a list of null-separated names closed by two nulls; without them the
                ' shell reads past the path.
                Datei = CheckNullChars(Datei)
                DeleteFileInfo.wFunc = FO_DELETE
                DeleteFileInfo.pFrom = Datei
                DeleteFileInfo.fFlags = Flags
                ' hWnd stays 0 and FOF_NOCONFIRMATION is set, so no confirmation prompt appears.
                Dim Ergebnis As Integer = SHFileOperation(DeleteFileInfo)
                If Ergebnis <> 0 Then
                    Throw New Exception("SHFileOperation Fehlercode " & Ergebnis.ToString())
                End If
            End If
            Return True
        Catch ex As Exception
            Fehlermeldung = ex.Message
            ' The message is stored in Fehlermeldung whether or not it is shown.
            If FehlermeldungAnzeigen = True Then
                Dallemex.Meldung.Fehlermeldung(ex.Message)
            End If
            Return False
        End Try
    End Function

    Public Shared Sub Ordner(ByVal Ordner As String, Optional ByVal Rekursiv As Boolean = True, Optional ByVal ZeigeFehlermeldung As Boolean = True)

        Try
            ' Passing True also removes all files and subfolders; errors are caught here and
            ' never reach the caller.
            System.IO.Directory.Delete(Ordner, Rekursiv)
        Catch ex As Exception
            If ZeigeFehlermeldung = True Then
                Dallemex.Meldung.Msg(ex.Message, Dallemex.Meldung.Stil.Achtung, Dallemex.Meldung.Buttons.OK, Dallemex.Meldung.ButtonDefault.Button1, "Fehler", "", False, "", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Wurzelpfad Nothing empties the bins of all drives. Optionen goes into the window-handle
    ''' argument, not into the flags.
    ''' </summary>
    Public Shared Sub Papierkorb(Optional ByVal ZeigeDialog As Boolean = True)
        Dim Wurzelpfad As String
        Dim Optionen As Integer

        If ZeigeDialog Then

            Wurzelpfad = Nothing
            Optionen = 0
            
            clsSafeNativeMethods.SHEmptyRecycleBin(Optionen, Wurzelpfad, clsSafeNativeMethods.UserInterface_NOCONFIRMATION) 'no confirmation dialog shown, progress dialog displayed, sound played
            ' Refreshes the recycle bin icon so it shows the emptied state.
            clsSafeNativeMethods.SHUpdateRecycleBinIcon()
        Else
            Wurzelpfad = Nothing
            Optionen = 0
            clsSafeNativeMethods.SHEmptyRecycleBin(Optionen, Wurzelpfad, clsSafeNativeMethods.UserInterface_NOCONFIRMATION Or clsSafeNativeMethods.UserInterface_NOPROGRESS Or clsSafeNativeMethods.UserInterface_NOSOUND) 'no confirmation dialog shown, no sound played, no progress dialog displayed
            clsSafeNativeMethods.SHUpdateRecycleBinIcon()
        End If

      
    End Sub

#End Region
End Class
