<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgCustom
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
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.nudLeft = New System.Windows.Forms.NumericUpDown()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.nudTop = New System.Windows.Forms.NumericUpDown()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLeft
        '
        Me.lblLeft.AutoSize = True
        Me.lblLeft.Location = New System.Drawing.Point(12, 14)
        Me.lblLeft.Size = New System.Drawing.Size(90, 13)
        Me.lblLeft.Text = "Left:"
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.TabIndex = 0
        '
        'nudLeft
        '
        Me.nudLeft.Location = New System.Drawing.Point(150, 12)
        Me.nudLeft.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudLeft.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudLeft.Size = New System.Drawing.Size(80, 20)
        Me.nudLeft.Name = "nudLeft"
        Me.nudLeft.TabIndex = 1
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.Location = New System.Drawing.Point(12, 40)
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.Text = "Top:"
        Me.lblTop.Name = "lblTop"
        Me.lblTop.TabIndex = 2
        '
        'nudTop
        '
        Me.nudTop.Location = New System.Drawing.Point(150, 38)
        Me.nudTop.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudTop.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudTop.Size = New System.Drawing.Size(80, 20)
        Me.nudTop.Name = "nudTop"
        Me.nudTop.TabIndex = 3
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(12, 66)
        Me.lblWidth.Size = New System.Drawing.Size(90, 13)
        Me.lblWidth.Text = "Width (0 = own width):"
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.TabIndex = 4
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(150, 64)
        Me.nudWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudWidth.Size = New System.Drawing.Size(80, 20)
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.TabIndex = 5
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(12, 92)
        Me.lblHeight.Size = New System.Drawing.Size(90, 13)
        Me.lblHeight.Text = "Height (0 = own height):"
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.TabIndex = 6
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(150, 90)
        Me.nudHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeight.Size = New System.Drawing.Size(80, 20)
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.TabIndex = 7
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(98, 135)
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.TabIndex = 8
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(171, 135)
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabIndex = 9
        '
        'DlgCustom
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 170)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.nudTop)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.nudLeft)
        Me.Controls.Add(Me.lblLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgCustom"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Position"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents nudLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents nudTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
