' Lets the user edit one person's name, living and affected status, marriage lists, drawing colour
' and two SNP data file paths. The constructor fills the controls from the caller's values. The
' Find buttons choose new files through a shared open dialog, and the Reset buttons restore the
' path given at start. The strOrg fields hold that starting path, so each Reset button is shown
' only while its current file differs from it.
Partial Public Class frmUpdate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public strFile1 As String
    ''' <summary>
    ''' Used when no file is given: the last backslash is at index 0, so the label text becomes "Set
    ''' SNP data file.".
    ''' </summary>
    Public strOrg1 As String = "\Set SNP data file."
    Public strFile2 As String
    Public strOrg2 As String = "\Set SNP data file."

    Sub New(ByVal FName As String, ByVal LName As String, ByVal File1 As String, _
    ByVal File2 As String, ByVal Alive As Boolean, ByVal Affected As Boolean, _
    ByVal Marriages() As String, ByVal DrawColor As String, ByVal ConMarriages() As String)
        MyClass.New()

        txtFirst.Text = FName
        txtLast.Text = LName
        rboAffected.Checked = Affected
        chkAlive.Checked = Alive

        cboMarriages.Items.AddRange(Marriages)
        cboConFamilies.Items.AddRange(ConMarriages)
        ' Element 0 is read, so ConMarriages needs at least one entry; "N/A." there disables the
        ' colour, connected-family and shift controls.
        If ConMarriages(0) = "N/A." Then
            rboBlack.Enabled = False
            rboRed.Enabled = False
            rboBlue.Enabled = False
            rboGreen.Enabled = False
            cboConFamilies.Enabled = False
            nudYShift.Enabled = False
            Me.Label5.Enabled = False
        End If
        ' An empty path leaves strFile1 Nothing and strOrg1 at its placeholder.
        If File1 <> "" Then
            strFile1 = File1
            strOrg1 = File1
            ' Shows only the file name, so "C:\data\a.xls" becomes "a.xls".
            lblFile1.Text = strFile1.Substring(strFile1.LastIndexOf("\") + 1)
        End If
        If File2 <> "" Then
            strFile2 = File2
            strOrg2 = File2
            lblFile2.Text = strFile2.Substring(strFile2.LastIndexOf("\") + 1)
        End If
        ' A colour matching none of these four cases leaves the radio buttons as the designer set
        ' them.
        Select Case DrawColor
            Case "Black."
                rboBlack.Checked = True
            Case "Red."
                rboRed.Checked = True
            Case "Blue."
                rboBlue.Checked = True
            Case "Green."
                rboGreen.Checked = True
        End Select

    End Sub

    Private Sub btnFind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind1.Click
        Try
            OpenFileDialog1.Filter = "SNP data file (tab file *.xls)|*.xls"

            ' Starts the dialog at the current file, and a cancel leaves path, label and Reset
            ' button unchanged.
            OpenFileDialog1.FileName = strFile1
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

            strFile1 = OpenFileDialog1.FileName
            lblFile1.Text = strFile1.Substring(strFile1.LastIndexOf("\") + 1)
            If strFile1 <> strOrg1 Then btnReset1.Visible = True Else btnReset1.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnFind2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind2.Click
        Try
            OpenFileDialog1.Filter = "SNP data file (tab file *.xls)|*.xls"

            OpenFileDialog1.FileName = strFile2
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

            strFile2 = OpenFileDialog1.FileName
            lblFile2.Text = strFile2.Substring(strFile2.LastIndexOf("\") + 1)
            If strFile2 <> strOrg2 Then btnReset2.Visible = True Else btnReset2.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnReset1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset1.Click
        ' With no file given at start, this restores the placeholder and the label shows "Set SNP
        ' data file.".
        strFile1 = strOrg1
        lblFile1.Text = strFile1.Substring(strFile1.LastIndexOf("\") + 1)
        btnReset1.Visible = False
    End Sub

    Private Sub btnReset2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset2.Click
        strFile2 = strOrg2
        lblFile2.Text = strFile2.Substring(strFile2.LastIndexOf("\") + 1)
        btnReset2.Visible = False
    End Sub
End Class
