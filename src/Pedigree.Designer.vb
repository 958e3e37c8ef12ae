Partial Class Pedigree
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
    Friend WithEvents gbPed As System.Windows.Forms.GroupBox
    Friend WithEvents gpAdd As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents rboFounder As System.Windows.Forms.RadioButton
    Friend WithEvents rboChild As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pPedigree As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboParents As System.Windows.Forms.ComboBox
    Friend WithEvents gbStatus As System.Windows.Forms.GroupBox
    Friend WithEvents ckAffected As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlive As System.Windows.Forms.CheckBox
    Friend WithEvents gbGender As System.Windows.Forms.GroupBox
    Friend WithEvents rbMale As System.Windows.Forms.RadioButton
    Friend WithEvents rbfemale As System.Windows.Forms.RadioButton
    Friend WithEvents cboMale As System.Windows.Forms.ComboBox
    Friend WithEvents cboFemale As System.Windows.Forms.ComboBox
    Friend WithEvents ckCon As System.Windows.Forms.CheckBox
    Friend WithEvents nudScale As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents sfRawData As System.Windows.Forms.SaveFileDialog
    Friend WithEvents rboReMarriage As System.Windows.Forms.RadioButton
    Friend WithEvents rboNewFamily As System.Windows.Forms.RadioButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents muiImage As System.Windows.Forms.MenuItem
    Friend WithEvents mniDiscard As System.Windows.Forms.MenuItem
    Friend WithEvents mniSave As System.Windows.Forms.MenuItem
    Friend WithEvents mniAffected As System.Windows.Forms.MenuItem
    Friend WithEvents mniCarrier As System.Windows.Forms.MenuItem
    Friend WithEvents mniBoth As System.Windows.Forms.MenuItem
    Friend WithEvents mniNeither As System.Windows.Forms.MenuItem
    Friend WithEvents mniPatientNames As System.Windows.Forms.MenuItem
    Friend WithEvents mniPatientID As System.Windows.Forms.MenuItem
    Friend WithEvents mniAffectedAndCarrier As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Pedigree))
        Me.gbPed = New System.Windows.Forms.GroupBox
        Me.pPedigree = New System.Windows.Forms.PictureBox
        Me.gpAdd = New System.Windows.Forms.GroupBox
        Me.rboNewFamily = New System.Windows.Forms.RadioButton
        Me.rboReMarriage = New System.Windows.Forms.RadioButton
        Me.btnDelete = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.nudScale = New System.Windows.Forms.NumericUpDown
        Me.ckCon = New System.Windows.Forms.CheckBox
        Me.cboFemale = New System.Windows.Forms.ComboBox
        Me.gbGender = New System.Windows.Forms.GroupBox
        Me.rbfemale = New System.Windows.Forms.RadioButton
        Me.rbMale = New System.Windows.Forms.RadioButton
        Me.gbStatus = New System.Windows.Forms.GroupBox
        Me.ckAffected = New System.Windows.Forms.CheckBox
        Me.chkAlive = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboMale = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboParents = New System.Windows.Forms.ComboBox
        Me.rboChild = New System.Windows.Forms.RadioButton
        Me.rboFounder = New System.Windows.Forms.RadioButton
        Me.btnAdd = New System.Windows.Forms.Button
        Me.sfRawData = New System.Windows.Forms.SaveFileDialog
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.muiImage = New System.Windows.Forms.MenuItem
        Me.mniSave = New System.Windows.Forms.MenuItem
        Me.mniDiscard = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mniPatientNames = New System.Windows.Forms.MenuItem
        Me.mniPatientID = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mniAffected = New System.Windows.Forms.MenuItem
        Me.mniCarrier = New System.Windows.Forms.MenuItem
        Me.mniBoth = New System.Windows.Forms.MenuItem
        Me.mniAffectedAndCarrier = New System.Windows.Forms.MenuItem
        Me.mniNeither = New System.Windows.Forms.MenuItem
        Me.gbPed.SuspendLayout()
        Me.gpAdd.SuspendLayout()
        CType(Me.nudScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGender.SuspendLayout()
        Me.gbStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPed
        '
        Me.gbPed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPed.Controls.Add(Me.pPedigree)
        Me.gbPed.Location = New System.Drawing.Point(8, 8)
        Me.gbPed.Name = "gbPed"
        Me.gbPed.Size = New System.Drawing.Size(1012, 296)
        Me.gbPed.TabIndex = 0
        Me.gbPed.TabStop = False
        Me.gbPed.Text = "Pedigree Drawer"
        '
        'pPedigree
        '
        Me.pPedigree.BackColor = System.Drawing.SystemColors.Control
        Me.pPedigree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pPedigree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pPedigree.Location = New System.Drawing.Point(3, 16)
        Me.pPedigree.Name = "pPedigree"
        Me.pPedigree.Size = New System.Drawing.Size(1006, 277)
        Me.pPedigree.TabIndex = 0
        Me.pPedigree.TabStop = False
        '
        'gpAdd
        '
        Me.gpAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpAdd.Controls.Add(Me.rboNewFamily)
        Me.gpAdd.Controls.Add(Me.rboReMarriage)
        Me.gpAdd.Controls.Add(Me.btnDelete)
        Me.gpAdd.Controls.Add(Me.Label3)
        Me.gpAdd.Controls.Add(Me.nudScale)
        Me.gpAdd.Controls.Add(Me.ckCon)
        Me.gpAdd.Controls.Add(Me.cboFemale)
        Me.gpAdd.Controls.Add(Me.gbGender)
        Me.gpAdd.Controls.Add(Me.gbStatus)
        Me.gpAdd.Controls.Add(Me.Label2)
        Me.gpAdd.Controls.Add(Me.cboMale)
        Me.gpAdd.Controls.Add(Me.Label1)
        Me.gpAdd.Controls.Add(Me.cboParents)
        Me.gpAdd.Controls.Add(Me.rboChild)
        Me.gpAdd.Controls.Add(Me.rboFounder)
        Me.gpAdd.Controls.Add(Me.btnAdd)
        Me.gpAdd.Location = New System.Drawing.Point(8, 304)
        Me.gpAdd.Name = "gpAdd"
        Me.gpAdd.Size = New System.Drawing.Size(1012, 120)
        Me.gpAdd.TabIndex = 1
        Me.gpAdd.TabStop = False
        Me.gpAdd.Text = "Add."
        '
        'rboNewFamily
        '
        Me.rboNewFamily.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rboNewFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.rboNewFamily.Location = New System.Drawing.Point(452, 96)
        Me.rboNewFamily.Name = "rboNewFamily"
        Me.rboNewFamily.Size = New System.Drawing.Size(104, 16)
        Me.rboNewFamily.TabIndex = 21
        Me.rboNewFamily.Text = "New family."
        '
        'rboReMarriage
        '
        Me.rboReMarriage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rboReMarriage.Location = New System.Drawing.Point(452, 48)
        Me.rboReMarriage.Name = "rboReMarriage"
        Me.rboReMarriage.Size = New System.Drawing.Size(104, 16)
        Me.rboReMarriage.TabIndex = 20
        Me.rboReMarriage.Text = "Remarriage."
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(932, 40)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 24)
        Me.btnDelete.TabIndex = 17
        Me.btnDelete.Text = "Delete last"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(268, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 24)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Scale."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudScale
        '
        Me.nudScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudScale.Location = New System.Drawing.Point(268, 80)
        Me.nudScale.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudScale.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudScale.Name = "nudScale"
        Me.nudScale.Size = New System.Drawing.Size(48, 20)
        Me.nudScale.TabIndex = 15
        Me.nudScale.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ckCon
        '
        Me.ckCon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckCon.Enabled = False
        Me.ckCon.Location = New System.Drawing.Point(524, 24)
        Me.ckCon.Name = "ckCon"
        Me.ckCon.Size = New System.Drawing.Size(112, 16)
        Me.ckCon.TabIndex = 14
        Me.ckCon.Text = "Consangineous."
        '
        'cboFemale
        '
        Me.cboFemale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFemale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFemale.Enabled = False
        Me.cboFemale.Location = New System.Drawing.Point(868, 40)
        Me.cboFemale.Name = "cboFemale"
        Me.cboFemale.Size = New System.Drawing.Size(56, 21)
        Me.cboFemale.TabIndex = 13
        '
        'gbGender
        '
        Me.gbGender.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbGender.Controls.Add(Me.rbfemale)
        Me.gbGender.Controls.Add(Me.rbMale)
        Me.gbGender.Location = New System.Drawing.Point(636, 16)
        Me.gbGender.Name = "gbGender"
        Me.gbGender.Size = New System.Drawing.Size(96, 96)
        Me.gbGender.TabIndex = 12
        Me.gbGender.TabStop = False
        Me.gbGender.Text = "Gender."
        '
        'rbfemale
        '
        Me.rbfemale.Enabled = False
        Me.rbfemale.Location = New System.Drawing.Point(16, 64)
        Me.rbfemale.Name = "rbfemale"
        Me.rbfemale.Size = New System.Drawing.Size(72, 16)
        Me.rbfemale.TabIndex = 1
        Me.rbfemale.Text = "Female."
        '
        'rbMale
        '
        Me.rbMale.Enabled = False
        Me.rbMale.Location = New System.Drawing.Point(16, 32)
        Me.rbMale.Name = "rbMale"
        Me.rbMale.Size = New System.Drawing.Size(72, 16)
        Me.rbMale.TabIndex = 0
        Me.rbMale.Text = "Male."
        '
        'gbStatus
        '
        Me.gbStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbStatus.Controls.Add(Me.ckAffected)
        Me.gbStatus.Controls.Add(Me.chkAlive)
        Me.gbStatus.Location = New System.Drawing.Point(332, 16)
        Me.gbStatus.Name = "gbStatus"
        Me.gbStatus.Size = New System.Drawing.Size(96, 96)
        Me.gbStatus.TabIndex = 11
        Me.gbStatus.TabStop = False
        Me.gbStatus.Text = "Status."
        '
        'ckAffected
        '
        Me.ckAffected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckAffected.Location = New System.Drawing.Point(16, 64)
        Me.ckAffected.Name = "ckAffected"
        Me.ckAffected.Size = New System.Drawing.Size(72, 16)
        Me.ckAffected.TabIndex = 13
        Me.ckAffected.Text = "Affected."
        '
        'chkAlive
        '
        Me.chkAlive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAlive.Checked = True
        Me.chkAlive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlive.Location = New System.Drawing.Point(16, 32)
        Me.chkAlive.Name = "chkAlive"
        Me.chkAlive.Size = New System.Drawing.Size(56, 16)
        Me.chkAlive.TabIndex = 12
        Me.chkAlive.Text = "Alive."
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(732, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Married to?"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMale
        '
        Me.cboMale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMale.Enabled = False
        Me.cboMale.Location = New System.Drawing.Point(804, 40)
        Me.cboMale.Name = "cboMale"
        Me.cboMale.Size = New System.Drawing.Size(56, 21)
        Me.cboMale.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(732, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Parents."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboParents
        '
        Me.cboParents.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboParents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParents.Enabled = False
        Me.cboParents.Location = New System.Drawing.Point(804, 80)
        Me.cboParents.Name = "cboParents"
        Me.cboParents.Size = New System.Drawing.Size(104, 21)
        Me.cboParents.TabIndex = 5
        '
        'rboChild
        '
        Me.rboChild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rboChild.Location = New System.Drawing.Point(452, 72)
        Me.rboChild.Name = "rboChild"
        Me.rboChild.Size = New System.Drawing.Size(56, 16)
        Me.rboChild.TabIndex = 2
        Me.rboChild.Text = "Child."
        '
        'rboFounder
        '
        Me.rboFounder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rboFounder.Location = New System.Drawing.Point(452, 24)
        Me.rboFounder.Name = "rboFounder"
        Me.rboFounder.Size = New System.Drawing.Size(80, 16)
        Me.rboFounder.TabIndex = 1
        Me.rboFounder.Text = "Marriage."
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Enabled = False
        Me.btnAdd.Location = New System.Drawing.Point(932, 80)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 24)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        '
        'sfRawData
        '
        Me.sfRawData.OverwritePrompt = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5, Me.MenuItem9})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.muiImage, Me.mniSave, Me.mniDiscard})
        Me.MenuItem1.Text = "File"
        '
        'muiImage
        '
        Me.muiImage.Index = 0
        Me.muiImage.Text = "Save Image..."
        '
        'mniSave
        '
        Me.mniSave.Index = 1
        Me.mniSave.Text = "Save and close..."
        '
        'mniDiscard
        '
        Me.mniDiscard.Index = 2
        Me.mniDiscard.Text = "Discard and close..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniPatientNames, Me.mniPatientID})
        Me.MenuItem5.Text = "View"
        '
        'mniPatientNames
        '
        Me.mniPatientNames.Index = 0
        Me.mniPatientNames.Text = "Patient Names"
        '
        'mniPatientID
        '
        Me.mniPatientID.Checked = True
        Me.mniPatientID.Index = 1
        Me.mniPatientID.Text = "Patient ID"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniAffected, Me.mniCarrier, Me.mniBoth, Me.mniAffectedAndCarrier, Me.mniNeither})
        Me.MenuItem9.Text = "Statistic"
        '
        'mniAffected
        '
        Me.mniAffected.Index = 0
        Me.mniAffected.Text = "Affected"
        '
        'mniCarrier
        '
        Me.mniCarrier.Index = 1
        Me.mniCarrier.Text = "Carrier"
        '
        'mniBoth
        '
        Me.mniBoth.Index = 2
        Me.mniBoth.Text = "Affected or carrier"
        '
        'mniAffectedAndCarrier
        '
        Me.mniAffectedAndCarrier.Index = 3
        Me.mniAffectedAndCarrier.Text = "Affected and carrier"
        '
        'mniNeither
        '
        Me.mniNeither.Checked = True
        Me.mniNeither.Index = 4
        Me.mniNeither.Text = "None"
        '
        'Pedigree
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1028, 430)
        Me.Controls.Add(Me.gpAdd)
        Me.Controls.Add(Me.gbPed)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(912, 464)
        Me.Name = "Pedigree"
        Me.Text = "Pedigree"
        Me.gbPed.ResumeLayout(False)
        Me.gpAdd.ResumeLayout(False)
        CType(Me.nudScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGender.ResumeLayout(False)
        Me.gbStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
