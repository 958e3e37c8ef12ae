Partial Class frmGroups
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbGroups As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboID As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroupID As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnLink As System.Windows.Forms.Button
    Friend WithEvents btnUnlink As System.Windows.Forms.Button
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroups))
        Me.gbGroups = New System.Windows.Forms.GroupBox
        Me.btnView = New System.Windows.Forms.Button
        Me.btnUnlink = New System.Windows.Forms.Button
        Me.btnLink = New System.Windows.Forms.Button
        Me.cboGroupID = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboID = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbGroups
        '
        Me.gbGroups.Controls.Add(Me.btnView)
        Me.gbGroups.Controls.Add(Me.btnUnlink)
        Me.gbGroups.Controls.Add(Me.btnLink)
        Me.gbGroups.Controls.Add(Me.cboGroupID)
        Me.gbGroups.Controls.Add(Me.Label2)
        Me.gbGroups.Controls.Add(Me.cboID)
        Me.gbGroups.Controls.Add(Me.Label1)
        Me.gbGroups.Location = New System.Drawing.Point(8, 8)
        Me.gbGroups.Name = "gbGroups"
        Me.gbGroups.Size = New System.Drawing.Size(280, 160)
        Me.gbGroups.TabIndex = 0
        Me.gbGroups.TabStop = False
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(80, 128)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(56, 24)
        Me.btnView.TabIndex = 6
        Me.btnView.Text = "View"
        '
        'btnUnlink
        '
        Me.btnUnlink.Location = New System.Drawing.Point(144, 128)
        Me.btnUnlink.Name = "btnUnlink"
        Me.btnUnlink.Size = New System.Drawing.Size(56, 24)
        Me.btnUnlink.TabIndex = 5
        Me.btnUnlink.Text = "Unlink"
        '
        'btnLink
        '
        Me.btnLink.Location = New System.Drawing.Point(208, 128)
        Me.btnLink.Name = "btnLink"
        Me.btnLink.Size = New System.Drawing.Size(56, 24)
        Me.btnLink.TabIndex = 4
        Me.btnLink.Text = "Link"
        '
        'cboGroupID
        '
        Me.cboGroupID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupID.Location = New System.Drawing.Point(8, 96)
        Me.cboGroupID.Name = "cboGroupID"
        Me.cboGroupID.Size = New System.Drawing.Size(256, 21)
        Me.cboGroupID.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Group ID"
        '
        'cboID
        '
        Me.cboID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID.Location = New System.Drawing.Point(8, 41)
        Me.cboID.Name = "cboID"
        Me.cboID.Size = New System.Drawing.Size(256, 21)
        Me.cboID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Patient name"
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(216, 176)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(56, 24)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(152, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmGroups
        '
        Me.AcceptButton = Me.btnDone
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 208)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.gbGroups)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroups"
        Me.Text = "Family groups"
        Me.gbGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
