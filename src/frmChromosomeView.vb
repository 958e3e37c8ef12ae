Option Strict Off
Option Explicit On 
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChromosome))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbp1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.p1 = New System.Windows.Forms.PictureBox
        Me.tbp2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.p2 = New System.Windows.Forms.PictureBox
        Me.tbp3 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.p3 = New System.Windows.Forms.PictureBox
        Me.tbp4 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.p4 = New System.Windows.Forms.PictureBox
        Me.tbp5 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.p5 = New System.Windows.Forms.PictureBox
        Me.tbp6 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.p6 = New System.Windows.Forms.PictureBox
        Me.tbp7 = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.p7 = New System.Windows.Forms.PictureBox
        Me.tbp8 = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.p8 = New System.Windows.Forms.PictureBox
        Me.tbp9 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.p9 = New System.Windows.Forms.PictureBox
        Me.tbp10 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.p10 = New System.Windows.Forms.PictureBox
        Me.tbp11 = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.p11 = New System.Windows.Forms.PictureBox
        Me.tbp12 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.p12 = New System.Windows.Forms.PictureBox
        Me.tbp13 = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.p13 = New System.Windows.Forms.PictureBox
        Me.tbp14 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.p14 = New System.Windows.Forms.PictureBox
        Me.tbp15 = New System.Windows.Forms.TabPage
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.p15 = New System.Windows.Forms.PictureBox
        Me.tbp16 = New System.Windows.Forms.TabPage
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.p16 = New System.Windows.Forms.PictureBox
        Me.tbp17 = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.p17 = New System.Windows.Forms.PictureBox
        Me.tbp18 = New System.Windows.Forms.TabPage
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.p18 = New System.Windows.Forms.PictureBox
        Me.tbp19 = New System.Windows.Forms.TabPage
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.p19 = New System.Windows.Forms.PictureBox
        Me.tbp20 = New System.Windows.Forms.TabPage
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.p20 = New System.Windows.Forms.PictureBox
        Me.tbp21 = New System.Windows.Forms.TabPage
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.p21 = New System.Windows.Forms.PictureBox
        Me.tbp22 = New System.Windows.Forms.TabPage
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.p22 = New System.Windows.Forms.PictureBox
        Me.tbp23 = New System.Windows.Forms.TabPage
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.p25 = New System.Windows.Forms.PictureBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.miFile = New System.Windows.Forms.MenuItem
        Me.miSaveCurrent = New System.Windows.Forms.MenuItem
        Me.miSaveAll = New System.Windows.Forms.MenuItem
        Me.miWriteFile = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mniExit = New System.Windows.Forms.MenuItem
        Me.miSelection = New System.Windows.Forms.MenuItem
        Me.miDraw = New System.Windows.Forms.MenuItem
        Me.miAdd = New System.Windows.Forms.MenuItem
        Me.miAnalysis = New System.Windows.Forms.MenuItem
        Me.miQuota = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miShowRuns = New System.Windows.Forms.MenuItem
        Me.miShowHomo = New System.Windows.Forms.MenuItem
        Me.miSetCutOff = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miGraph = New System.Windows.Forms.MenuItem
        Me.miHeterSNPs = New System.Windows.Forms.MenuItem
        Me.miAverage = New System.Windows.Forms.MenuItem
        Me.miProb = New System.Windows.Forms.MenuItem
        Me.miNoCallSNP = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mitextOutput = New System.Windows.Forms.MenuItem
        Me.miCycle = New System.Windows.Forms.MenuItem
        Me.miHomoSNP = New System.Windows.Forms.MenuItem
        Me.miHomoGrouped = New System.Windows.Forms.MenuItem
        Me.miHomoBlocksNoIdentical = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.miHomoRuns = New System.Windows.Forms.MenuItem
        Me.miView = New System.Windows.Forms.MenuItem
        Me.miColours = New System.Windows.Forms.MenuItem
        Me.miSNPs = New System.Windows.Forms.MenuItem
        Me.miCommon = New System.Windows.Forms.MenuItem
        Me.miCBlack = New System.Windows.Forms.MenuItem
        Me.miCWhite = New System.Windows.Forms.MenuItem
        Me.miCRed = New System.Windows.Forms.MenuItem
        Me.miCYellow = New System.Windows.Forms.MenuItem
        Me.miCGreen = New System.Windows.Forms.MenuItem
        Me.miCBlue = New System.Windows.Forms.MenuItem
        Me.miRare = New System.Windows.Forms.MenuItem
        Me.miRBlack = New System.Windows.Forms.MenuItem
        Me.miRWhite = New System.Windows.Forms.MenuItem
        Me.miRRed = New System.Windows.Forms.MenuItem
        Me.miRYellow = New System.Windows.Forms.MenuItem
        Me.miRGreen = New System.Windows.Forms.MenuItem
        Me.miRBlue = New System.Windows.Forms.MenuItem
        Me.miHetero = New System.Windows.Forms.MenuItem
        Me.miHBlack = New System.Windows.Forms.MenuItem
        Me.miHWhite = New System.Windows.Forms.MenuItem
        Me.miHRed = New System.Windows.Forms.MenuItem
        Me.miHYellow = New System.Windows.Forms.MenuItem
        Me.miHGreen = New System.Windows.Forms.MenuItem
        Me.miHBlue = New System.Windows.Forms.MenuItem
        Me.miNoCall = New System.Windows.Forms.MenuItem
        Me.miNBlack = New System.Windows.Forms.MenuItem
        Me.miNWhite = New System.Windows.Forms.MenuItem
        Me.miNRed = New System.Windows.Forms.MenuItem
        Me.miNYellow = New System.Windows.Forms.MenuItem
        Me.miNGreen = New System.Windows.Forms.MenuItem
        Me.miNBlue = New System.Windows.Forms.MenuItem
        Me.miIgnore = New System.Windows.Forms.MenuItem
        Me.miMicrosatellites = New System.Windows.Forms.MenuItem
        Me.miFounderM = New System.Windows.Forms.MenuItem
        Me.miFounderMBlack = New System.Windows.Forms.MenuItem
        Me.miFounderMWhite = New System.Windows.Forms.MenuItem
        Me.miFounderMRed = New System.Windows.Forms.MenuItem
        Me.miFounderMYellow = New System.Windows.Forms.MenuItem
        Me.miFounderMGreen = New System.Windows.Forms.MenuItem
        Me.miFounderMBlue = New System.Windows.Forms.MenuItem
        Me.miHomoM = New System.Windows.Forms.MenuItem
        Me.miHomoMBlack = New System.Windows.Forms.MenuItem
        Me.miHomoMWhite = New System.Windows.Forms.MenuItem
        Me.miHomoMred = New System.Windows.Forms.MenuItem
        Me.miHomoMYellow = New System.Windows.Forms.MenuItem
        Me.miHomoMGreen = New System.Windows.Forms.MenuItem
        Me.miHomoMBlue = New System.Windows.Forms.MenuItem
        Me.miHeteroM = New System.Windows.Forms.MenuItem
        Me.miHeteroMBlack = New System.Windows.Forms.MenuItem
        Me.miHeteroMWhite = New System.Windows.Forms.MenuItem
        Me.miHeteroMRed = New System.Windows.Forms.MenuItem
        Me.miHeteroMYellow = New System.Windows.Forms.MenuItem
        Me.miHeteroMGreen = New System.Windows.Forms.MenuItem
        Me.miHeteroMBlue = New System.Windows.Forms.MenuItem
        Me.miSize = New System.Windows.Forms.MenuItem
        Me.miSBlack = New System.Windows.Forms.MenuItem
        Me.miSWhite = New System.Windows.Forms.MenuItem
        Me.miSRed = New System.Windows.Forms.MenuItem
        Me.miSYellow = New System.Windows.Forms.MenuItem
        Me.miSGreen = New System.Windows.Forms.MenuItem
        Me.miSBlue = New System.Windows.Forms.MenuItem
        Me.miE = New System.Windows.Forms.MenuItem
        Me.miEBlack = New System.Windows.Forms.MenuItem
        Me.miEWhite = New System.Windows.Forms.MenuItem
        Me.miERed = New System.Windows.Forms.MenuItem
        Me.miEYellow = New System.Windows.Forms.MenuItem
        Me.miEGreen = New System.Windows.Forms.MenuItem
        Me.miEBlue = New System.Windows.Forms.MenuItem
        Me.miBG = New System.Windows.Forms.MenuItem
        Me.miBBlack = New System.Windows.Forms.MenuItem
        Me.miBWhite = New System.Windows.Forms.MenuItem
        Me.miBRed = New System.Windows.Forms.MenuItem
        Me.miBYellow = New System.Windows.Forms.MenuItem
        Me.miBGreen = New System.Windows.Forms.MenuItem
        Me.miBBlue = New System.Windows.Forms.MenuItem
        Me.mibWindows = New System.Windows.Forms.MenuItem
        Me.miStyle = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.miSLSolid = New System.Windows.Forms.MenuItem
        Me.miSLDash = New System.Windows.Forms.MenuItem
        Me.miSLDot = New System.Windows.Forms.MenuItem
        Me.miSLDD = New System.Windows.Forms.MenuItem
        Me.miSLDDD = New System.Windows.Forms.MenuItem
        Me.miSLNone = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.miELSolid = New System.Windows.Forms.MenuItem
        Me.miELDash = New System.Windows.Forms.MenuItem
        Me.miELDot = New System.Windows.Forms.MenuItem
        Me.miELDD = New System.Windows.Forms.MenuItem
        Me.miELDDD = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnicM = New System.Windows.Forms.MenuItem
        Me.mniMb = New System.Windows.Forms.MenuItem
        Me.miHighHetero = New System.Windows.Forms.MenuItem
        Me.miOrder = New System.Windows.Forms.MenuItem
        Me.miOrderSNPMicro = New System.Windows.Forms.MenuItem
        Me.miOrderMicorSNP = New System.Windows.Forms.MenuItem
        Me.miOrderSNPsOnly = New System.Windows.Forms.MenuItem
        Me.miScaleChromosome1 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.miShowSampleID = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.ttChromosome = New System.Windows.Forms.ToolTip(Me.components)
        Me.miShowPosition = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.tbp1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.p1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.p2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.p3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.p4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.p5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp6.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.p6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp7.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.p7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp8.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.p8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp9.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.p9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp10.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.p10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp11.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.p11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp12.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.p12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp13.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.p13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp14.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.p14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp15.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        CType(Me.p15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp16.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.p16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp17.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.p17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp18.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        CType(Me.p18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp19.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        CType(Me.p19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp20.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        CType(Me.p20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp21.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        CType(Me.p21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp22.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        CType(Me.p22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbp23.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        CType(Me.p25, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbp1)
        Me.TabControl1.Controls.Add(Me.tbp2)
        Me.TabControl1.Controls.Add(Me.tbp3)
        Me.TabControl1.Controls.Add(Me.tbp4)
        Me.TabControl1.Controls.Add(Me.tbp5)
        Me.TabControl1.Controls.Add(Me.tbp6)
        Me.TabControl1.Controls.Add(Me.tbp7)
        Me.TabControl1.Controls.Add(Me.tbp8)
        Me.TabControl1.Controls.Add(Me.tbp9)
        Me.TabControl1.Controls.Add(Me.tbp10)
        Me.TabControl1.Controls.Add(Me.tbp11)
        Me.TabControl1.Controls.Add(Me.tbp12)
        Me.TabControl1.Controls.Add(Me.tbp13)
        Me.TabControl1.Controls.Add(Me.tbp14)
        Me.TabControl1.Controls.Add(Me.tbp15)
        Me.TabControl1.Controls.Add(Me.tbp16)
        Me.TabControl1.Controls.Add(Me.tbp17)
        Me.TabControl1.Controls.Add(Me.tbp18)
        Me.TabControl1.Controls.Add(Me.tbp19)
        Me.TabControl1.Controls.Add(Me.tbp20)
        Me.TabControl1.Controls.Add(Me.tbp21)
        Me.TabControl1.Controls.Add(Me.tbp22)
        Me.TabControl1.Controls.Add(Me.tbp23)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(464, 600)
        Me.TabControl1.TabIndex = 0
        '
        'tbp1
        '
        Me.tbp1.Controls.Add(Me.GroupBox1)
        Me.tbp1.Location = New System.Drawing.Point(4, 22)
        Me.tbp1.Name = "tbp1"
        Me.tbp1.Size = New System.Drawing.Size(456, 574)
        Me.tbp1.TabIndex = 0
        Me.tbp1.Tag = "1"
        Me.tbp1.Text = "1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.p1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "1"
        Me.GroupBox1.Text = "Chromosome 1"
        '
        'p1
        '
        Me.p1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p1.Location = New System.Drawing.Point(3, 16)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(450, 555)
        Me.p1.TabIndex = 3
        Me.p1.TabStop = False
        Me.p1.Tag = "1"
        '
        'tbp2
        '
        Me.tbp2.Controls.Add(Me.GroupBox2)
        Me.tbp2.Location = New System.Drawing.Point(4, 22)
        Me.tbp2.Name = "tbp2"
        Me.tbp2.Size = New System.Drawing.Size(456, 574)
        Me.tbp2.TabIndex = 1
        Me.tbp2.Tag = "2"
        Me.tbp2.Text = "2"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.p2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "2"
        Me.GroupBox2.Text = "Chromosome 2"
        '
        'p2
        '
        Me.p2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p2.Location = New System.Drawing.Point(3, 16)
        Me.p2.Name = "p2"
        Me.p2.Size = New System.Drawing.Size(450, 555)
        Me.p2.TabIndex = 2
        Me.p2.TabStop = False
        Me.p2.Tag = "2"
        '
        'tbp3
        '
        Me.tbp3.Controls.Add(Me.GroupBox3)
        Me.tbp3.Location = New System.Drawing.Point(4, 22)
        Me.tbp3.Name = "tbp3"
        Me.tbp3.Size = New System.Drawing.Size(456, 574)
        Me.tbp3.TabIndex = 2
        Me.tbp3.Tag = "3"
        Me.tbp3.Text = "3"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.p3)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "3"
        Me.GroupBox3.Text = "Chromosome 3"
        '
        'p3
        '
        Me.p3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p3.Location = New System.Drawing.Point(3, 16)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(450, 555)
        Me.p3.TabIndex = 2
        Me.p3.TabStop = False
        Me.p3.Tag = "3"
        '
        'tbp4
        '
        Me.tbp4.Controls.Add(Me.GroupBox4)
        Me.tbp4.Location = New System.Drawing.Point(4, 22)
        Me.tbp4.Name = "tbp4"
        Me.tbp4.Size = New System.Drawing.Size(456, 574)
        Me.tbp4.TabIndex = 3
        Me.tbp4.Tag = "4"
        Me.tbp4.Text = "4"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.p4)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "4"
        Me.GroupBox4.Text = "Chromosome 4"
        '
        'p4
        '
        Me.p4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p4.Location = New System.Drawing.Point(3, 16)
        Me.p4.Name = "p4"
        Me.p4.Size = New System.Drawing.Size(450, 555)
        Me.p4.TabIndex = 2
        Me.p4.TabStop = False
        Me.p4.Tag = "4"
        '
        'tbp5
        '
        Me.tbp5.Controls.Add(Me.GroupBox5)
        Me.tbp5.Location = New System.Drawing.Point(4, 22)
        Me.tbp5.Name = "tbp5"
        Me.tbp5.Size = New System.Drawing.Size(456, 574)
        Me.tbp5.TabIndex = 4
        Me.tbp5.Tag = "5"
        Me.tbp5.Text = "5"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.p5)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Tag = "5"
        Me.GroupBox5.Text = "Chromosome 5"
        '
        'p5
        '
        Me.p5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p5.Location = New System.Drawing.Point(3, 16)
        Me.p5.Name = "p5"
        Me.p5.Size = New System.Drawing.Size(450, 555)
        Me.p5.TabIndex = 2
        Me.p5.TabStop = False
        Me.p5.Tag = "5"
        '
        'tbp6
        '
        Me.tbp6.Controls.Add(Me.GroupBox6)
        Me.tbp6.Location = New System.Drawing.Point(4, 22)
        Me.tbp6.Name = "tbp6"
        Me.tbp6.Size = New System.Drawing.Size(456, 574)
        Me.tbp6.TabIndex = 5
        Me.tbp6.Tag = "6"
        Me.tbp6.Text = "6"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.p6)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Tag = "6"
        Me.GroupBox6.Text = "Chromosome 6"
        '
        'p6
        '
        Me.p6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p6.Location = New System.Drawing.Point(3, 16)
        Me.p6.Name = "p6"
        Me.p6.Size = New System.Drawing.Size(450, 555)
        Me.p6.TabIndex = 2
        Me.p6.TabStop = False
        Me.p6.Tag = "6"
        '
        'tbp7
        '
        Me.tbp7.Controls.Add(Me.GroupBox7)
        Me.tbp7.Location = New System.Drawing.Point(4, 22)
        Me.tbp7.Name = "tbp7"
        Me.tbp7.Size = New System.Drawing.Size(456, 574)
        Me.tbp7.TabIndex = 6
        Me.tbp7.Tag = "7"
        Me.tbp7.Text = "7"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.p7)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Tag = "7"
        Me.GroupBox7.Text = "Chromosome 7"
        '
        'p7
        '
        Me.p7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p7.Location = New System.Drawing.Point(3, 16)
        Me.p7.Name = "p7"
        Me.p7.Size = New System.Drawing.Size(450, 555)
        Me.p7.TabIndex = 2
        Me.p7.TabStop = False
        Me.p7.Tag = "7"
        '
        'tbp8
        '
        Me.tbp8.Controls.Add(Me.GroupBox8)
        Me.tbp8.Location = New System.Drawing.Point(4, 22)
        Me.tbp8.Name = "tbp8"
        Me.tbp8.Size = New System.Drawing.Size(456, 574)
        Me.tbp8.TabIndex = 7
        Me.tbp8.Tag = "8"
        Me.tbp8.Text = "8"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.p8)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox8.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Tag = "8"
        Me.GroupBox8.Text = "Chromosome 8"
        '
        'p8
        '
        Me.p8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p8.Location = New System.Drawing.Point(3, 16)
        Me.p8.Name = "p8"
        Me.p8.Size = New System.Drawing.Size(450, 555)
        Me.p8.TabIndex = 2
        Me.p8.TabStop = False
        Me.p8.Tag = "8"
        '
        'tbp9
        '
        Me.tbp9.Controls.Add(Me.GroupBox9)
        Me.tbp9.Location = New System.Drawing.Point(4, 22)
        Me.tbp9.Name = "tbp9"
        Me.tbp9.Size = New System.Drawing.Size(456, 574)
        Me.tbp9.TabIndex = 8
        Me.tbp9.Tag = "9"
        Me.tbp9.Text = "9"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.p9)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Tag = "9"
        Me.GroupBox9.Text = "Chromosome 9"
        '
        'p9
        '
        Me.p9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p9.Location = New System.Drawing.Point(3, 16)
        Me.p9.Name = "p9"
        Me.p9.Size = New System.Drawing.Size(450, 555)
        Me.p9.TabIndex = 2
        Me.p9.TabStop = False
        Me.p9.Tag = "9"
        '
        'tbp10
        '
        Me.tbp10.Controls.Add(Me.GroupBox10)
        Me.tbp10.Location = New System.Drawing.Point(4, 22)
        Me.tbp10.Name = "tbp10"
        Me.tbp10.Size = New System.Drawing.Size(456, 574)
        Me.tbp10.TabIndex = 9
        Me.tbp10.Tag = "10"
        Me.tbp10.Text = "10"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.p10)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox10.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Tag = "10"
        Me.GroupBox10.Text = "Chromosome 10"
        '
        'p10
        '
        Me.p10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p10.Location = New System.Drawing.Point(3, 16)
        Me.p10.Name = "p10"
        Me.p10.Size = New System.Drawing.Size(450, 555)
        Me.p10.TabIndex = 2
        Me.p10.TabStop = False
        Me.p10.Tag = "10"
        '
        'tbp11
        '
        Me.tbp11.Controls.Add(Me.GroupBox11)
        Me.tbp11.Location = New System.Drawing.Point(4, 22)
        Me.tbp11.Name = "tbp11"
        Me.tbp11.Size = New System.Drawing.Size(456, 574)
        Me.tbp11.TabIndex = 10
        Me.tbp11.Tag = "11"
        Me.tbp11.Text = "11"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.p11)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox11.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Tag = "11"
        Me.GroupBox11.Text = "Chromosome 11"
        '
        'p11
        '
        Me.p11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p11.Location = New System.Drawing.Point(3, 16)
        Me.p11.Name = "p11"
        Me.p11.Size = New System.Drawing.Size(450, 555)
        Me.p11.TabIndex = 2
        Me.p11.TabStop = False
        Me.p11.Tag = "11"
        '
        'tbp12
        '
        Me.tbp12.Controls.Add(Me.GroupBox12)
        Me.tbp12.Location = New System.Drawing.Point(4, 22)
        Me.tbp12.Name = "tbp12"
        Me.tbp12.Size = New System.Drawing.Size(456, 574)
        Me.tbp12.TabIndex = 11
        Me.tbp12.Tag = "12"
        Me.tbp12.Text = "12"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.p12)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox12.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox12.TabIndex = 1
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Tag = "12"
        Me.GroupBox12.Text = "Chromosome 12"
        '
        'p12
        '
        Me.p12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p12.Location = New System.Drawing.Point(3, 16)
        Me.p12.Name = "p12"
        Me.p12.Size = New System.Drawing.Size(450, 555)
        Me.p12.TabIndex = 2
        Me.p12.TabStop = False
        Me.p12.Tag = "12"
        '
        'tbp13
        '
        Me.tbp13.Controls.Add(Me.GroupBox13)
        Me.tbp13.Location = New System.Drawing.Point(4, 22)
        Me.tbp13.Name = "tbp13"
        Me.tbp13.Size = New System.Drawing.Size(456, 574)
        Me.tbp13.TabIndex = 12
        Me.tbp13.Tag = "13"
        Me.tbp13.Text = "13"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.p13)
        Me.GroupBox13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox13.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Tag = "13"
        Me.GroupBox13.Text = "Chromosome 13"
        '
        'p13
        '
        Me.p13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p13.Location = New System.Drawing.Point(3, 16)
        Me.p13.Name = "p13"
        Me.p13.Size = New System.Drawing.Size(450, 555)
        Me.p13.TabIndex = 2
        Me.p13.TabStop = False
        Me.p13.Tag = "13"
        '
        'tbp14
        '
        Me.tbp14.Controls.Add(Me.GroupBox14)
        Me.tbp14.Location = New System.Drawing.Point(4, 22)
        Me.tbp14.Name = "tbp14"
        Me.tbp14.Size = New System.Drawing.Size(456, 574)
        Me.tbp14.TabIndex = 13
        Me.tbp14.Tag = "14"
        Me.tbp14.Text = "14"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.p14)
        Me.GroupBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox14.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox14.TabIndex = 1
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Tag = "14"
        Me.GroupBox14.Text = "Chromosome 14"
        '
        'p14
        '
        Me.p14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p14.Location = New System.Drawing.Point(3, 16)
        Me.p14.Name = "p14"
        Me.p14.Size = New System.Drawing.Size(450, 555)
        Me.p14.TabIndex = 2
        Me.p14.TabStop = False
        Me.p14.Tag = "14"
        '
        'tbp15
        '
        Me.tbp15.Controls.Add(Me.GroupBox15)
        Me.tbp15.Location = New System.Drawing.Point(4, 22)
        Me.tbp15.Name = "tbp15"
        Me.tbp15.Size = New System.Drawing.Size(456, 574)
        Me.tbp15.TabIndex = 14
        Me.tbp15.Tag = "15"
        Me.tbp15.Text = "15"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.p15)
        Me.GroupBox15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox15.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox15.TabIndex = 1
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Tag = "15"
        Me.GroupBox15.Text = "Chromosome 15"
        '
        'p15
        '
        Me.p15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p15.Location = New System.Drawing.Point(3, 16)
        Me.p15.Name = "p15"
        Me.p15.Size = New System.Drawing.Size(450, 555)
        Me.p15.TabIndex = 2
        Me.p15.TabStop = False
        Me.p15.Tag = "15"
        '
        'tbp16
        '
        Me.tbp16.Controls.Add(Me.GroupBox16)
        Me.tbp16.Location = New System.Drawing.Point(4, 22)
        Me.tbp16.Name = "tbp16"
        Me.tbp16.Size = New System.Drawing.Size(456, 574)
        Me.tbp16.TabIndex = 15
        Me.tbp16.Tag = "16"
        Me.tbp16.Text = "16"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.p16)
        Me.GroupBox16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox16.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Tag = "16"
        Me.GroupBox16.Text = "Chromosome 16"
        '
        'p16
        '
        Me.p16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p16.Location = New System.Drawing.Point(3, 16)
        Me.p16.Name = "p16"
        Me.p16.Size = New System.Drawing.Size(450, 555)
        Me.p16.TabIndex = 2
        Me.p16.TabStop = False
        Me.p16.Tag = "16"
        '
        'tbp17
        '
        Me.tbp17.Controls.Add(Me.GroupBox17)
        Me.tbp17.Location = New System.Drawing.Point(4, 22)
        Me.tbp17.Name = "tbp17"
        Me.tbp17.Size = New System.Drawing.Size(456, 574)
        Me.tbp17.TabIndex = 16
        Me.tbp17.Tag = "17"
        Me.tbp17.Text = "17"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.p17)
        Me.GroupBox17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox17.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Tag = "17"
        Me.GroupBox17.Text = "Chromosome 17"
        '
        'p17
        '
        Me.p17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p17.Location = New System.Drawing.Point(3, 16)
        Me.p17.Name = "p17"
        Me.p17.Size = New System.Drawing.Size(450, 555)
        Me.p17.TabIndex = 2
        Me.p17.TabStop = False
        Me.p17.Tag = "17"
        '
        'tbp18
        '
        Me.tbp18.Controls.Add(Me.GroupBox18)
        Me.tbp18.Location = New System.Drawing.Point(4, 22)
        Me.tbp18.Name = "tbp18"
        Me.tbp18.Size = New System.Drawing.Size(456, 574)
        Me.tbp18.TabIndex = 17
        Me.tbp18.Tag = "18"
        Me.tbp18.Text = "18"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.p18)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox18.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox18.TabIndex = 1
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Tag = "18"
        Me.GroupBox18.Text = "Chromosome 18"
        '
        'p18
        '
        Me.p18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p18.Location = New System.Drawing.Point(3, 16)
        Me.p18.Name = "p18"
        Me.p18.Size = New System.Drawing.Size(450, 555)
        Me.p18.TabIndex = 2
        Me.p18.TabStop = False
        Me.p18.Tag = "18"
        '
        'tbp19
        '
        Me.tbp19.Controls.Add(Me.GroupBox19)
        Me.tbp19.Location = New System.Drawing.Point(4, 22)
        Me.tbp19.Name = "tbp19"
        Me.tbp19.Size = New System.Drawing.Size(456, 574)
        Me.tbp19.TabIndex = 18
        Me.tbp19.Tag = "19"
        Me.tbp19.Text = "19"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.p19)
        Me.GroupBox19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox19.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox19.TabIndex = 1
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Tag = "19"
        Me.GroupBox19.Text = "Chromosome 19"
        '
        'p19
        '
        Me.p19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p19.Location = New System.Drawing.Point(3, 16)
        Me.p19.Name = "p19"
        Me.p19.Size = New System.Drawing.Size(450, 555)
        Me.p19.TabIndex = 2
        Me.p19.TabStop = False
        Me.p19.Tag = "19"
        '
        'tbp20
        '
        Me.tbp20.Controls.Add(Me.GroupBox20)
        Me.tbp20.Location = New System.Drawing.Point(4, 22)
        Me.tbp20.Name = "tbp20"
        Me.tbp20.Size = New System.Drawing.Size(456, 574)
        Me.tbp20.TabIndex = 19
        Me.tbp20.Tag = "20"
        Me.tbp20.Text = "20"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.p20)
        Me.GroupBox20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox20.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox20.TabIndex = 1
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Tag = "20"
        Me.GroupBox20.Text = "Chromosome 20"
        '
        'p20
        '
        Me.p20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p20.Location = New System.Drawing.Point(3, 16)
        Me.p20.Name = "p20"
        Me.p20.Size = New System.Drawing.Size(450, 555)
        Me.p20.TabIndex = 2
        Me.p20.TabStop = False
        Me.p20.Tag = "20"
        '
        'tbp21
        '
        Me.tbp21.Controls.Add(Me.GroupBox21)
        Me.tbp21.Location = New System.Drawing.Point(4, 22)
        Me.tbp21.Name = "tbp21"
        Me.tbp21.Size = New System.Drawing.Size(456, 574)
        Me.tbp21.TabIndex = 20
        Me.tbp21.Tag = "21"
        Me.tbp21.Text = "21"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.p21)
        Me.GroupBox21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox21.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox21.TabIndex = 1
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Tag = "21"
        Me.GroupBox21.Text = "Chromosome 21"
        '
        'p21
        '
        Me.p21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p21.Location = New System.Drawing.Point(3, 16)
        Me.p21.Name = "p21"
        Me.p21.Size = New System.Drawing.Size(450, 555)
        Me.p21.TabIndex = 2
        Me.p21.TabStop = False
        Me.p21.Tag = "21"
        '
        'tbp22
        '
        Me.tbp22.Controls.Add(Me.GroupBox22)
        Me.tbp22.Location = New System.Drawing.Point(4, 22)
        Me.tbp22.Name = "tbp22"
        Me.tbp22.Size = New System.Drawing.Size(456, 574)
        Me.tbp22.TabIndex = 21
        Me.tbp22.Tag = "22"
        Me.tbp22.Text = "22"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.p22)
        Me.GroupBox22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox22.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox22.TabIndex = 1
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Tag = "22"
        Me.GroupBox22.Text = "Chromosome 22"
        '
        'p22
        '
        Me.p22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p22.Location = New System.Drawing.Point(3, 16)
        Me.p22.Name = "p22"
        Me.p22.Size = New System.Drawing.Size(450, 555)
        Me.p22.TabIndex = 2
        Me.p22.TabStop = False
        Me.p22.Tag = "22"
        '
        'tbp23
        '
        Me.tbp23.Controls.Add(Me.GroupBox25)
        Me.tbp23.Location = New System.Drawing.Point(4, 22)
        Me.tbp23.Name = "tbp23"
        Me.tbp23.Size = New System.Drawing.Size(456, 574)
        Me.tbp23.TabIndex = 22
        Me.tbp23.Tag = "23"
        Me.tbp23.Text = "X"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.p25)
        Me.GroupBox25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox25.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(456, 574)
        Me.GroupBox25.TabIndex = 1
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Tag = "25"
        Me.GroupBox25.Text = "Chromosome X"
        '
        'p25
        '
        Me.p25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p25.Location = New System.Drawing.Point(3, 16)
        Me.p25.Name = "p25"
        Me.p25.Size = New System.Drawing.Size(450, 555)
        Me.p25.TabIndex = 2
        Me.p25.TabStop = False
        Me.p25.Tag = "25"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile, Me.miSelection, Me.miAnalysis, Me.miView})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSaveCurrent, Me.miSaveAll, Me.miWriteFile, Me.MenuItem5, Me.mniExit})
        Me.miFile.Text = "File"
        '
        'miSaveCurrent
        '
        Me.miSaveCurrent.Index = 0
        Me.miSaveCurrent.Text = "Save current picture"
        '
        'miSaveAll
        '
        Me.miSaveAll.Index = 1
        Me.miSaveAll.Text = "Save all chromosome pictures"
        '
        'miWriteFile
        '
        Me.miWriteFile.Index = 2
        Me.miWriteFile.Text = "Write to file"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'mniExit
        '
        Me.mniExit.Index = 4
        Me.mniExit.Text = "Exit"
        '
        'miSelection
        '
        Me.miSelection.Index = 1
        Me.miSelection.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miDraw, Me.miAdd})
        Me.miSelection.Text = "Selection"
        '
        'miDraw
        '
        Me.miDraw.Enabled = False
        Me.miDraw.Index = 0
        Me.miDraw.Text = "Draw"
        '
        'miAdd
        '
        Me.miAdd.Enabled = False
        Me.miAdd.Index = 1
        Me.miAdd.Text = "Add"
        '
        'miAnalysis
        '
        Me.miAnalysis.Index = 2
        Me.miAnalysis.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miQuota, Me.MenuItem3, Me.miSetCutOff, Me.MenuItem2, Me.miGraph, Me.miHeterSNPs, Me.miAverage, Me.miProb, Me.miNoCallSNP, Me.MenuItem4, Me.mitextOutput, Me.MenuItem6, Me.miHomoRuns})
        Me.miAnalysis.Text = "Analysis"
        '
        'miQuota
        '
        Me.miQuota.Index = 0
        Me.miQuota.Text = "Homozygous Quota"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miShowRuns, Me.miShowHomo})
        Me.MenuItem3.Text = "Homozygous blocks"
        '
        'miShowRuns
        '
        Me.miShowRuns.Checked = True
        Me.miShowRuns.Index = 0
        Me.miShowRuns.Text = "Non-identical genotypes"
        '
        'miShowHomo
        '
        Me.miShowHomo.Checked = True
        Me.miShowHomo.Index = 1
        Me.miShowHomo.Text = "Identical genotypes"
        '
        'miSetCutOff
        '
        Me.miSetCutOff.Index = 2
        Me.miSetCutOff.Text = "Set homozygous block cut off"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'miGraph
        '
        Me.miGraph.Index = 4
        Me.miGraph.Text = "SNP graph"
        '
        'miHeterSNPs
        '
        Me.miHeterSNPs.Index = 5
        Me.miHeterSNPs.Text = "Heterozygous SNPs"
        '
        'miAverage
        '
        Me.miAverage.Index = 6
        Me.miAverage.Text = "Heterozygous SNP density"
        '
        'miProb
        '
        Me.miProb.Index = 7
        Me.miProb.Text = "Homozygous run"
        '
        'miNoCallSNP
        '
        Me.miNoCallSNP.Index = 8
        Me.miNoCallSNP.Text = "'NoCall' SNPs"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 9
        Me.MenuItem4.Text = "-"
        '
        'mitextOutput
        '
        Me.mitextOutput.Index = 10
        Me.mitextOutput.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCycle, Me.miHomoSNP, Me.miHomoGrouped, Me.miHomoBlocksNoIdentical})
        Me.mitextOutput.Text = "Text output"
        '
        'miCycle
        '
        Me.miCycle.Index = 0
        Me.miCycle.Text = "Analyse all Chromosomes"
        '
        'miHomoSNP
        '
        Me.miHomoSNP.Index = 1
        Me.miHomoSNP.Text = "Homozygous blocks (identical genotypes)"
        '
        'miHomoGrouped
        '
        Me.miHomoGrouped.Index = 2
        Me.miHomoGrouped.Text = "Homozygous blocks (grouped genotypes)..."
        '
        'miHomoBlocksNoIdentical
        '
        Me.miHomoBlocksNoIdentical.Index = 3
        Me.miHomoBlocksNoIdentical.Text = "Homozygous blocks (non-identical genotypes)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 11
        Me.MenuItem6.Text = "-"
        '
        'miHomoRuns
        '
        Me.miHomoRuns.Index = 12
        Me.miHomoRuns.Text = "Homozygous runs"
        '
        'miView
        '
        Me.miView.Index = 3
        Me.miView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miColours, Me.miStyle, Me.MenuItem1, Me.miHighHetero, Me.miOrder, Me.miScaleChromosome1, Me.MenuItem7})
        Me.miView.Text = "Options"
        '
        'miColours
        '
        Me.miColours.Index = 0
        Me.miColours.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSNPs, Me.miMicrosatellites, Me.miSize, Me.miE, Me.miBG})
        Me.miColours.Text = "Colours"
        '
        'miSNPs
        '
        Me.miSNPs.Index = 0
        Me.miSNPs.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCommon, Me.miRare, Me.miHetero, Me.miNoCall})
        Me.miSNPs.Text = "SNPs"
        '
        'miCommon
        '
        Me.miCommon.Index = 0
        Me.miCommon.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCBlack, Me.miCWhite, Me.miCRed, Me.miCYellow, Me.miCGreen, Me.miCBlue})
        Me.miCommon.Text = "Common homozygous genotypes"
        '
        'miCBlack
        '
        Me.miCBlack.Checked = True
        Me.miCBlack.Index = 0
        Me.miCBlack.Text = "Black"
        '
        'miCWhite
        '
        Me.miCWhite.Index = 1
        Me.miCWhite.Text = "White"
        '
        'miCRed
        '
        Me.miCRed.Index = 2
        Me.miCRed.Text = "Red"
        '
        'miCYellow
        '
        Me.miCYellow.Index = 3
        Me.miCYellow.Text = "Yellow"
        '
        'miCGreen
        '
        Me.miCGreen.Index = 4
        Me.miCGreen.Text = "Green"
        '
        'miCBlue
        '
        Me.miCBlue.Index = 5
        Me.miCBlue.Text = "Blue"
        '
        'miRare
        '
        Me.miRare.Index = 1
        Me.miRare.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRBlack, Me.miRWhite, Me.miRRed, Me.miRYellow, Me.miRGreen, Me.miRBlue})
        Me.miRare.Text = "Rare homozygous genotypes"
        '
        'miRBlack
        '
        Me.miRBlack.Index = 0
        Me.miRBlack.Text = "Black"
        '
        'miRWhite
        '
        Me.miRWhite.Index = 1
        Me.miRWhite.Text = "White"
        '
        'miRRed
        '
        Me.miRRed.Index = 2
        Me.miRRed.Text = "Red"
        '
        'miRYellow
        '
        Me.miRYellow.Checked = True
        Me.miRYellow.Index = 3
        Me.miRYellow.Text = "Yellow"
        '
        'miRGreen
        '
        Me.miRGreen.Index = 4
        Me.miRGreen.Text = "Green"
        '
        'miRBlue
        '
        Me.miRBlue.Index = 5
        Me.miRBlue.Text = "Blue"
        '
        'miHetero
        '
        Me.miHetero.Index = 2
        Me.miHetero.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHBlack, Me.miHWhite, Me.miHRed, Me.miHYellow, Me.miHGreen, Me.miHBlue})
        Me.miHetero.Text = "Heterozygous genotypes"
        '
        'miHBlack
        '
        Me.miHBlack.Index = 0
        Me.miHBlack.Text = "Black"
        '
        'miHWhite
        '
        Me.miHWhite.Index = 1
        Me.miHWhite.Text = "White"
        '
        'miHRed
        '
        Me.miHRed.Index = 2
        Me.miHRed.Text = "Red"
        '
        'miHYellow
        '
        Me.miHYellow.Checked = True
        Me.miHYellow.Index = 3
        Me.miHYellow.Text = "Yellow"
        '
        'miHGreen
        '
        Me.miHGreen.Index = 4
        Me.miHGreen.Text = "Green"
        '
        'miHBlue
        '
        Me.miHBlue.Index = 5
        Me.miHBlue.Text = "Blue"
        '
        'miNoCall
        '
        Me.miNoCall.Index = 3
        Me.miNoCall.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNBlack, Me.miNWhite, Me.miNRed, Me.miNYellow, Me.miNGreen, Me.miNBlue, Me.miIgnore})
        Me.miNoCall.Text = "No Calls"
        '
        'miNBlack
        '
        Me.miNBlack.Index = 0
        Me.miNBlack.Text = "Black"
        '
        'miNWhite
        '
        Me.miNWhite.Index = 1
        Me.miNWhite.Text = "White"
        '
        'miNRed
        '
        Me.miNRed.Index = 2
        Me.miNRed.Text = "Red"
        '
        'miNYellow
        '
        Me.miNYellow.Index = 3
        Me.miNYellow.Text = "Yellow"
        '
        'miNGreen
        '
        Me.miNGreen.Index = 4
        Me.miNGreen.Text = "Green"
        '
        'miNBlue
        '
        Me.miNBlue.Index = 5
        Me.miNBlue.Text = "Blue"
        '
        'miIgnore
        '
        Me.miIgnore.Checked = True
        Me.miIgnore.Index = 6
        Me.miIgnore.Text = "Ignore"
        '
        'miMicrosatellites
        '
        Me.miMicrosatellites.Index = 1
        Me.miMicrosatellites.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFounderM, Me.miHomoM, Me.miHeteroM})
        Me.miMicrosatellites.Text = "Microsatellites"
        '
        'miFounderM
        '
        Me.miFounderM.Index = 0
        Me.miFounderM.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFounderMBlack, Me.miFounderMWhite, Me.miFounderMRed, Me.miFounderMYellow, Me.miFounderMGreen, Me.miFounderMBlue})
        Me.miFounderM.Text = "Founder haplotypes"
        '
        'miFounderMBlack
        '
        Me.miFounderMBlack.Index = 0
        Me.miFounderMBlack.Text = "Black"
        '
        'miFounderMWhite
        '
        Me.miFounderMWhite.Index = 1
        Me.miFounderMWhite.Text = "White"
        '
        'miFounderMRed
        '
        Me.miFounderMRed.Checked = True
        Me.miFounderMRed.Index = 2
        Me.miFounderMRed.Text = "Red"
        '
        'miFounderMYellow
        '
        Me.miFounderMYellow.Index = 3
        Me.miFounderMYellow.Text = "Yellow"
        '
        'miFounderMGreen
        '
        Me.miFounderMGreen.Index = 4
        Me.miFounderMGreen.Text = "Green"
        '
        'miFounderMBlue
        '
        Me.miFounderMBlue.Index = 5
        Me.miFounderMBlue.Text = "Blue"
        '
        'miHomoM
        '
        Me.miHomoM.Index = 1
        Me.miHomoM.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHomoMBlack, Me.miHomoMWhite, Me.miHomoMred, Me.miHomoMYellow, Me.miHomoMGreen, Me.miHomoMBlue})
        Me.miHomoM.Text = "Homozygous genotypes"
        '
        'miHomoMBlack
        '
        Me.miHomoMBlack.Index = 0
        Me.miHomoMBlack.Text = "Black"
        '
        'miHomoMWhite
        '
        Me.miHomoMWhite.Index = 1
        Me.miHomoMWhite.Text = "White"
        '
        'miHomoMred
        '
        Me.miHomoMred.Index = 2
        Me.miHomoMred.Text = "Red"
        '
        'miHomoMYellow
        '
        Me.miHomoMYellow.Index = 3
        Me.miHomoMYellow.Text = "Yellow"
        '
        'miHomoMGreen
        '
        Me.miHomoMGreen.Index = 4
        Me.miHomoMGreen.Text = "Green"
        '
        'miHomoMBlue
        '
        Me.miHomoMBlue.Checked = True
        Me.miHomoMBlue.Index = 5
        Me.miHomoMBlue.Text = "Blue"
        '
        'miHeteroM
        '
        Me.miHeteroM.Index = 2
        Me.miHeteroM.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHeteroMBlack, Me.miHeteroMWhite, Me.miHeteroMRed, Me.miHeteroMYellow, Me.miHeteroMGreen, Me.miHeteroMBlue})
        Me.miHeteroM.Text = "Heterozygous genotypes"
        '
        'miHeteroMBlack
        '
        Me.miHeteroMBlack.Index = 0
        Me.miHeteroMBlack.Text = "Black"
        '
        'miHeteroMWhite
        '
        Me.miHeteroMWhite.Index = 1
        Me.miHeteroMWhite.Text = "White"
        '
        'miHeteroMRed
        '
        Me.miHeteroMRed.Index = 2
        Me.miHeteroMRed.Text = "Red"
        '
        'miHeteroMYellow
        '
        Me.miHeteroMYellow.Checked = True
        Me.miHeteroMYellow.Index = 3
        Me.miHeteroMYellow.Text = "Yellow"
        '
        'miHeteroMGreen
        '
        Me.miHeteroMGreen.Index = 4
        Me.miHeteroMGreen.Text = "Green"
        '
        'miHeteroMBlue
        '
        Me.miHeteroMBlue.Index = 5
        Me.miHeteroMBlue.Text = "Blue"
        '
        'miSize
        '
        Me.miSize.Index = 2
        Me.miSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSBlack, Me.miSWhite, Me.miSRed, Me.miSYellow, Me.miSGreen, Me.miSBlue})
        Me.miSize.Text = "Size markers"
        '
        'miSBlack
        '
        Me.miSBlack.Checked = True
        Me.miSBlack.Index = 0
        Me.miSBlack.Text = "Black"
        '
        'miSWhite
        '
        Me.miSWhite.Index = 1
        Me.miSWhite.Text = "White"
        '
        'miSRed
        '
        Me.miSRed.Index = 2
        Me.miSRed.Text = "Red"
        '
        'miSYellow
        '
        Me.miSYellow.Index = 3
        Me.miSYellow.Text = "Yellow"
        '
        'miSGreen
        '
        Me.miSGreen.Index = 4
        Me.miSGreen.Text = "Green"
        '
        'miSBlue
        '
        Me.miSBlue.Index = 5
        Me.miSBlue.Text = "Blue"
        '
        'miE
        '
        Me.miE.Index = 3
        Me.miE.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEBlack, Me.miEWhite, Me.miERed, Me.miEYellow, Me.miEGreen, Me.miEBlue})
        Me.miE.Text = "Centromere marker"
        '
        'miEBlack
        '
        Me.miEBlack.Checked = True
        Me.miEBlack.Index = 0
        Me.miEBlack.Text = "Black"
        '
        'miEWhite
        '
        Me.miEWhite.Index = 1
        Me.miEWhite.Text = "White"
        '
        'miERed
        '
        Me.miERed.Index = 2
        Me.miERed.Text = "Red"
        '
        'miEYellow
        '
        Me.miEYellow.Index = 3
        Me.miEYellow.Text = "Yellow"
        '
        'miEGreen
        '
        Me.miEGreen.Index = 4
        Me.miEGreen.Text = "Green"
        '
        'miEBlue
        '
        Me.miEBlue.Index = 5
        Me.miEBlue.Text = "Blue"
        '
        'miBG
        '
        Me.miBG.Index = 4
        Me.miBG.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miBBlack, Me.miBWhite, Me.miBRed, Me.miBYellow, Me.miBGreen, Me.miBBlue, Me.mibWindows})
        Me.miBG.Text = "Background"
        '
        'miBBlack
        '
        Me.miBBlack.Index = 0
        Me.miBBlack.Text = "Black"
        '
        'miBWhite
        '
        Me.miBWhite.Checked = True
        Me.miBWhite.Index = 1
        Me.miBWhite.Text = "White"
        '
        'miBRed
        '
        Me.miBRed.Index = 2
        Me.miBRed.Text = "Red"
        '
        'miBYellow
        '
        Me.miBYellow.Index = 3
        Me.miBYellow.Text = "Yellow"
        '
        'miBGreen
        '
        Me.miBGreen.Index = 4
        Me.miBGreen.Text = "Green"
        '
        'miBBlue
        '
        Me.miBBlue.Index = 5
        Me.miBBlue.Text = "Blue"
        '
        'mibWindows
        '
        Me.mibWindows.Index = 6
        Me.mibWindows.Text = "Windows back ground"
        '
        'miStyle
        '
        Me.miStyle.Index = 1
        Me.miStyle.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem44, Me.MenuItem45})
        Me.miStyle.Text = "Line style"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 0
        Me.MenuItem44.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSLSolid, Me.miSLDash, Me.miSLDot, Me.miSLDD, Me.miSLDDD, Me.miSLNone})
        Me.MenuItem44.Text = "Size markers"
        '
        'miSLSolid
        '
        Me.miSLSolid.Index = 0
        Me.miSLSolid.Text = "Solid"
        '
        'miSLDash
        '
        Me.miSLDash.Index = 1
        Me.miSLDash.Text = "Dashes"
        '
        'miSLDot
        '
        Me.miSLDot.Checked = True
        Me.miSLDot.Index = 2
        Me.miSLDot.Text = "Dots"
        '
        'miSLDD
        '
        Me.miSLDD.Index = 3
        Me.miSLDD.Text = "Dash Dots"
        '
        'miSLDDD
        '
        Me.miSLDDD.Index = 4
        Me.miSLDDD.Text = "Dash dot dot"
        '
        'miSLNone
        '
        Me.miSLNone.Index = 5
        Me.miSLNone.Text = "None"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 1
        Me.MenuItem45.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miELSolid, Me.miELDash, Me.miELDot, Me.miELDD, Me.miELDDD})
        Me.MenuItem45.Text = "Centromere marker"
        '
        'miELSolid
        '
        Me.miELSolid.Index = 0
        Me.miELSolid.Text = "Solid"
        '
        'miELDash
        '
        Me.miELDash.Index = 1
        Me.miELDash.Text = "Dashes"
        '
        'miELDot
        '
        Me.miELDot.Checked = True
        Me.miELDot.Index = 2
        Me.miELDot.Text = "Dots"
        '
        'miELDD
        '
        Me.miELDD.Index = 3
        Me.miELDD.Text = "Dash Dots"
        '
        'miELDDD
        '
        Me.miELDDD.Index = 4
        Me.miELDDD.Text = "Dash dot dot"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnicM, Me.mniMb})
        Me.MenuItem1.Text = "Distance units"
        '
        'mnicM
        '
        Me.mnicM.Index = 0
        Me.mnicM.Text = "Centimorgan."
        '
        'mniMb
        '
        Me.mniMb.Checked = True
        Me.mniMb.Index = 1
        Me.mniMb.Text = "Mega bases."
        '
        'miHighHetero
        '
        Me.miHighHetero.Checked = True
        Me.miHighHetero.Index = 3
        Me.miHighHetero.Text = "Highlight heterozygous SNPs"
        '
        'miOrder
        '
        Me.miOrder.Index = 4
        Me.miOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOrderSNPMicro, Me.miOrderMicorSNP, Me.miOrderSNPsOnly})
        Me.miOrder.Text = "SNP, microsateliite order"
        '
        'miOrderSNPMicro
        '
        Me.miOrderSNPMicro.Checked = True
        Me.miOrderSNPMicro.Index = 0
        Me.miOrderSNPMicro.Text = "SNPs then microsatellites"
        '
        'miOrderMicorSNP
        '
        Me.miOrderMicorSNP.Index = 1
        Me.miOrderMicorSNP.Text = "Microsatellites then SNPs"
        '
        'miOrderSNPsOnly
        '
        Me.miOrderSNPsOnly.Index = 2
        Me.miOrderSNPsOnly.Text = "SNPs only"
        '
        'miScaleChromosome1
        '
        Me.miScaleChromosome1.Index = 5
        Me.miScaleChromosome1.Text = "Scale to chromosome 1"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miShowPosition, Me.miShowSampleID})
        Me.MenuItem7.Text = "Cursor label"
        '
        'miShowSampleID
        '
        Me.miShowSampleID.Checked = True
        Me.miShowSampleID.Index = 1
        Me.miShowSampleID.Text = "Show sample ID"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = -1
        Me.MenuItem48.Text = ""
        '
        'miShowPosition
        '
        Me.miShowPosition.Checked = True
        Me.miShowPosition.Index = 0
        Me.miShowPosition.Text = "Show position"
        Me.miShowPosition.Visible = False
        '
        'frmChromosome
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(472, 1623)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(472, 623)
        Me.Name = "frmChromosome"
        Me.Text = "Chromosome View."
        Me.TabControl1.ResumeLayout(False)
        Me.tbp1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.p1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.p2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.p3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.p4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.p5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp6.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.p6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp7.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.p7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp8.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.p8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp9.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.p9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp10.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.p10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp11.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.p11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp12.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.p12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp13.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.p13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp14.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        CType(Me.p14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp15.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        CType(Me.p15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp16.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        CType(Me.p16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp17.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.p17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp18.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        CType(Me.p18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp19.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        CType(Me.p19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp20.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        CType(Me.p20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp21.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        CType(Me.p21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp22.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        CType(Me.p22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbp23.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        CType(Me.p25, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
