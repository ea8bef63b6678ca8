Imports System.Runtime.InteropServices
''' <summary>
''' Wraps the shell32 SHGetFileInfo call to read a file's type name and its small or large icon from
''' a path.
''' </summary>
Public Class DateiInfo

    Private Const SHGFI_TYPENAME As Integer = &H400
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    ''' <summary>
    ''' The value is zero, so it adds no bit and only means the default large size when combined
    ''' with SHGFI_ICON.
    ''' </summary>
    Private Const SHGFI_LARGEICON As Integer = 0 ' 'subjected to SHGFI_ICON 
    Private Const MAX_PATH As Integer = 260

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SHFILEINFO
        Public hIcon As IntPtr   ' : icon
        Public iIcon As Integer   ' : icoIndex
        Public dwAttributes As Integer   ' : SFGAO_
        ''' <summary>
        ''' The fixed array sizes must match the native structure so that Marshal.SizeOf yields the
        ''' cbFileInfo byte count the call expects.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_PATH)> _
        Public szDisplayName() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=80)> _
        Public szTypeName() As Char  '  return type

    End Structure

    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias _
        "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, _
                         ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, _
                         ByVal uFlags As Integer) As Integer

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' The clone is made before DestroyIcon runs, so the returned Icon does not depend on the shell
    ''' handle that is then released.
    ''' </summary>
    Private Shared Function IconKopie(ByVal hIcon As IntPtr) As Icon
        Dim ico As Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), Icon)
        DestroyIcon(hIcon)
        Return ico
    End Function

    Public Shared Function Typ(ByVal Datei As String) As String
        Dim shfi As SHFILEINFO = New SHFILEINFO()
        SHGetFileInfo(Datei, 0, shfi, Marshal.SizeOf(shfi), _
                      SHGFI_TYPENAME)
        ' The buffer is NUL-padded, so splitting on Chr(0) keeps only the text before the first
        ' terminator, e.g. "ABC" plus zeros gives "ABC".
        Return New String(shfi.szTypeName).Split(Chr(0))(0)
    End Function

    Public Shared Function SmallIcon(ByVal Datei As String) As Icon
        Dim shfi As SHFILEINFO = New SHFILEINFO()
        SHGetFileInfo(Datei, 0, shfi, Marshal.SizeOf(shfi), _
                      SHGFI_SMALLICON Or SHGFI_ICON)
        ' IconKopie destroys this handle after copying it.
        Return IconKopie(shfi.hIcon)
    End Function

    Public Shared Function LargeIcon(ByVal Datei As String) As Icon
        Dim shfi As SHFILEINFO = New SHFILEINFO()
        SHGetFileInfo(Datei, 0, shfi, Marshal.SizeOf(shfi), _
                      SHGFI_LARGEICON Or SHGFI_ICON)
        Return IconKopie(shfi.hIcon)

    End Function

End Class
