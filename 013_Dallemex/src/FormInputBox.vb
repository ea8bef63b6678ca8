''' <summary>
''' The input dialog of Meldung.MyInputBox: Prompt above the TextBox; OK hands the text to the
''' shared Meldung.InputBoxReturn (Abbrechen leaves "").
''' </summary>
Public Class FormInputBox
    Inherits Form
    Friend WithEvents Prompt As New Label With {.Location = New Point(12, 12), .Size = New Size(360, 40)}
    Friend WithEvents TextBox As New TextBox With {.Location = New Point(12, 58), .Width = 360}
    ''' <summary>
    ''' The button's DialogResult closes the modal dialog with OK without any click handler, and
    ''' FormClosing then reads that result.
    ''' </summary>
    Friend WithEvents ButtonOK As New Button With {.Text = "OK", .Location = New Point(216, 92), .DialogResult = DialogResult.OK}
    Friend WithEvents ButtonAbbrechen As New Button With {.Text = "Abbrechen", .Location = New Point(297, 92), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        ClientSize = New Size(384, 127)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ' Enter presses OK through AcceptButton, and Escape presses Abbrechen through
        ' CancelButton.
        AcceptButton = ButtonOK
        CancelButton = ButtonAbbrechen
        Controls.AddRange(New Control() {Prompt, TextBox, ButtonOK, ButtonAbbrechen})
    End Sub

    Private Sub FormInputBox_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every way of closing, so the title bar's close box and Escape also give "",
        ' and only OK hands over the typed text.
        Meldung.InputBoxReturn = If(DialogResult = DialogResult.OK, TextBox.Text, "")
    End Sub
End Class
