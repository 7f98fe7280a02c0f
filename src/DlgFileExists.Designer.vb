<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgFileExists
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRename = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOverwrite = New System.Windows.Forms.Button
        Me.picNew = New System.Windows.Forms.PictureBox
        Me.picOld = New System.Windows.Forms.PictureBox
        Me.lblErrorMessage = New System.Windows.Forms.Label
        Me.grpOld = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnAutoSkip = New System.Windows.Forms.Button
        Me.btnAutoOverwrite = New System.Windows.Forms.Button
        Me.btnAutoRename = New System.Windows.Forms.Button
        CType(Me.picNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOld.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.Location = New System.Drawing.Point(6, 17)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(95, 23)
        Me.btnRename.TabIndex = 0
        Me.btnRename.Text = "Rename"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(208, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Skip"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOverwrite
        '
        Me.btnOverwrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOverwrite.Location = New System.Drawing.Point(107, 17)
        Me.btnOverwrite.Name = "btnOverwrite"
        Me.btnOverwrite.Size = New System.Drawing.Size(95, 23)
        Me.btnOverwrite.TabIndex = 2
        Me.btnOverwrite.Text = "Overwrite"
        Me.btnOverwrite.UseVisualStyleBackColor = True
        '
        'picNew
        '
        Me.picNew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picNew.Location = New System.Drawing.Point(15, 25)
        Me.picNew.Name = "picNew"
        Me.picNew.Size = New System.Drawing.Size(280, 210)
        Me.picNew.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNew.TabIndex = 3
        Me.picNew.TabStop = False
        '
        'picOld
        '
        Me.picOld.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picOld.Location = New System.Drawing.Point(15, 25)
        Me.picOld.Name = "picOld"
        Me.picOld.Size = New System.Drawing.Size(280, 210)
        Me.picOld.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picOld.TabIndex = 4
        Me.picOld.TabStop = False
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.AutoSize = True
        Me.lblErrorMessage.Location = New System.Drawing.Point(240, -7)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(111, 13)
        Me.lblErrorMessage.TabIndex = 8
        Me.lblErrorMessage.Text = "Preview Not Available"
        Me.lblErrorMessage.Visible = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.picOld)
        Me.grpOld.Location = New System.Drawing.Point(13, 21)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(310, 250)
        Me.grpOld.TabIndex = 9
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "This Is The File That Already Exists:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.picNew)
        Me.GroupBox2.Location = New System.Drawing.Point(338, 21)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(310, 250)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "This Is The File That You Want To Add:"
        '
        'grpButtons
        '
        Me.grpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpButtons.Controls.Add(Me.btnCancel)
        Me.grpButtons.Controls.Add(Me.btnRename)
        Me.grpButtons.Controls.Add(Me.btnOverwrite)
        Me.grpButtons.Location = New System.Drawing.Point(338, 289)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(310, 47)
        Me.grpButtons.TabIndex = 11
        Me.grpButtons.TabStop = False
        Me.grpButtons.Text = "Perform This Action:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAutoSkip)
        Me.GroupBox1.Controls.Add(Me.btnAutoOverwrite)
        Me.GroupBox1.Controls.Add(Me.btnAutoRename)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 289)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 47)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Do Not Ask This Question Again:"
        '
        'btnAutoSkip
        '
        Me.btnAutoSkip.Location = New System.Drawing.Point(210, 17)
        Me.btnAutoSkip.Name = "btnAutoSkip"
        Me.btnAutoSkip.Size = New System.Drawing.Size(95, 23)
        Me.btnAutoSkip.TabIndex = 2
        Me.btnAutoSkip.Text = "Auto Skip"
        Me.btnAutoSkip.UseVisualStyleBackColor = True
        '
        'btnAutoOverwrite
        '
        Me.btnAutoOverwrite.Location = New System.Drawing.Point(109, 17)
        Me.btnAutoOverwrite.Name = "btnAutoOverwrite"
        Me.btnAutoOverwrite.Size = New System.Drawing.Size(95, 23)
        Me.btnAutoOverwrite.TabIndex = 1
        Me.btnAutoOverwrite.Text = "Auto Overwrite"
        Me.btnAutoOverwrite.UseVisualStyleBackColor = True
        '
        'btnAutoRename
        '
        Me.btnAutoRename.Location = New System.Drawing.Point(6, 17)
        Me.btnAutoRename.Name = "btnAutoRename"
        Me.btnAutoRename.Size = New System.Drawing.Size(95, 23)
        Me.btnAutoRename.TabIndex = 0
        Me.btnAutoRename.Text = "Auto Rename"
        Me.btnAutoRename.UseVisualStyleBackColor = True
        '
        'DlgFileExists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 357)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpOld)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgFileExists"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File Already Exists"
        CType(Me.picNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOld.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpButtons.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOverwrite As System.Windows.Forms.Button
    Friend WithEvents picNew As System.Windows.Forms.PictureBox
    Friend WithEvents picOld As System.Windows.Forms.PictureBox
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents grpOld As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAutoSkip As System.Windows.Forms.Button
    Friend WithEvents btnAutoOverwrite As System.Windows.Forms.Button
    Friend WithEvents btnAutoRename As System.Windows.Forms.Button
End Class
