Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabInfo As System.Windows.Forms.TabControl
    Friend WithEvents tbpFamily As System.Windows.Forms.TabPage
    Friend WithEvents tbpPatient As System.Windows.Forms.TabPage

    Friend WithEvents gbFamily As System.Windows.Forms.GroupBox
    Friend WithEvents txtFamily As System.Windows.Forms.TextBox

    Friend WithEvents txtFamilyPhenotype As System.Windows.Forms.TextBox
    Friend WithEvents lblFI4 As System.Windows.Forms.Label
    Friend WithEvents txtFamilyDisease As System.Windows.Forms.TextBox
    Friend WithEvents lblFI3 As System.Windows.Forms.Label
    Friend WithEvents lblFI1 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents gbPateint As System.Windows.Forms.GroupBox
    Friend WithEvents txtFamPatID As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnGraphic As System.Windows.Forms.Button
    Friend WithEvents btnStat As System.Windows.Forms.Button
    Friend WithEvents chkAffected As System.Windows.Forms.CheckBox
    Friend WithEvents rboMale As System.Windows.Forms.RadioButton
    Friend WithEvents rboFemale As System.Windows.Forms.RadioButton
    Friend WithEvents cboMother As System.Windows.Forms.ComboBox
    Friend WithEvents lblPI7 As System.Windows.Forms.Label
    Friend WithEvents cboFather As System.Windows.Forms.ComboBox
    Friend WithEvents lblPI6 As System.Windows.Forms.Label
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblPI4 As System.Windows.Forms.Label
    Friend WithEvents cboPatientID As System.Windows.Forms.ComboBox
    Friend WithEvents btnDeleteP As System.Windows.Forms.Button
    Friend WithEvents btnFindP As System.Windows.Forms.Button
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblPI3 As System.Windows.Forms.Label
    Friend WithEvents lblPI2 As System.Windows.Forms.Label
    Friend WithEvents lblPI1 As System.Windows.Forms.Label
    Friend WithEvents btnAddP As System.Windows.Forms.Button
    Friend WithEvents tbpFile As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox

    Friend WithEvents cboPatFile As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents btnFileAdd As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnList As System.Windows.Forms.Button
    Friend WithEvents btnDataFile1 As System.Windows.Forms.Button
    Friend WithEvents btnClear1 As System.Windows.Forms.Button
    Friend WithEvents lblFileName1 As System.Windows.Forms.Label
    Friend WithEvents lblFileName2 As System.Windows.Forms.Label
    Friend WithEvents btnDataFile2 As System.Windows.Forms.Button
    Friend WithEvents btnClear2 As System.Windows.Forms.Button
    Friend WithEvents tbpMicro As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboChromoADD As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddgenotype As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGenotype As System.Windows.Forms.TextBox
    Friend WithEvents cboPatMicro As System.Windows.Forms.ComboBox
    Friend WithEvents cboMicroADD As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMicroTemplate As System.Windows.Forms.Button
    Friend WithEvents btnMicoImport As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMicroUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cboMicro As System.Windows.Forms.ComboBox
    Friend WithEvents btnMicroAdd As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboChromo As System.Windows.Forms.ComboBox
    Friend WithEvents txtcM As System.Windows.Forms.TextBox
    Friend WithEvents txtMB As System.Windows.Forms.TextBox
    Friend WithEvents tbpChrom As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExportregions As System.Windows.Forms.Button
    Friend WithEvents btnImportRegions As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblSmallRegion As System.Windows.Forms.Label
    Friend WithEvents lblRegionError As System.Windows.Forms.Label
    Friend WithEvents btnAddRegion As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRegion As System.Windows.Forms.Button
    Friend WithEvents cboChromosome As System.Windows.Forms.ComboBox
    Friend WithEvents txtStartRegion As System.Windows.Forms.TextBox
    Friend WithEvents txtEndregion As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPicDraw As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkNoNoCalls As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiscard As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowChromo As System.Windows.Forms.Button
    Friend WithEvents mmMapMaker As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miSave As System.Windows.Forms.MenuItem
    Friend WithEvents miSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miColumn As System.Windows.Forms.MenuItem
    Friend WithEvents miReCreate As System.Windows.Forms.MenuItem
    Friend WithEvents miWholeGenome As System.Windows.Forms.MenuItem
    Friend WithEvents miSingleChromo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miClear As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miAbout As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapMaker))
        Me.tabInfo = New System.Windows.Forms.TabControl()
        Me.tbpFamily = New System.Windows.Forms.TabPage()
        Me.gbFamily = New System.Windows.Forms.GroupBox()
        Me.txtFamily = New System.Windows.Forms.TextBox()
        Me.txtFamilyPhenotype = New System.Windows.Forms.TextBox()
        Me.lblFI4 = New System.Windows.Forms.Label()
        Me.txtFamilyDisease = New System.Windows.Forms.TextBox()
        Me.lblFI3 = New System.Windows.Forms.Label()
        Me.lblFI1 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.tbpPatient = New System.Windows.Forms.TabPage()
        Me.gbPateint = New System.Windows.Forms.GroupBox()
        Me.txtFamPatID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnGraphic = New System.Windows.Forms.Button()
        Me.btnStat = New System.Windows.Forms.Button()
        Me.chkAffected = New System.Windows.Forms.CheckBox()
        Me.rboMale = New System.Windows.Forms.RadioButton()
        Me.rboFemale = New System.Windows.Forms.RadioButton()
        Me.cboMother = New System.Windows.Forms.ComboBox()
        Me.lblPI7 = New System.Windows.Forms.Label()
        Me.cboFather = New System.Windows.Forms.ComboBox()
        Me.lblPI6 = New System.Windows.Forms.Label()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.lblPI4 = New System.Windows.Forms.Label()
        Me.cboPatientID = New System.Windows.Forms.ComboBox()
        Me.btnDeleteP = New System.Windows.Forms.Button()
        Me.btnFindP = New System.Windows.Forms.Button()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.lblPI3 = New System.Windows.Forms.Label()
        Me.lblPI2 = New System.Windows.Forms.Label()
        Me.lblPI1 = New System.Windows.Forms.Label()
        Me.btnAddP = New System.Windows.Forms.Button()
        Me.tbpFile = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboPatFile = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDetails = New System.Windows.Forms.Label()
        Me.btnFileAdd = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnList = New System.Windows.Forms.Button()
        Me.btnDataFile1 = New System.Windows.Forms.Button()
        Me.btnClear1 = New System.Windows.Forms.Button()
        Me.lblFileName1 = New System.Windows.Forms.Label()
        Me.lblFileName2 = New System.Windows.Forms.Label()
        Me.btnDataFile2 = New System.Windows.Forms.Button()
        Me.btnClear2 = New System.Windows.Forms.Button()
        Me.tbpMicro = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboChromoADD = New System.Windows.Forms.ComboBox()
        Me.btnAddgenotype = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtGenotype = New System.Windows.Forms.TextBox()
        Me.cboPatMicro = New System.Windows.Forms.ComboBox()
        Me.cboMicroADD = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnMicroTemplate = New System.Windows.Forms.Button()
        Me.btnMicoImport = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnMicroUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.cboMicro = New System.Windows.Forms.ComboBox()
        Me.btnMicroAdd = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboChromo = New System.Windows.Forms.ComboBox()
        Me.txtcM = New System.Windows.Forms.TextBox()
        Me.txtMB = New System.Windows.Forms.TextBox()
        Me.tbpChrom = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnExportregions = New System.Windows.Forms.Button()
        Me.btnImportRegions = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblSmallRegion = New System.Windows.Forms.Label()
        Me.lblRegionError = New System.Windows.Forms.Label()
        Me.btnAddRegion = New System.Windows.Forms.Button()
        Me.btnDeleteRegion = New System.Windows.Forms.Button()
        Me.cboChromosome = New System.Windows.Forms.ComboBox()
        Me.txtStartRegion = New System.Windows.Forms.TextBox()
        Me.txtEndregion = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPicDraw = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkNoNoCalls = New System.Windows.Forms.CheckBox()
        Me.chkDiscard = New System.Windows.Forms.CheckBox()
        Me.btnShowChromo = New System.Windows.Forms.Button()
        Me.mmMapMaker = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.miOpen = New System.Windows.Forms.MenuItem()
        Me.miSave = New System.Windows.Forms.MenuItem()
        Me.miSaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.miColumn = New System.Windows.Forms.MenuItem()
        Me.miReCreate = New System.Windows.Forms.MenuItem()
        Me.miWholeGenome = New System.Windows.Forms.MenuItem()
        Me.miSingleChromo = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.miClear = New System.Windows.Forms.MenuItem()
        Me.miHelp = New System.Windows.Forms.MenuItem()
        Me.miAbout = New System.Windows.Forms.MenuItem()
        Me.tabInfo.SuspendLayout()
        Me.tbpFamily.SuspendLayout()
        Me.gbFamily.SuspendLayout()
        Me.tbpPatient.SuspendLayout()
        Me.gbPateint.SuspendLayout()
        Me.tbpFile.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tbpMicro.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.tbpChrom.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfo
        '
        Me.tabInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabInfo.Controls.Add(Me.tbpFamily)
        Me.tabInfo.Controls.Add(Me.tbpPatient)
        Me.tabInfo.Controls.Add(Me.tbpFile)
        Me.tabInfo.Controls.Add(Me.tbpMicro)
        Me.tabInfo.Controls.Add(Me.tbpChrom)
        Me.tabInfo.Location = New System.Drawing.Point(8, 8)
        Me.tabInfo.Multiline = True
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.SelectedIndex = 0
        Me.tabInfo.Size = New System.Drawing.Size(408, 340)
        Me.tabInfo.TabIndex = 0
        '
        'tbpFamily
        '
        Me.tbpFamily.Controls.Add(Me.gbFamily)
        Me.tbpFamily.Location = New System.Drawing.Point(4, 22)
        Me.tbpFamily.Name = "tbpFamily"
        Me.tbpFamily.Size = New System.Drawing.Size(400, 314)
        Me.tbpFamily.TabIndex = 0
        Me.tbpFamily.Text = "Disease Info"
        Me.tbpFamily.ToolTipText = "Add family data."
        Me.tbpFamily.UseVisualStyleBackColor = True
        '
        'gbFamily
        '
        Me.gbFamily.Controls.Add(Me.txtFamily)
        Me.gbFamily.Controls.Add(Me.txtFamilyPhenotype)
        Me.gbFamily.Controls.Add(Me.lblFI4)
        Me.gbFamily.Controls.Add(Me.txtFamilyDisease)
        Me.gbFamily.Controls.Add(Me.lblFI3)
        Me.gbFamily.Controls.Add(Me.lblFI1)
        Me.gbFamily.Controls.Add(Me.btnAdd)
        Me.gbFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.gbFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFamily.Location = New System.Drawing.Point(0, 0)
        Me.gbFamily.Name = "gbFamily"
        Me.gbFamily.Size = New System.Drawing.Size(400, 314)
        Me.gbFamily.TabIndex = 1
        Me.gbFamily.TabStop = False
        '
        'txtFamily
        '
        Me.txtFamily.Location = New System.Drawing.Point(160, 24)
        Me.txtFamily.Name = "txtFamily"
        Me.txtFamily.Size = New System.Drawing.Size(192, 20)
        Me.txtFamily.TabIndex = 11
        Me.txtFamily.Text = "Not set."
        '
        'txtFamilyPhenotype
        '
        Me.txtFamilyPhenotype.Location = New System.Drawing.Point(160, 88)
        Me.txtFamilyPhenotype.Multiline = True
        Me.txtFamilyPhenotype.Name = "txtFamilyPhenotype"
        Me.txtFamilyPhenotype.Size = New System.Drawing.Size(192, 184)
        Me.txtFamilyPhenotype.TabIndex = 7
        Me.txtFamilyPhenotype.Text = "Not set."
        '
        'lblFI4
        '
        Me.lblFI4.Location = New System.Drawing.Point(8, 88)
        Me.lblFI4.Name = "lblFI4"
        Me.lblFI4.Size = New System.Drawing.Size(136, 24)
        Me.lblFI4.TabIndex = 6
        Me.lblFI4.Text = "Enter Disease Phenotype."
        '
        'txtFamilyDisease
        '
        Me.txtFamilyDisease.Location = New System.Drawing.Point(160, 56)
        Me.txtFamilyDisease.Name = "txtFamilyDisease"
        Me.txtFamilyDisease.Size = New System.Drawing.Size(192, 20)
        Me.txtFamilyDisease.TabIndex = 5
        Me.txtFamilyDisease.Text = "Not set."
        '
        'lblFI3
        '
        Me.lblFI3.Location = New System.Drawing.Point(8, 56)
        Me.lblFI3.Name = "lblFI3"
        Me.lblFI3.Size = New System.Drawing.Size(136, 24)
        Me.lblFI3.TabIndex = 4
        Me.lblFI3.Text = "Enter Disease Name."
        '
        'lblFI1
        '
        Me.lblFI1.Location = New System.Drawing.Point(8, 24)
        Me.lblFI1.Name = "lblFI1"
        Me.lblFI1.Size = New System.Drawing.Size(136, 24)
        Me.lblFI1.TabIndex = 2
        Me.lblFI1.Text = "Enter Disease ID Number."
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(256, 282)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(136, 24)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "Add / Update"
        '
        'tbpPatient
        '
        Me.tbpPatient.Controls.Add(Me.gbPateint)
        Me.tbpPatient.Location = New System.Drawing.Point(4, 22)
        Me.tbpPatient.Name = "tbpPatient"
        Me.tbpPatient.Size = New System.Drawing.Size(400, 314)
        Me.tbpPatient.TabIndex = 1
        Me.tbpPatient.Text = "Patient info"
        Me.tbpPatient.ToolTipText = "Add patient data."
        Me.tbpPatient.UseVisualStyleBackColor = True
        '
        'gbPateint
        '
        Me.gbPateint.Controls.Add(Me.txtFamPatID)
        Me.gbPateint.Controls.Add(Me.Label9)
        Me.gbPateint.Controls.Add(Me.btnGraphic)
        Me.gbPateint.Controls.Add(Me.btnStat)
        Me.gbPateint.Controls.Add(Me.chkAffected)
        Me.gbPateint.Controls.Add(Me.rboMale)
        Me.gbPateint.Controls.Add(Me.rboFemale)
        Me.gbPateint.Controls.Add(Me.cboMother)
        Me.gbPateint.Controls.Add(Me.lblPI7)
        Me.gbPateint.Controls.Add(Me.cboFather)
        Me.gbPateint.Controls.Add(Me.lblPI6)
        Me.gbPateint.Controls.Add(Me.txtLastName)
        Me.gbPateint.Controls.Add(Me.lblPI4)
        Me.gbPateint.Controls.Add(Me.cboPatientID)
        Me.gbPateint.Controls.Add(Me.btnDeleteP)
        Me.gbPateint.Controls.Add(Me.btnFindP)
        Me.gbPateint.Controls.Add(Me.txtFirstName)
        Me.gbPateint.Controls.Add(Me.lblPI3)
        Me.gbPateint.Controls.Add(Me.lblPI2)
        Me.gbPateint.Controls.Add(Me.lblPI1)
        Me.gbPateint.Controls.Add(Me.btnAddP)
        Me.gbPateint.Location = New System.Drawing.Point(8, 8)
        Me.gbPateint.Name = "gbPateint"
        Me.gbPateint.Size = New System.Drawing.Size(384, 303)
        Me.gbPateint.TabIndex = 15
        Me.gbPateint.TabStop = False
        '
        'txtFamPatID
        '
        Me.txtFamPatID.Enabled = False
        Me.txtFamPatID.Location = New System.Drawing.Point(160, 13)
        Me.txtFamPatID.Name = "txtFamPatID"
        Me.txtFamPatID.Size = New System.Drawing.Size(192, 20)
        Me.txtFamPatID.TabIndex = 40
        Me.txtFamPatID.Text = "Not set."
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(8, 243)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(192, 16)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "To add data graphical click Pedigree."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnGraphic
        '
        Me.btnGraphic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGraphic.Location = New System.Drawing.Point(16, 267)
        Me.btnGraphic.Name = "btnGraphic"
        Me.btnGraphic.Size = New System.Drawing.Size(64, 24)
        Me.btnGraphic.TabIndex = 37
        Me.btnGraphic.Text = "Pedigree"
        '
        'btnStat
        '
        Me.btnStat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStat.Location = New System.Drawing.Point(88, 267)
        Me.btnStat.Name = "btnStat"
        Me.btnStat.Size = New System.Drawing.Size(64, 24)
        Me.btnStat.TabIndex = 36
        Me.btnStat.Text = "Info"
        '
        'chkAffected
        '
        Me.chkAffected.Location = New System.Drawing.Point(208, 216)
        Me.chkAffected.Name = "chkAffected"
        Me.chkAffected.Size = New System.Drawing.Size(136, 16)
        Me.chkAffected.TabIndex = 30
        Me.chkAffected.Text = "Affected?"
        '
        'rboMale
        '
        Me.rboMale.Location = New System.Drawing.Point(16, 216)
        Me.rboMale.Name = "rboMale"
        Me.rboMale.Size = New System.Drawing.Size(80, 16)
        Me.rboMale.TabIndex = 28
        Me.rboMale.Text = "Male"
        '
        'rboFemale
        '
        Me.rboFemale.Location = New System.Drawing.Point(112, 216)
        Me.rboFemale.Name = "rboFemale"
        Me.rboFemale.Size = New System.Drawing.Size(72, 16)
        Me.rboFemale.TabIndex = 29
        Me.rboFemale.Text = "Female"
        '
        'cboMother
        '
        Me.cboMother.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMother.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboMother.Items.AddRange(New Object() {"0"})
        Me.cboMother.Location = New System.Drawing.Point(160, 176)
        Me.cboMother.Name = "cboMother"
        Me.cboMother.Size = New System.Drawing.Size(192, 21)
        Me.cboMother.Sorted = True
        Me.cboMother.TabIndex = 27
        '
        'lblPI7
        '
        Me.lblPI7.Location = New System.Drawing.Point(8, 176)
        Me.lblPI7.Name = "lblPI7"
        Me.lblPI7.Size = New System.Drawing.Size(136, 24)
        Me.lblPI7.TabIndex = 26
        Me.lblPI7.Text = "Mother ID."
        '
        'cboFather
        '
        Me.cboFather.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFather.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboFather.Items.AddRange(New Object() {"0"})
        Me.cboFather.Location = New System.Drawing.Point(160, 144)
        Me.cboFather.Name = "cboFather"
        Me.cboFather.Size = New System.Drawing.Size(192, 21)
        Me.cboFather.Sorted = True
        Me.cboFather.TabIndex = 25
        '
        'lblPI6
        '
        Me.lblPI6.Location = New System.Drawing.Point(8, 144)
        Me.lblPI6.Name = "lblPI6"
        Me.lblPI6.Size = New System.Drawing.Size(136, 24)
        Me.lblPI6.TabIndex = 24
        Me.lblPI6.Text = "Father ID."
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(160, 112)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(192, 20)
        Me.txtLastName.TabIndex = 23
        '
        'lblPI4
        '
        Me.lblPI4.Location = New System.Drawing.Point(8, 112)
        Me.lblPI4.Name = "lblPI4"
        Me.lblPI4.Size = New System.Drawing.Size(136, 24)
        Me.lblPI4.TabIndex = 22
        Me.lblPI4.Text = "Last Name."
        '
        'cboPatientID
        '
        Me.cboPatientID.Location = New System.Drawing.Point(160, 48)
        Me.cboPatientID.Name = "cboPatientID"
        Me.cboPatientID.Size = New System.Drawing.Size(192, 21)
        Me.cboPatientID.Sorted = True
        Me.cboPatientID.TabIndex = 19
        '
        'btnDeleteP
        '
        Me.btnDeleteP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteP.Location = New System.Drawing.Point(304, 267)
        Me.btnDeleteP.Name = "btnDeleteP"
        Me.btnDeleteP.Size = New System.Drawing.Size(64, 24)
        Me.btnDeleteP.TabIndex = 35
        Me.btnDeleteP.Text = "Delete"
        '
        'btnFindP
        '
        Me.btnFindP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindP.Location = New System.Drawing.Point(232, 267)
        Me.btnFindP.Name = "btnFindP"
        Me.btnFindP.Size = New System.Drawing.Size(64, 24)
        Me.btnFindP.TabIndex = 34
        Me.btnFindP.Text = "Find"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(160, 80)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(192, 20)
        Me.txtFirstName.TabIndex = 21
        '
        'lblPI3
        '
        Me.lblPI3.Location = New System.Drawing.Point(8, 80)
        Me.lblPI3.Name = "lblPI3"
        Me.lblPI3.Size = New System.Drawing.Size(136, 24)
        Me.lblPI3.TabIndex = 20
        Me.lblPI3.Text = "First Name."
        '
        'lblPI2
        '
        Me.lblPI2.Location = New System.Drawing.Point(8, 48)
        Me.lblPI2.Name = "lblPI2"
        Me.lblPI2.Size = New System.Drawing.Size(136, 24)
        Me.lblPI2.TabIndex = 18
        Me.lblPI2.Text = "Patient ID."
        '
        'lblPI1
        '
        Me.lblPI1.Location = New System.Drawing.Point(8, 16)
        Me.lblPI1.Name = "lblPI1"
        Me.lblPI1.Size = New System.Drawing.Size(136, 24)
        Me.lblPI1.TabIndex = 16
        Me.lblPI1.Text = "Disease ID Number."
        '
        'btnAddP
        '
        Me.btnAddP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddP.Location = New System.Drawing.Point(160, 267)
        Me.btnAddP.Name = "btnAddP"
        Me.btnAddP.Size = New System.Drawing.Size(64, 24)
        Me.btnAddP.TabIndex = 33
        Me.btnAddP.Text = "Add"
        '
        'tbpFile
        '
        Me.tbpFile.Controls.Add(Me.GroupBox1)
        Me.tbpFile.Location = New System.Drawing.Point(4, 22)
        Me.tbpFile.Name = "tbpFile"
        Me.tbpFile.Size = New System.Drawing.Size(400, 314)
        Me.tbpFile.TabIndex = 5
        Me.tbpFile.Text = "Add files"
        Me.tbpFile.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.btnFileAdd)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 314)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboPatFile)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.lblDetails)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 112)
        Me.GroupBox3.TabIndex = 47
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select patient"
        '
        'cboPatFile
        '
        Me.cboPatFile.Location = New System.Drawing.Point(166, 16)
        Me.cboPatFile.Name = "cboPatFile"
        Me.cboPatFile.Size = New System.Drawing.Size(208, 21)
        Me.cboPatFile.Sorted = True
        Me.cboPatFile.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 24)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Patient ID."
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(6, 60)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(354, 49)
        Me.lblDetails.TabIndex = 22
        Me.lblDetails.Text = "Add a new affected person"
        '
        'btnFileAdd
        '
        Me.btnFileAdd.Location = New System.Drawing.Point(332, 256)
        Me.btnFileAdd.Name = "btnFileAdd"
        Me.btnFileAdd.Size = New System.Drawing.Size(48, 24)
        Me.btnFileAdd.TabIndex = 46
        Me.btnFileAdd.Text = "Add"
        Me.btnFileAdd.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.btnList)
        Me.GroupBox4.Controls.Add(Me.btnDataFile1)
        Me.GroupBox4.Controls.Add(Me.btnClear1)
        Me.GroupBox4.Controls.Add(Me.lblFileName1)
        Me.GroupBox4.Controls.Add(Me.lblFileName2)
        Me.GroupBox4.Controls.Add(Me.btnDataFile2)
        Me.GroupBox4.Controls.Add(Me.btnClear2)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 136)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(384, 114)
        Me.GroupBox4.TabIndex = 48
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select files"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(175, 13)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "List files already included in analysis"
        '
        'btnList
        '
        Me.btnList.Location = New System.Drawing.Point(326, 85)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(48, 23)
        Me.btnList.TabIndex = 46
        Me.btnList.Text = "List"
        Me.btnList.UseVisualStyleBackColor = True
        '
        'btnDataFile1
        '
        Me.btnDataFile1.Location = New System.Drawing.Point(6, 19)
        Me.btnDataFile1.Name = "btnDataFile1"
        Me.btnDataFile1.Size = New System.Drawing.Size(136, 24)
        Me.btnDataFile1.TabIndex = 40
        Me.btnDataFile1.Text = "Get Patient Data File..."
        '
        'btnClear1
        '
        Me.btnClear1.Enabled = False
        Me.btnClear1.Location = New System.Drawing.Point(326, 19)
        Me.btnClear1.Name = "btnClear1"
        Me.btnClear1.Size = New System.Drawing.Size(48, 24)
        Me.btnClear1.TabIndex = 42
        Me.btnClear1.Text = "Clear"
        '
        'lblFileName1
        '
        Me.lblFileName1.Location = New System.Drawing.Point(148, 19)
        Me.lblFileName1.Name = "lblFileName1"
        Me.lblFileName1.Size = New System.Drawing.Size(172, 24)
        Me.lblFileName1.TabIndex = 41
        '
        'lblFileName2
        '
        Me.lblFileName2.Location = New System.Drawing.Point(148, 49)
        Me.lblFileName2.Name = "lblFileName2"
        Me.lblFileName2.Size = New System.Drawing.Size(172, 24)
        Me.lblFileName2.TabIndex = 44
        '
        'btnDataFile2
        '
        Me.btnDataFile2.Location = New System.Drawing.Point(6, 49)
        Me.btnDataFile2.Name = "btnDataFile2"
        Me.btnDataFile2.Size = New System.Drawing.Size(136, 24)
        Me.btnDataFile2.TabIndex = 43
        Me.btnDataFile2.Text = "Get Patient Data File..."
        '
        'btnClear2
        '
        Me.btnClear2.Enabled = False
        Me.btnClear2.Location = New System.Drawing.Point(326, 49)
        Me.btnClear2.Name = "btnClear2"
        Me.btnClear2.Size = New System.Drawing.Size(48, 24)
        Me.btnClear2.TabIndex = 45
        Me.btnClear2.Text = "Clear"
        '
        'tbpMicro
        '
        Me.tbpMicro.Controls.Add(Me.GroupBox5)
        Me.tbpMicro.Location = New System.Drawing.Point(4, 22)
        Me.tbpMicro.Name = "tbpMicro"
        Me.tbpMicro.Size = New System.Drawing.Size(400, 314)
        Me.tbpMicro.TabIndex = 6
        Me.tbpMicro.Text = "Microsatellites"
        Me.tbpMicro.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox8)
        Me.GroupBox5.Controls.Add(Me.GroupBox7)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(400, 314)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.cboChromoADD)
        Me.GroupBox8.Controls.Add(Me.btnAddgenotype)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.txtGenotype)
        Me.GroupBox8.Controls.Add(Me.cboPatMicro)
        Me.GroupBox8.Controls.Add(Me.cboMicroADD)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 124)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(390, 86)
        Me.GroupBox8.TabIndex = 51
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Add a genotype"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Chromosome"
        '
        'cboChromoADD
        '
        Me.cboChromoADD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChromoADD.FormattingEnabled = True
        Me.cboChromoADD.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "X"})
        Me.cboChromoADD.Location = New System.Drawing.Point(9, 33)
        Me.cboChromoADD.Name = "cboChromoADD"
        Me.cboChromoADD.Size = New System.Drawing.Size(45, 21)
        Me.cboChromoADD.TabIndex = 11
        '
        'btnAddgenotype
        '
        Me.btnAddgenotype.Enabled = False
        Me.btnAddgenotype.Location = New System.Drawing.Point(317, 59)
        Me.btnAddgenotype.Name = "btnAddgenotype"
        Me.btnAddgenotype.Size = New System.Drawing.Size(65, 23)
        Me.btnAddgenotype.TabIndex = 10
        Me.btnAddgenotype.Text = "Add"
        Me.btnAddgenotype.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(329, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Genotype"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(224, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Patient ID"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(136, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Name"
        '
        'txtGenotype
        '
        Me.txtGenotype.Location = New System.Drawing.Point(284, 33)
        Me.txtGenotype.Name = "txtGenotype"
        Me.txtGenotype.Size = New System.Drawing.Size(98, 20)
        Me.txtGenotype.TabIndex = 6
        Me.txtGenotype.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboPatMicro
        '
        Me.cboPatMicro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPatMicro.FormattingEnabled = True
        Me.cboPatMicro.Location = New System.Drawing.Point(180, 33)
        Me.cboPatMicro.Name = "cboPatMicro"
        Me.cboPatMicro.Size = New System.Drawing.Size(98, 21)
        Me.cboPatMicro.TabIndex = 5
        '
        'cboMicroADD
        '
        Me.cboMicroADD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMicroADD.FormattingEnabled = True
        Me.cboMicroADD.Location = New System.Drawing.Point(57, 33)
        Me.cboMicroADD.Name = "cboMicroADD"
        Me.cboMicroADD.Size = New System.Drawing.Size(114, 21)
        Me.cboMicroADD.TabIndex = 4
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnMicroTemplate)
        Me.GroupBox7.Controls.Add(Me.btnMicoImport)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 216)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(391, 95)
        Me.GroupBox7.TabIndex = 50
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Import data file"
        '
        'btnMicroTemplate
        '
        Me.btnMicroTemplate.Location = New System.Drawing.Point(317, 35)
        Me.btnMicroTemplate.Name = "btnMicroTemplate"
        Me.btnMicroTemplate.Size = New System.Drawing.Size(65, 23)
        Me.btnMicroTemplate.TabIndex = 1
        Me.btnMicroTemplate.Text = "Template"
        Me.btnMicroTemplate.UseVisualStyleBackColor = True
        '
        'btnMicoImport
        '
        Me.btnMicoImport.Location = New System.Drawing.Point(317, 64)
        Me.btnMicoImport.Name = "btnMicoImport"
        Me.btnMicoImport.Size = New System.Drawing.Size(65, 23)
        Me.btnMicoImport.TabIndex = 0
        Me.btnMicoImport.Text = "Import"
        Me.btnMicoImport.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(313, 76)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnMicroUpdate)
        Me.GroupBox6.Controls.Add(Me.btnDelete)
        Me.GroupBox6.Controls.Add(Me.cboMicro)
        Me.GroupBox6.Controls.Add(Me.btnMicroAdd)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.cboChromo)
        Me.GroupBox6.Controls.Add(Me.txtcM)
        Me.GroupBox6.Controls.Add(Me.txtMB)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(391, 99)
        Me.GroupBox6.TabIndex = 49
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Add a microsatellite marker"
        '
        'btnMicroUpdate
        '
        Me.btnMicroUpdate.Enabled = False
        Me.btnMicroUpdate.Location = New System.Drawing.Point(213, 65)
        Me.btnMicroUpdate.Name = "btnMicroUpdate"
        Me.btnMicroUpdate.Size = New System.Drawing.Size(65, 23)
        Me.btnMicroUpdate.TabIndex = 11
        Me.btnMicroUpdate.Text = "Update"
        Me.btnMicroUpdate.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(109, 65)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(65, 23)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'cboMicro
        '
        Me.cboMicro.FormattingEnabled = True
        Me.cboMicro.Location = New System.Drawing.Point(57, 38)
        Me.cboMicro.Name = "cboMicro"
        Me.cboMicro.Size = New System.Drawing.Size(117, 21)
        Me.cboMicro.TabIndex = 9
        '
        'btnMicroAdd
        '
        Me.btnMicroAdd.Location = New System.Drawing.Point(317, 65)
        Me.btnMicroAdd.Name = "btnMicroAdd"
        Me.btnMicroAdd.Size = New System.Drawing.Size(65, 23)
        Me.btnMicroAdd.TabIndex = 8
        Me.btnMicroAdd.Text = "Add"
        Me.btnMicroAdd.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(314, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Genetic (cM)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(211, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Physical (bp)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Chromosome"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(136, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Name"
        '
        'cboChromo
        '
        Me.cboChromo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChromo.FormattingEnabled = True
        Me.cboChromo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "X"})
        Me.cboChromo.Location = New System.Drawing.Point(9, 38)
        Me.cboChromo.Name = "cboChromo"
        Me.cboChromo.Size = New System.Drawing.Size(45, 21)
        Me.cboChromo.TabIndex = 3
        '
        'txtcM
        '
        Me.txtcM.Location = New System.Drawing.Point(284, 39)
        Me.txtcM.Name = "txtcM"
        Me.txtcM.Size = New System.Drawing.Size(98, 20)
        Me.txtcM.TabIndex = 2
        Me.txtcM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMB
        '
        Me.txtMB.Location = New System.Drawing.Point(180, 39)
        Me.txtMB.Name = "txtMB"
        Me.txtMB.Size = New System.Drawing.Size(98, 20)
        Me.txtMB.TabIndex = 1
        Me.txtMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbpChrom
        '
        Me.tbpChrom.Controls.Add(Me.GroupBox9)
        Me.tbpChrom.Controls.Add(Me.GroupBox2)
        Me.tbpChrom.Location = New System.Drawing.Point(4, 22)
        Me.tbpChrom.Name = "tbpChrom"
        Me.tbpChrom.Size = New System.Drawing.Size(400, 314)
        Me.tbpChrom.TabIndex = 4
        Me.tbpChrom.Text = "SNP view"
        Me.tbpChrom.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnExportregions)
        Me.GroupBox9.Controls.Add(Me.btnImportRegions)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.lblSmallRegion)
        Me.GroupBox9.Controls.Add(Me.lblRegionError)
        Me.GroupBox9.Controls.Add(Me.btnAddRegion)
        Me.GroupBox9.Controls.Add(Me.btnDeleteRegion)
        Me.GroupBox9.Controls.Add(Me.cboChromosome)
        Me.GroupBox9.Controls.Add(Me.txtStartRegion)
        Me.GroupBox9.Controls.Add(Me.txtEndregion)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.cboPicDraw)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox9.Location = New System.Drawing.Point(0, 80)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(400, 234)
        Me.GroupBox9.TabIndex = 69
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Select regions to highlight in Chromosome view widow"
        '
        'btnExportregions
        '
        Me.btnExportregions.Enabled = False
        Me.btnExportregions.Location = New System.Drawing.Point(325, 196)
        Me.btnExportregions.Name = "btnExportregions"
        Me.btnExportregions.Size = New System.Drawing.Size(64, 23)
        Me.btnExportregions.TabIndex = 82
        Me.btnExportregions.Text = "Export"
        Me.btnExportregions.UseVisualStyleBackColor = True
        '
        'btnImportRegions
        '
        Me.btnImportRegions.Location = New System.Drawing.Point(250, 196)
        Me.btnImportRegions.Name = "btnImportRegions"
        Me.btnImportRegions.Size = New System.Drawing.Size(64, 23)
        Me.btnImportRegions.TabIndex = 81
        Me.btnImportRegions.Text = "Import"
        Me.btnImportRegions.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoEllipsis = True
        Me.Label17.Location = New System.Drawing.Point(6, 193)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(235, 38)
        Me.Label17.TabIndex = 80
        Me.Label17.Text = "To import or export the current list press eithe 'Import' or 'Export'"
        '
        'lblSmallRegion
        '
        Me.lblSmallRegion.AutoSize = True
        Me.lblSmallRegion.ForeColor = System.Drawing.Color.Red
        Me.lblSmallRegion.Location = New System.Drawing.Point(100, 151)
        Me.lblSmallRegion.Name = "lblSmallRegion"
        Me.lblSmallRegion.Size = New System.Drawing.Size(127, 13)
        Me.lblSmallRegion.TabIndex = 79
        Me.lblSmallRegion.Text = "This is a very small region"
        Me.lblSmallRegion.Visible = False
        '
        'lblRegionError
        '
        Me.lblRegionError.AutoSize = True
        Me.lblRegionError.ForeColor = System.Drawing.Color.Red
        Me.lblRegionError.Location = New System.Drawing.Point(100, 151)
        Me.lblRegionError.Name = "lblRegionError"
        Me.lblRegionError.Size = New System.Drawing.Size(201, 13)
        Me.lblRegionError.TabIndex = 78
        Me.lblRegionError.Text = "The end value is less then the start value"
        Me.lblRegionError.Visible = False
        '
        'btnAddRegion
        '
        Me.btnAddRegion.Enabled = False
        Me.btnAddRegion.Location = New System.Drawing.Point(325, 167)
        Me.btnAddRegion.Name = "btnAddRegion"
        Me.btnAddRegion.Size = New System.Drawing.Size(64, 23)
        Me.btnAddRegion.TabIndex = 77
        Me.btnAddRegion.Text = "Add"
        Me.btnAddRegion.UseVisualStyleBackColor = True
        '
        'btnDeleteRegion
        '
        Me.btnDeleteRegion.Location = New System.Drawing.Point(250, 167)
        Me.btnDeleteRegion.Name = "btnDeleteRegion"
        Me.btnDeleteRegion.Size = New System.Drawing.Size(64, 23)
        Me.btnDeleteRegion.TabIndex = 76
        Me.btnDeleteRegion.Text = "Delete"
        Me.btnDeleteRegion.UseVisualStyleBackColor = True
        '
        'cboChromosome
        '
        Me.cboChromosome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChromosome.FormattingEnabled = True
        Me.cboChromosome.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "X"})
        Me.cboChromosome.Location = New System.Drawing.Point(6, 128)
        Me.cboChromosome.Name = "cboChromosome"
        Me.cboChromosome.Size = New System.Drawing.Size(86, 21)
        Me.cboChromosome.TabIndex = 73
        '
        'txtStartRegion
        '
        Me.txtStartRegion.Location = New System.Drawing.Point(102, 128)
        Me.txtStartRegion.Name = "txtStartRegion"
        Me.txtStartRegion.Size = New System.Drawing.Size(139, 20)
        Me.txtStartRegion.TabIndex = 74
        Me.txtStartRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEndregion
        '
        Me.txtEndregion.Location = New System.Drawing.Point(250, 128)
        Me.txtEndregion.Name = "txtEndregion"
        Me.txtEndregion.Size = New System.Drawing.Size(139, 20)
        Me.txtEndregion.TabIndex = 75
        Me.txtEndregion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(247, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(91, 13)
        Me.Label16.TabIndex = 72
        Me.Label16.Text = "End of region (bp)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(100, 112)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 13)
        Me.Label15.TabIndex = 71
        Me.Label15.Text = "Start of Region bp"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 70
        Me.Label14.Text = "Chromosome"
        '
        'Label13
        '
        Me.Label13.AutoEllipsis = True
        Me.Label13.Location = New System.Drawing.Point(13, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(381, 30)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Enter region of genes of interestin using the controls below and then view the SNP data in the 'Chromosome' view using the 'Selection' > 'Draw' menu."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(388, 24)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Selected regions (bps)."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cboPicDraw
        '
        Me.cboPicDraw.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPicDraw.Enabled = False
        Me.cboPicDraw.Location = New System.Drawing.Point(6, 88)
        Me.cboPicDraw.Name = "cboPicDraw"
        Me.cboPicDraw.Size = New System.Drawing.Size(388, 21)
        Me.cboPicDraw.TabIndex = 69
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkNoNoCalls)
        Me.GroupBox2.Controls.Add(Me.chkDiscard)
        Me.GroupBox2.Controls.Add(Me.btnShowChromo)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 74)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "View SNP data."
        '
        'chkNoNoCalls
        '
        Me.chkNoNoCalls.AutoSize = True
        Me.chkNoNoCalls.Checked = True
        Me.chkNoNoCalls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoNoCalls.Location = New System.Drawing.Point(103, 14)
        Me.chkNoNoCalls.Name = "chkNoNoCalls"
        Me.chkNoNoCalls.Size = New System.Drawing.Size(206, 17)
        Me.chkNoNoCalls.TabIndex = 67
        Me.chkNoNoCalls.Text = "Ignore SNPs with uncalled genotypes."
        Me.chkNoNoCalls.UseVisualStyleBackColor = True
        '
        'chkDiscard
        '
        Me.chkDiscard.Checked = True
        Me.chkDiscard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDiscard.Location = New System.Drawing.Point(102, 37)
        Me.chkDiscard.Name = "chkDiscard"
        Me.chkDiscard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDiscard.Size = New System.Drawing.Size(292, 31)
        Me.chkDiscard.TabIndex = 68
        Me.chkDiscard.Text = "Ignore heterozygous SNPs in extended runs of homozygous SNPs."
        Me.chkDiscard.UseVisualStyleBackColor = True
        '
        'btnShowChromo
        '
        Me.btnShowChromo.Location = New System.Drawing.Point(6, 23)
        Me.btnShowChromo.Name = "btnShowChromo"
        Me.btnShowChromo.Size = New System.Drawing.Size(76, 24)
        Me.btnShowChromo.TabIndex = 66
        Me.btnShowChromo.Text = "View"
        '
        'mmMapMaker
        '
        Me.mmMapMaker.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.miHelp})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOpen, Me.miSave, Me.miSaveAs, Me.MenuItem2, Me.miColumn, Me.miReCreate, Me.MenuItem3, Me.miClear})
        Me.MenuItem1.Text = "File"
        '
        'miOpen
        '
        Me.miOpen.Index = 0
        Me.miOpen.Text = "&Open project..."
        '
        'miSave
        '
        Me.miSave.Index = 1
        Me.miSave.Text = "&Save project..."
        '
        'miSaveAs
        '
        Me.miSaveAs.Index = 2
        Me.miSaveAs.Text = "Save project as &As..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'miColumn
        '
        Me.miColumn.Index = 4
        Me.miColumn.Text = "Check column order..."
        '
        'miReCreate
        '
        Me.miReCreate.Enabled = False
        Me.miReCreate.Index = 5
        Me.miReCreate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miWholeGenome, Me.miSingleChromo})
        Me.miReCreate.Text = "ReCreate xls files"
        '
        'miWholeGenome
        '
        Me.miWholeGenome.Index = 0
        Me.miWholeGenome.Text = "Whole genome..."
        '
        'miSingleChromo
        '
        Me.miSingleChromo.Index = 1
        Me.miSingleChromo.Text = "Single chromosome..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "-"
        '
        'miClear
        '
        Me.miClear.Index = 7
        Me.miClear.Text = "&Clear..."
        '
        'miHelp
        '
        Me.miHelp.Index = 1
        Me.miHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAbout})
        Me.miHelp.Text = "Help"
        '
        'miAbout
        '
        Me.miAbout.Index = 0
        Me.miAbout.Text = "support@mapmaker.example"
        '
        'frmMapMaker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 360)
        Me.Controls.Add(Me.tabInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mmMapMaker
        Me.Name = "frmMapMaker"
        Me.Text = "AutoSNPa version: 4"
        Me.tabInfo.ResumeLayout(False)
        Me.tbpFamily.ResumeLayout(False)
        Me.gbFamily.ResumeLayout(False)
        Me.gbFamily.PerformLayout()
        Me.tbpPatient.ResumeLayout(False)
        Me.gbPateint.ResumeLayout(False)
        Me.gbPateint.PerformLayout()
        Me.tbpFile.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tbpMicro.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.tbpChrom.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
