<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAlive As System.Windows.Forms.CheckBox
    Friend WithEvents btnFind1 As System.Windows.Forms.Button
    Friend WithEvents lblFile1 As System.Windows.Forms.Label
    Friend WithEvents txtFirst As System.Windows.Forms.TextBox
    Friend WithEvents txtLast As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnReset1 As System.Windows.Forms.Button
    Friend WithEvents cboMarriages As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rboAffected As System.Windows.Forms.RadioButton
    Friend WithEvents rboCarrier As System.Windows.Forms.RadioButton
    Friend WithEvents rboHealth As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudYShift As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboConFamilies As System.Windows.Forms.ComboBox
    Friend WithEvents rboGreen As System.Windows.Forms.RadioButton
    Friend WithEvents rboRed As System.Windows.Forms.RadioButton
    Friend WithEvents rboBlue As System.Windows.Forms.RadioButton
    Friend WithEvents rboBlack As System.Windows.Forms.RadioButton
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnReset2 As System.Windows.Forms.Button
    Friend WithEvents btnFind2 As System.Windows.Forms.Button
    Friend WithEvents lblFile2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdate))
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.chkAlive = New System.Windows.Forms.CheckBox()
		Me.btnFind1 = New System.Windows.Forms.Button()
		Me.lblFile1 = New System.Windows.Forms.Label()
		Me.txtFirst = New System.Windows.Forms.TextBox()
		Me.txtLast = New System.Windows.Forms.TextBox()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnReset1 = New System.Windows.Forms.Button()
		Me.cboMarriages = New System.Windows.Forms.ComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btnReset2 = New System.Windows.Forms.Button()
		Me.btnFind2 = New System.Windows.Forms.Button()
		Me.lblFile2 = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.nudYShift = New System.Windows.Forms.NumericUpDown()
		Me.cboConFamilies = New System.Windows.Forms.ComboBox()
		Me.rboGreen = New System.Windows.Forms.RadioButton()
		Me.rboRed = New System.Windows.Forms.RadioButton()
		Me.rboBlue = New System.Windows.Forms.RadioButton()
		Me.rboBlack = New System.Windows.Forms.RadioButton()
		Me.rboHealth = New System.Windows.Forms.RadioButton()
		Me.rboCarrier = New System.Windows.Forms.RadioButton()
		Me.rboAffected = New System.Windows.Forms.RadioButton()
		Me.btnAccept = New System.Windows.Forms.Button()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.nudYShift, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(80, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "First name."
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 48)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 16)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Last name."
		'
		'chkAlive
		'
		Me.chkAlive.Checked = true
		Me.chkAlive.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAlive.Location = New System.Drawing.Point(16, 88)
		Me.chkAlive.Name = "chkAlive"
		Me.chkAlive.Size = New System.Drawing.Size(56, 16)
		Me.chkAlive.TabIndex = 2
		Me.chkAlive.Text = "Alive."
		'
		'btnFind1
		'
		Me.btnFind1.Location = New System.Drawing.Point(8, 160)
		Me.btnFind1.Name = "btnFind1"
		Me.btnFind1.Size = New System.Drawing.Size(56, 24)
		Me.btnFind1.TabIndex = 4
		Me.btnFind1.Text = "File 1"
		'
		'lblFile1
		'
		Me.lblFile1.Location = New System.Drawing.Point(72, 160)
		Me.lblFile1.Name = "lblFile1"
		Me.lblFile1.Size = New System.Drawing.Size(200, 24)
		Me.lblFile1.TabIndex = 5
		Me.lblFile1.Text = "Get SNP data file."
		Me.lblFile1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtFirst
		'
		Me.txtFirst.Location = New System.Drawing.Point(88, 16)
		Me.txtFirst.Name = "txtFirst"
		Me.txtFirst.Size = New System.Drawing.Size(240, 20)
		Me.txtFirst.TabIndex = 6
		'
		'txtLast
		'
		Me.txtLast.Location = New System.Drawing.Point(88, 48)
		Me.txtLast.Name = "txtLast"
		Me.txtLast.Size = New System.Drawing.Size(240, 20)
		Me.txtLast.TabIndex = 7
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.No
		Me.btnCancel.Location = New System.Drawing.Point(208, 348)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(64, 24)
		Me.btnCancel.TabIndex = 8
		Me.btnCancel.Text = "Cancel"
		'
		'btnReset1
		'
		Me.btnReset1.Location = New System.Drawing.Point(280, 160)
		Me.btnReset1.Name = "btnReset1"
		Me.btnReset1.Size = New System.Drawing.Size(56, 24)
		Me.btnReset1.TabIndex = 10
		Me.btnReset1.Text = "Reset"
		Me.btnReset1.Visible = false
		'
		'cboMarriages
		'
		Me.cboMarriages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboMarriages.Location = New System.Drawing.Point(184, 120)
		Me.cboMarriages.Name = "cboMarriages"
		Me.cboMarriages.Size = New System.Drawing.Size(80, 21)
		Me.cboMarriages.TabIndex = 11
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(72, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(96, 24)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Marriages:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.btnReset2)
		Me.GroupBox1.Controls.Add(Me.btnFind2)
		Me.GroupBox1.Controls.Add(Me.lblFile2)
		Me.GroupBox1.Controls.Add(Me.GroupBox2)
		Me.GroupBox1.Controls.Add(Me.rboHealth)
		Me.GroupBox1.Controls.Add(Me.rboCarrier)
		Me.GroupBox1.Controls.Add(Me.rboAffected)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.cboMarriages)
		Me.GroupBox1.Controls.Add(Me.btnReset1)
		Me.GroupBox1.Controls.Add(Me.btnFind1)
		Me.GroupBox1.Controls.Add(Me.lblFile1)
		Me.GroupBox1.Controls.Add(Me.chkAlive)
		Me.GroupBox1.Controls.Add(Me.txtLast)
		Me.GroupBox1.Controls.Add(Me.txtFirst)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(344, 334)
		Me.GroupBox1.TabIndex = 13
		Me.GroupBox1.TabStop = false
		'
		'btnReset2
		'
		Me.btnReset2.Location = New System.Drawing.Point(278, 190)
		Me.btnReset2.Name = "btnReset2"
		Me.btnReset2.Size = New System.Drawing.Size(56, 24)
		Me.btnReset2.TabIndex = 20
		Me.btnReset2.Text = "Reset"
		Me.btnReset2.Visible = false
		'
		'btnFind2
		'
		Me.btnFind2.Location = New System.Drawing.Point(6, 190)
		Me.btnFind2.Name = "btnFind2"
		Me.btnFind2.Size = New System.Drawing.Size(56, 24)
		Me.btnFind2.TabIndex = 18
		Me.btnFind2.Text = "File 2"
		'
		'lblFile2
		'
		Me.lblFile2.Location = New System.Drawing.Point(70, 190)
		Me.lblFile2.Name = "lblFile2"
		Me.lblFile2.Size = New System.Drawing.Size(200, 24)
		Me.lblFile2.TabIndex = 19
		Me.lblFile2.Text = "Get SNP data file."
		Me.lblFile2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label5)
		Me.GroupBox2.Controls.Add(Me.nudYShift)
		Me.GroupBox2.Controls.Add(Me.cboConFamilies)
		Me.GroupBox2.Controls.Add(Me.rboGreen)
		Me.GroupBox2.Controls.Add(Me.rboRed)
		Me.GroupBox2.Controls.Add(Me.rboBlue)
		Me.GroupBox2.Controls.Add(Me.rboBlack)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 220)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(328, 104)
		Me.GroupBox2.TabIndex = 17
		Me.GroupBox2.TabStop = false
		Me.GroupBox2.Text = "Consanguineous line."
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 56)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(168, 40)
		Me.Label5.TabIndex = 14
		Me.Label5.Text = "Vertical adjustment for selected family."
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'nudYShift
		'
		Me.nudYShift.Location = New System.Drawing.Point(280, 64)
		Me.nudYShift.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
		Me.nudYShift.Minimum = New Decimal(New Integer() {15, 0, 0, -2147483648})
		Me.nudYShift.Name = "nudYShift"
		Me.nudYShift.Size = New System.Drawing.Size(40, 20)
		Me.nudYShift.TabIndex = 13
		'
		'cboConFamilies
		'
		Me.cboConFamilies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboConFamilies.Location = New System.Drawing.Point(184, 64)
		Me.cboConFamilies.Name = "cboConFamilies"
		Me.cboConFamilies.Size = New System.Drawing.Size(88, 21)
		Me.cboConFamilies.TabIndex = 12
		'
		'rboGreen
		'
		Me.rboGreen.Location = New System.Drawing.Point(248, 24)
		Me.rboGreen.Name = "rboGreen"
		Me.rboGreen.Size = New System.Drawing.Size(72, 16)
		Me.rboGreen.TabIndex = 11
		Me.rboGreen.Text = "Green."
		'
		'rboRed
		'
		Me.rboRed.Location = New System.Drawing.Point(168, 24)
		Me.rboRed.Name = "rboRed"
		Me.rboRed.Size = New System.Drawing.Size(48, 16)
		Me.rboRed.TabIndex = 10
		Me.rboRed.Text = "Red."
		'
		'rboBlue
		'
		Me.rboBlue.Location = New System.Drawing.Point(88, 24)
		Me.rboBlue.Name = "rboBlue"
		Me.rboBlue.Size = New System.Drawing.Size(48, 16)
		Me.rboBlue.TabIndex = 9
		Me.rboBlue.Text = "Blue."
		'
		'rboBlack
		'
		Me.rboBlack.Checked = true
		Me.rboBlack.Location = New System.Drawing.Point(8, 24)
		Me.rboBlack.Name = "rboBlack"
		Me.rboBlack.Size = New System.Drawing.Size(56, 16)
		Me.rboBlack.TabIndex = 8
		Me.rboBlack.TabStop = true
		Me.rboBlack.Text = "Black."
		'
		'rboHealth
		'
		Me.rboHealth.Checked = true
		Me.rboHealth.Location = New System.Drawing.Point(256, 88)
		Me.rboHealth.Name = "rboHealth"
		Me.rboHealth.Size = New System.Drawing.Size(64, 16)
		Me.rboHealth.TabIndex = 16
		Me.rboHealth.TabStop = true
		Me.rboHealth.Text = "Health."
		'
		'rboCarrier
		'
		Me.rboCarrier.Location = New System.Drawing.Point(176, 88)
		Me.rboCarrier.Name = "rboCarrier"
		Me.rboCarrier.Size = New System.Drawing.Size(72, 16)
		Me.rboCarrier.TabIndex = 15
		Me.rboCarrier.Text = "Carrier."
		'
		'rboAffected
		'
		Me.rboAffected.Location = New System.Drawing.Point(88, 88)
		Me.rboAffected.Name = "rboAffected"
		Me.rboAffected.Size = New System.Drawing.Size(72, 16)
		Me.rboAffected.TabIndex = 14
		Me.rboAffected.Text = "Affected."
		'
		'btnAccept
		'
		Me.btnAccept.DialogResult = System.Windows.Forms.DialogResult.Yes
		Me.btnAccept.Location = New System.Drawing.Point(280, 348)
		Me.btnAccept.Name = "btnAccept"
		Me.btnAccept.Size = New System.Drawing.Size(64, 24)
		Me.btnAccept.TabIndex = 14
		Me.btnAccept.Text = "Accept"
		'
		'frmUpdate
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(354, 378)
		Me.Controls.Add(Me.btnAccept)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmUpdate"
		Me.Text = "Edit details"
		Me.GroupBox1.ResumeLayout(false)
		Me.GroupBox1.PerformLayout
		Me.GroupBox2.ResumeLayout(false)
		CType(Me.nudYShift, System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

	End Sub

End Class
