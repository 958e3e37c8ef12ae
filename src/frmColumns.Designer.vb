Partial Public Class frmColumns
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

    Friend WithEvents dgFreqdata As System.Windows.Forms.GroupBox
    Friend WithEvents chkAsian As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfrican As System.Windows.Forms.CheckBox
    Friend WithEvents chkEuropean As System.Windows.Forms.CheckBox
    Friend WithEvents gbRequiredData As System.Windows.Forms.GroupBox
    Friend WithEvents lblGenotype As System.Windows.Forms.Label
    Friend WithEvents lblPhysDist As System.Windows.Forms.Label
    Friend WithEvents lblChromo As System.Windows.Forms.Label
    Friend WithEvents lblSNPRS As System.Windows.Forms.Label
    Friend WithEvents lblSNPID As System.Windows.Forms.Label
    Friend WithEvents lblKeyID As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl0 As System.Windows.Forms.Label
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents cbo6 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo0 As System.Windows.Forms.ComboBox
    Friend WithEvents chkcM As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboRow As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmColumns))
        Me.dgFreqdata = New System.Windows.Forms.GroupBox
        Me.chkcM = New System.Windows.Forms.CheckBox
        Me.chkEuropean = New System.Windows.Forms.CheckBox
        Me.chkAfrican = New System.Windows.Forms.CheckBox
        Me.chkAsian = New System.Windows.Forms.CheckBox
        Me.gbRequiredData = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboRow = New System.Windows.Forms.ComboBox
        Me.lbl6 = New System.Windows.Forms.Label
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lbl0 = New System.Windows.Forms.Label
        Me.cbo6 = New System.Windows.Forms.ComboBox
        Me.cbo4 = New System.Windows.Forms.ComboBox
        Me.cbo3 = New System.Windows.Forms.ComboBox
        Me.cbo2 = New System.Windows.Forms.ComboBox
        Me.cbo1 = New System.Windows.Forms.ComboBox
        Me.cbo0 = New System.Windows.Forms.ComboBox
        Me.lblGenotype = New System.Windows.Forms.Label
        Me.lblPhysDist = New System.Windows.Forms.Label
        Me.lblChromo = New System.Windows.Forms.Label
        Me.lblSNPRS = New System.Windows.Forms.Label
        Me.lblSNPID = New System.Windows.Forms.Label
        Me.lblKeyID = New System.Windows.Forms.Label
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.dgFreqdata.SuspendLayout()
        Me.gbRequiredData.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgFreqdata
        '
        Me.dgFreqdata.Controls.Add(Me.chkcM)
        Me.dgFreqdata.Controls.Add(Me.chkEuropean)
        Me.dgFreqdata.Controls.Add(Me.chkAfrican)
        Me.dgFreqdata.Controls.Add(Me.chkAsian)
        Me.dgFreqdata.Location = New System.Drawing.Point(8, 264)
        Me.dgFreqdata.Name = "dgFreqdata"
        Me.dgFreqdata.Size = New System.Drawing.Size(480, 72)
        Me.dgFreqdata.TabIndex = 0
        Me.dgFreqdata.TabStop = False
        Me.dgFreqdata.Text = "Optional data (Frequency and centimorgan)"
        '
        'chkcM
        '
        Me.chkcM.Enabled = False
        Me.chkcM.Location = New System.Drawing.Point(24, 32)
        Me.chkcM.Name = "chkcM"
        Me.chkcM.Size = New System.Drawing.Size(96, 24)
        Me.chkcM.TabIndex = 3
        Me.chkcM.Text = "Centimorgan"
        '
        'chkEuropean
        '
        Me.chkEuropean.Enabled = False
        Me.chkEuropean.Location = New System.Drawing.Point(352, 32)
        Me.chkEuropean.Name = "chkEuropean"
        Me.chkEuropean.Size = New System.Drawing.Size(96, 24)
        Me.chkEuropean.TabIndex = 2
        Me.chkEuropean.Text = "European"
        '
        'chkAfrican
        '
        Me.chkAfrican.Enabled = False
        Me.chkAfrican.Location = New System.Drawing.Point(248, 32)
        Me.chkAfrican.Name = "chkAfrican"
        Me.chkAfrican.Size = New System.Drawing.Size(96, 24)
        Me.chkAfrican.TabIndex = 1
        Me.chkAfrican.Text = "African"
        '
        'chkAsian
        '
        Me.chkAsian.Enabled = False
        Me.chkAsian.Location = New System.Drawing.Point(144, 32)
        Me.chkAsian.Name = "chkAsian"
        Me.chkAsian.Size = New System.Drawing.Size(96, 24)
        Me.chkAsian.TabIndex = 0
        Me.chkAsian.Text = "Asian"
        '
        'gbRequiredData
        '
        Me.gbRequiredData.Controls.Add(Me.Label1)
        Me.gbRequiredData.Controls.Add(Me.cboRow)
        Me.gbRequiredData.Controls.Add(Me.lbl6)
        Me.gbRequiredData.Controls.Add(Me.lbl4)
        Me.gbRequiredData.Controls.Add(Me.lbl3)
        Me.gbRequiredData.Controls.Add(Me.lbl2)
        Me.gbRequiredData.Controls.Add(Me.lbl1)
        Me.gbRequiredData.Controls.Add(Me.lbl0)
        Me.gbRequiredData.Controls.Add(Me.cbo6)
        Me.gbRequiredData.Controls.Add(Me.cbo4)
        Me.gbRequiredData.Controls.Add(Me.cbo3)
        Me.gbRequiredData.Controls.Add(Me.cbo2)
        Me.gbRequiredData.Controls.Add(Me.cbo1)
        Me.gbRequiredData.Controls.Add(Me.cbo0)
        Me.gbRequiredData.Controls.Add(Me.lblGenotype)
        Me.gbRequiredData.Controls.Add(Me.lblPhysDist)
        Me.gbRequiredData.Controls.Add(Me.lblChromo)
        Me.gbRequiredData.Controls.Add(Me.lblSNPRS)
        Me.gbRequiredData.Controls.Add(Me.lblSNPID)
        Me.gbRequiredData.Controls.Add(Me.lblKeyID)
        Me.gbRequiredData.Location = New System.Drawing.Point(8, 8)
        Me.gbRequiredData.Name = "gbRequiredData"
        Me.gbRequiredData.Size = New System.Drawing.Size(480, 248)
        Me.gbRequiredData.TabIndex = 8
        Me.gbRequiredData.TabStop = False
        Me.gbRequiredData.Text = "Required Data"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(296, 216)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "View row:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRow
        '
        Me.cboRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow.Items.AddRange(New Object() {"3", "4", "5", "6"})
        Me.cboRow.Location = New System.Drawing.Point(400, 216)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Size = New System.Drawing.Size(64, 21)
        Me.cboRow.TabIndex = 25
        '
        'lbl6
        '
        Me.lbl6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lbl6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl6.Location = New System.Drawing.Point(208, 180)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(264, 24)
        Me.lbl6.TabIndex = 24
        Me.lbl6.Text = "Not found"
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl4
        '
        Me.lbl4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl4.Location = New System.Drawing.Point(208, 148)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(264, 24)
        Me.lbl4.TabIndex = 23
        Me.lbl4.Text = "Not found"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl3
        '
        Me.lbl3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl3.Location = New System.Drawing.Point(208, 116)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(264, 24)
        Me.lbl3.TabIndex = 22
        Me.lbl3.Text = "Not found"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl2
        '
        Me.lbl2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl2.Location = New System.Drawing.Point(208, 84)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(264, 24)
        Me.lbl2.TabIndex = 21
        Me.lbl2.Text = "Not found"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl1
        '
        Me.lbl1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl1.Location = New System.Drawing.Point(208, 52)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(264, 24)
        Me.lbl1.TabIndex = 20
        Me.lbl1.Text = "Not found"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl0
        '
        Me.lbl0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl0.Location = New System.Drawing.Point(208, 20)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(264, 24)
        Me.lbl0.TabIndex = 19
        Me.lbl0.Text = "Not found"
        Me.lbl0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbo6
        '
        Me.cbo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo6.Location = New System.Drawing.Point(144, 184)
        Me.cbo6.Name = "cbo6"
        Me.cbo6.Size = New System.Drawing.Size(56, 21)
        Me.cbo6.TabIndex = 18
        '
        'cbo4
        '
        Me.cbo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo4.Location = New System.Drawing.Point(144, 152)
        Me.cbo4.Name = "cbo4"
        Me.cbo4.Size = New System.Drawing.Size(56, 21)
        Me.cbo4.TabIndex = 17
        '
        'cbo3
        '
        Me.cbo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo3.Location = New System.Drawing.Point(144, 120)
        Me.cbo3.Name = "cbo3"
        Me.cbo3.Size = New System.Drawing.Size(56, 21)
        Me.cbo3.TabIndex = 16
        '
        'cbo2
        '
        Me.cbo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo2.Location = New System.Drawing.Point(144, 88)
        Me.cbo2.Name = "cbo2"
        Me.cbo2.Size = New System.Drawing.Size(56, 21)
        Me.cbo2.TabIndex = 15
        '
        'cbo1
        '
        Me.cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo1.Location = New System.Drawing.Point(144, 56)
        Me.cbo1.Name = "cbo1"
        Me.cbo1.Size = New System.Drawing.Size(56, 21)
        Me.cbo1.TabIndex = 14
        '
        'cbo0
        '
        Me.cbo0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo0.Enabled = False
        Me.cbo0.Location = New System.Drawing.Point(144, 24)
        Me.cbo0.Name = "cbo0"
        Me.cbo0.Size = New System.Drawing.Size(56, 21)
        Me.cbo0.TabIndex = 13
        '
        'lblGenotype
        '
        Me.lblGenotype.Location = New System.Drawing.Point(16, 184)
        Me.lblGenotype.Name = "lblGenotype"
        Me.lblGenotype.Size = New System.Drawing.Size(120, 24)
        Me.lblGenotype.TabIndex = 12
        Me.lblGenotype.Text = "Genotype"
        Me.lblGenotype.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPhysDist
        '
        Me.lblPhysDist.Location = New System.Drawing.Point(16, 152)
        Me.lblPhysDist.Name = "lblPhysDist"
        Me.lblPhysDist.Size = New System.Drawing.Size(120, 24)
        Me.lblPhysDist.TabIndex = 11
        Me.lblPhysDist.Text = "Physical Distance"
        Me.lblPhysDist.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblChromo
        '
        Me.lblChromo.Location = New System.Drawing.Point(16, 120)
        Me.lblChromo.Name = "lblChromo"
        Me.lblChromo.Size = New System.Drawing.Size(120, 24)
        Me.lblChromo.TabIndex = 10
        Me.lblChromo.Text = "Chromosome "
        Me.lblChromo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSNPRS
        '
        Me.lblSNPRS.Location = New System.Drawing.Point(16, 88)
        Me.lblSNPRS.Name = "lblSNPRS"
        Me.lblSNPRS.Size = New System.Drawing.Size(120, 24)
        Me.lblSNPRS.TabIndex = 9
        Me.lblSNPRS.Text = "RS ID"
        Me.lblSNPRS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSNPID
        '
        Me.lblSNPID.Location = New System.Drawing.Point(16, 56)
        Me.lblSNPID.Name = "lblSNPID"
        Me.lblSNPID.Size = New System.Drawing.Size(120, 24)
        Me.lblSNPID.TabIndex = 8
        Me.lblSNPID.Text = "SNP ID"
        Me.lblSNPID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKeyID
        '
        Me.lblKeyID.Location = New System.Drawing.Point(16, 24)
        Me.lblKeyID.Name = "lblKeyID"
        Me.lblKeyID.Size = New System.Drawing.Size(120, 24)
        Me.lblKeyID.TabIndex = 7
        Me.lblKeyID.Text = "SNP index"
        Me.lblKeyID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDone
        '
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDone.Location = New System.Drawing.Point(424, 344)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(64, 24)
        Me.btnDone.TabIndex = 9
        Me.btnDone.Text = "Done"
        '
        'btnQuit
        '
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(344, 344)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(64, 24)
        Me.btnQuit.TabIndex = 10
        Me.btnQuit.Text = "Quit"
        '
        'frmColumns
        '
        Me.AcceptButton = Me.btnDone
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(496, 374)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.gbRequiredData)
        Me.Controls.Add(Me.dgFreqdata)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmColumns"
        Me.Text = "Columns"
        Me.dgFreqdata.ResumeLayout(False)
        Me.gbRequiredData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
