''' <summary>
''' The registration dialog of Registrierung.Show: name and unlock code. OK answers OK only when
''' Registrierung.Freischalten accepts the code, else Abort; the link opens the order page.
''' </summary>
Public Class Freischaltung
    Inherits Form
    Friend Programm As New Label With {.Location = New Point(12, 12), .AutoSize = True, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
    ''' <summary>
    ''' The hidden label carries the GUID text that goes to Freischalten. It is never shown.
    ''' </summary>
    Friend ProgrammGUID As New Label With {.Visible = False}
    Friend LabelName As New Label With {.Text = "Name:", .Location = New Point(12, 45), .AutoSize = True}
    Friend Benutzer As New TextBox With {.Location = New Point(120, 42), .Width = 250}
    Friend LabelCode As New Label With {.Text = "Freischaltcode:", .Location = New Point(12, 75), .AutoSize = True}
    Friend Freischaltcode As New TextBox With {.Location = New Point(120, 72), .Width = 250}
    Friend WithEvents BestellURL As New LinkLabel With {.Text = "Freischaltcode bestellen", .Location = New Point(12, 110), .AutoSize = True}
    ''' <summary>
    ''' OK has no DialogResult of its own, so the dialog stays open until ButtonOK_Click sets one.
    ''' Enter still runs it through AcceptButton.
    ''' </summary>
    Friend WithEvents ButtonOK As New Button With {.Text = "OK", .Location = New Point(214, 105)}
    Friend WithEvents ButtonAbbrechen As New Button With {.Text = "Abbrechen", .Location = New Point(295, 105), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Freischaltung"
        ClientSize = New Size(384, 140)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = ButtonOK
        CancelButton = ButtonAbbrechen
        Controls.AddRange(New Control() {Programm, ProgrammGUID, LabelName, Benutzer, LabelCode, Freischaltcode, BestellURL, ButtonOK, ButtonAbbrechen})
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        ' Starts as False so that an exception from Freischalten leaves the code rejected.
        Dim Freigeschaltet As Boolean = False
        Try
            Freigeschaltet = Registrierung.Freischalten(Programm.Text, ProgrammGUID.Text, Benutzer.Text, Freischaltcode.Text)
        Catch ex As Exception
            ' A code that is no number is a wrong code.
        End Try
        ' Setting DialogResult closes the modal dialog. Abort lets the caller tell a rejected code
        ' apart from Cancel, which Abbrechen gives.
        DialogResult = If(Freigeschaltet, DialogResult.OK, DialogResult.Abort)
    End Sub

    Private Sub BestellURL_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles BestellURL.LinkClicked
        ' The target is the link's LinkData, not its displayed text.
        MyRuntimes.Autostart(CStr(e.Link.LinkData))
    End Sub
End Class
