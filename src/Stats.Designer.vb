Partial Class Stats
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents gpbUnaffected As System.Windows.Forms.GroupBox
    Friend WithEvents picUnaffected As System.Windows.Forms.PictureBox
    Friend WithEvents gpbAffected As System.Windows.Forms.GroupBox
    Friend WithEvents picAffected As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Stats))
        Me.gpbUnaffected = New System.Windows.Forms.GroupBox
        Me.picUnaffected = New System.Windows.Forms.PictureBox
        Me.gpbAffected = New System.Windows.Forms.GroupBox
        Me.picAffected = New System.Windows.Forms.PictureBox
        Me.gpbUnaffected.SuspendLayout()
        CType(Me.picUnaffected, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAffected.SuspendLayout()
        CType(Me.picAffected, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbUnaffected
        '
        Me.gpbUnaffected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbUnaffected.Controls.Add(Me.picUnaffected)
        Me.gpbUnaffected.Location = New System.Drawing.Point(188, 3)
        Me.gpbUnaffected.Name = "gpbUnaffected"
        Me.gpbUnaffected.Size = New System.Drawing.Size(184, 561)
        Me.gpbUnaffected.TabIndex = 3
        Me.gpbUnaffected.TabStop = False
        Me.gpbUnaffected.Text = "UnAffected"
        '
        'picUnaffected
        '
        Me.picUnaffected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picUnaffected.Location = New System.Drawing.Point(3, 16)
        Me.picUnaffected.Name = "picUnaffected"
        Me.picUnaffected.Size = New System.Drawing.Size(178, 542)
        Me.picUnaffected.TabIndex = 1
        Me.picUnaffected.TabStop = False
        '
        'gpbAffected
        '
        Me.gpbAffected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gpbAffected.Controls.Add(Me.picAffected)
        Me.gpbAffected.Location = New System.Drawing.Point(4, 3)
        Me.gpbAffected.Name = "gpbAffected"
        Me.gpbAffected.Size = New System.Drawing.Size(184, 561)
        Me.gpbAffected.TabIndex = 2
        Me.gpbAffected.TabStop = False
        Me.gpbAffected.Text = "Affected."
        '
        'picAffected
        '
        Me.picAffected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picAffected.Location = New System.Drawing.Point(3, 16)
        Me.picAffected.Name = "picAffected"
        Me.picAffected.Size = New System.Drawing.Size(178, 542)
        Me.picAffected.TabIndex = 0
        Me.picAffected.TabStop = False
        '
        'Stats
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 566)
        Me.Controls.Add(Me.gpbUnaffected)
        Me.Controls.Add(Me.gpbAffected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Stats"
        Me.Text = "Stats"
        Me.gpbUnaffected.ResumeLayout(False)
        CType(Me.picUnaffected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAffected.ResumeLayout(False)
        CType(Me.picAffected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
