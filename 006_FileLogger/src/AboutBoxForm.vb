Public NotInheritable Class AboutBoxForm

    Private formstart As Boolean

    Public Sub New()
        Me.InitializeComponent()
    End Sub

#Region "Formload / Formstart"
    ''' <summary>
    ''' Processes pending events once, on the first activation after each load.
    ''' </summary>
    Private Sub AboutBoxForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If formstart = False Then
            formstart = True
            Doevent(0)
        End If
    End Sub
#End Region

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ApplicationTitle As String

        ' Re-arms the first-activation step whenever the form is loaded again.
        formstart = False

        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.ProductName
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelDescription.Text = My.Application.Info.Description
        Me.LabelVersion.Text = "Version " & Application.ProductVersion
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        ' Shows the licence holder registered for "FileLogger" under myGUID.
        Lizenz.Text = Dallemex.Registrierung.User("FileLogger", myGUID)
    End Sub

End Class
