''' <summary>
''' Fills the version and licence placeholders in its labels on load, showing the register and order
''' buttons only when the settings hold no username. The register button sets DoRegister before
''' closing through the OK button, so a caller can read DoRegister once the dialog returns.
''' </summary>
Public Class DlgAbout

    Private mDoRegister As Boolean = False
    Public ReadOnly Property DoRegister() As Boolean
        Get
            Return mDoRegister
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DlgAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lblText.Text = Replace(Me.lblText.Text, "#version#", MyFileVersion)
        ' An empty username counts as unregistered, so the licence label stays hidden.
        If s.Username.Length = 0 Then
            btnRegister.Visible = True
            btnOrderNow.Visible = True
        Else
            Me.lblLicense.Text = Replace(Me.lblLicense.Text, "#username#", s.Username)
            lblLicense.Visible = True
        End If

        CompileLinkLabel(lblWebsite, lblWebsite.Text)
        CompileLinkLabel(lblSupport, lblSupport.Text)
        CompileLinkLabel(lblContact, lblContact.Text)

    End Sub

    ''' <summary>
    ''' Field initializers run during construction, so s is ready before Load fires.
    ''' </summary>
    Private s As Settings = Settings.getInstance
    Private Sub btnOrderNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderNow.Click
        Process.Start(ModShared.ORDER_NOW_URL)
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        mDoRegister = True
        ' Setting the flag first means it is already set when the OK handler closes the dialog.
        Me.OK_Button.PerformClick()
    End Sub

    Private Sub lblContact_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblContact.LinkClicked, lblSupport.LinkClicked, lblWebsite.LinkClicked

        ' One handler serves all three link labels, starting whatever the clicked link's data
        ' holds.
        Process.Start(New ProcessStartInfo(e.Link.LinkData.ToString))

    End Sub

End Class
