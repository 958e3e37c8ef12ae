Partial Class frmReMarriage
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '     Required method for Designer support - do not modify
    '     the contents of this method with the code editor.
    '    
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents cboFirstPerson As System.Windows.Forms.ComboBox
    Friend WithEvents cboHusband As System.Windows.Forms.ComboBox
    Friend WithEvents cboWife As System.Windows.Forms.ComboBox
    Friend WithEvents rboNew As System.Windows.Forms.RadioButton
    Friend WithEvents rboExisting As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReMarriage))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rboExisting = New System.Windows.Forms.RadioButton
        Me.rboNew = New System.Windows.Forms.RadioButton
        Me.cboWife = New System.Windows.Forms.ComboBox
        Me.cboHusband = New System.Windows.Forms.ComboBox
        Me.cboFirstPerson = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rboExisting)
        Me.GroupBox1.Controls.Add(Me.rboNew)
        Me.GroupBox1.Controls.Add(Me.cboWife)
        Me.GroupBox1.Controls.Add(Me.cboHusband)
        Me.GroupBox1.Controls.Add(Me.cboFirstPerson)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 192)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "- marries this person."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "This person:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rboExisting
        '
        Me.rboExisting.Location = New System.Drawing.Point(144, 88)
        Me.rboExisting.Name = "rboExisting"
        Me.rboExisting.Size = New System.Drawing.Size(128, 16)
        Me.rboExisting.TabIndex = 5
        Me.rboExisting.Text = "Existing person."
        '
        'rboNew
        '
        Me.rboNew.Location = New System.Drawing.Point(144, 56)
        Me.rboNew.Name = "rboNew"
        Me.rboNew.Size = New System.Drawing.Size(112, 16)
        Me.rboNew.TabIndex = 4
        Me.rboNew.Text = "New Person."
        '
        'cboWife
        '
        Me.cboWife.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWife.Enabled = False
        Me.cboWife.Location = New System.Drawing.Point(168, 160)
        Me.cboWife.Name = "cboWife"
        Me.cboWife.Size = New System.Drawing.Size(80, 21)
        Me.cboWife.TabIndex = 7
        '
        'cboHusband
        '
        Me.cboHusband.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHusband.Enabled = False
        Me.cboHusband.Location = New System.Drawing.Point(168, 120)
        Me.cboHusband.Name = "cboHusband"
        Me.cboHusband.Size = New System.Drawing.Size(80, 21)
        Me.cboHusband.TabIndex = 6
        '
        'cboFirstPerson
        '
        Me.cboFirstPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstPerson.Location = New System.Drawing.Point(16, 56)
        Me.cboFirstPerson.Name = "cboFirstPerson"
        Me.cboFirstPerson.Size = New System.Drawing.Size(80, 21)
        Me.cboFirstPerson.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(136, 208)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(216, 208)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(64, 24)
        Me.btnAccept.TabIndex = 9
        Me.btnAccept.Text = "Accept"
        '
        'frmReMarriage
        '
        Me.AcceptButton = Me.btnAccept
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 240)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReMarriage"
        Me.ShowInTaskbar = False
        Me.Text = "Remarriage."
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
