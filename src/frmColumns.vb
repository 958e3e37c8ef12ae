' Lets the user map columns of a tab-delimited SNP data file onto fixed output fields, then writes
' a reduced copy of the file. The path constructor reads the leading lines once, finds each
' field's column from header names, and fills the combo boxes and labels. The index fields and
' split arrays it leaves behind are what the combo handler and the Done button read. The bLoad
' flag keeps the handler silent until most selections are set. Done re-reads the whole file from
' ReadFrom and writes the chosen columns, in a fixed order, to SaveTo.
Partial Public Class frmColumns

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Any parse or IO failure inside is caught and reported by message box, leaving the form open
    ''' with whatever was set before the failure.
    ''' </summary>
    Public Sub New(ByVal sFileString As String)
        Me.New()

        ' *** sFileString should contain full file path ***

        Dim sArray6(2) As String
        Dim i, n As Integer
        Dim SR As IO.StreamReader = Nothing

        ' A cancelled or empty file choice leaves a bare form with no file loaded and bLoad still
        ' True.
        If sFileString = "Cancel" Or sFileString = "" Then Exit Sub

        Try

            ReadFrom = sFileString
            ' Assumes a three-letter extension, so "c:\data\run1.txt" becomes
            ' "c:\data\run1-Adjusted.xls". A path under four characters throws and lands in the
            ' Catch.
            SaveTo = sFileString.Substring(0, sFileString.Length - 4) + "-Adjusted.xls"
            SR = IO.File.OpenText(sFileString)

            'reads first line regardless:
            sArray6(0) = SR.ReadLine
            sArray1 = sArray6(0).Split(ControlChars.Tab)
            ' Fewer than four fields, or a non-empty first cell followed by an empty one (e.g.
            ' "Run 5" then tabs), marks line one as a title. The next line then becomes the
            ' header, and Done skips two lines instead of one.
            i = sArray1.GetUpperBound(0)
            'not the header lines.
            If sArray1.GetUpperBound(0) < 3 Then
                sArray6(0) = SR.ReadLine
                Heads = 2
            ElseIf sArray1(0) <> "" And sArray1(1) = "" Then
                sArray6(0) = SR.ReadLine
                Heads = 2
            End If
            ' The two lines after the header are kept and scanned for column names just like the
            ' header itself.
            sArray6(1) = SR.ReadLine
            sArray6(2) = SR.ReadLine
            ' The next four lines become preview rows; in file order they are sArray3, sArray4,
            ' sArray5 and sArray2. A file too short for these reads makes ReadLine return Nothing,
            ' and Split on it throws into the Catch.
            sArray3 = SR.ReadLine.Split(ControlChars.Tab)
            sArray4 = SR.ReadLine.Split(ControlChars.Tab)
            sArray5 = SR.ReadLine.Split(ControlChars.Tab)
            sArray2 = SR.ReadLine.Split(ControlChars.Tab)
            SR.Close()

            ' The combos are filled from the header line's column count with 1-based numbers, so
            ' item index n-1 stands for column n.
            sArray1 = sArray6(0).Split(ControlChars.Tab)

            i = sArray1.GetUpperBound(0)

            For n = 1 To i + 1
                cbo0.Items.Add(n.ToString)
                cbo1.Items.Add(n.ToString)
                cbo2.Items.Add(n.ToString)
                cbo3.Items.Add(n.ToString)
                cbo4.Items.Add(n.ToString)
                cbo6.Items.Add(n.ToString)
            Next


            ' The three scans use identical tests, and a match in a later line or later column
            ' overwrites an earlier one, so the last matching cell wins. A field with no match
            ' stays 0, the first column.
            For i = 0 To sArray1.GetUpperBound(0)
                If sArray1(i).Trim.ToUpper = "Freq A Cauc".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Cauc".ToUpper Then
                    European = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A Asian".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Asian".ToUpper Then
                    Asian = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A AfAm".ToUpper Or sArray1(i).Trim.ToUpper = "Freq AfAm".ToUpper Then
                    African = i
                ElseIf sArray1(i).Trim.ToUpper = "marshfield avg".ToUpper Then
                    cM = i
                ElseIf sArray1(i).Trim.ToUpper = "SNP ID".ToUpper Then
                    SNP_ID = i
                ElseIf sArray1(i).Trim.ToUpper = "dbSNP RS ID".ToUpper Then
                    SNP_RS = i
                ElseIf sArray1(i).Trim.ToUpper = "Chromosome".ToUpper Then
                    Chromo = i
                ElseIf sArray1(i).Trim.ToUpper = "Physical Position".ToUpper Or sArray1(i).Trim.ToUpper = "Chromosomal Location".ToUpper Then
                    Phys = i
                ElseIf sArray1(i).Trim.ToUpper.IndexOf("CALL") <> -1 And sArray1(i).Trim.ToUpper.IndexOf("ZONE") = -1 Then
                    Genotype = i
                End If
            Next

            sArray1 = sArray6(1).Split(ControlChars.Tab)
            For i = 0 To sArray1.GetUpperBound(0)
                If sArray1(i).Trim.ToUpper = "Freq A Cauc".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Cauc".ToUpper Then
                    European = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A Asian".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Asian".ToUpper Then
                    Asian = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A AfAm".ToUpper Or sArray1(i).Trim.ToUpper = "Freq AfAm".ToUpper Then
                    African = i
                ElseIf sArray1(i).Trim.ToUpper = "marshfield avg".ToUpper Then
                    cM = i
                ElseIf sArray1(i).Trim.ToUpper = "SNP ID".ToUpper Then
                    SNP_ID = i
                ElseIf sArray1(i).Trim.ToUpper = "dbSNP RS ID".ToUpper Then
                    SNP_RS = i
                ElseIf sArray1(i).Trim.ToUpper = "Chromosome".ToUpper Then
                    Chromo = i
                ElseIf sArray1(i).Trim.ToUpper = "Physical Position".ToUpper Or sArray1(i).Trim.ToUpper = "Chromosomal Location".ToUpper Then
                    Phys = i
                ElseIf sArray1(i).Trim.ToUpper.IndexOf("CALL") <> -1 And sArray1(i).Trim.ToUpper.IndexOf("ZONE") = -1 Then
                    Genotype = i
                End If
            Next

            ' From here on sArray1 holds the fields of the second line after the header, and both
            ' the preview labels and Done's first header cell read it.
            sArray1 = sArray6(2).Split(ControlChars.Tab)
            For i = 0 To sArray1.GetUpperBound(0)
                If sArray1(i).Trim.ToUpper = "Freq A Cauc".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Cauc".ToUpper Then
                    European = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A Asian".ToUpper Or sArray1(i).Trim.ToUpper = "Freq Asian".ToUpper Then
                    Asian = i
                ElseIf sArray1(i).Trim.ToUpper = "Freq A AfAm".ToUpper Or sArray1(i).Trim.ToUpper = "Freq AfAm".ToUpper Then
                    African = i
                ElseIf sArray1(i).Trim.ToUpper = "marshfield avg".ToUpper Then
                    cM = i
                ElseIf sArray1(i).Trim.ToUpper = "SNP ID".ToUpper Then
                    SNP_ID = i
                ElseIf sArray1(i).Trim.ToUpper = "dbSNP RS ID".ToUpper Then
                    SNP_RS = i
                ElseIf sArray1(i).Trim.ToUpper = "Chromosome".ToUpper Then
                    Chromo = i
                ElseIf sArray1(i).Trim.ToUpper = "Physical Position".ToUpper Or sArray1(i).Trim.ToUpper = "Chromosomal Location".ToUpper Then
                    Phys = i
                ElseIf sArray1(i).Trim.ToUpper.IndexOf("CALL") <> -1 And sArray1(i).Trim.ToUpper.IndexOf("ZONE") = -1 Then
                    Genotype = i
                End If
            Next
            ' Selecting entry 3 (sArray2, the last preview row) while bLoad is still True sets the
            ' default preview without running the handler.
            cboRow.SelectedIndex = 3

            cbo0.SelectedIndex = 0
            ' Key ID is fixed to column 1. The other labels show 1-based numbers, so SNP_ID = 1
            ' appends " (2)".
            lblKeyID.Text += " (1)"

            cbo1.SelectedIndex = SNP_ID
            lblSNPID.Text += " (" + (SNP_ID + 1).ToString + ")"

            cbo2.SelectedIndex = SNP_RS
            lblSNPRS.Text += " (" + (SNP_RS + 1).ToString + ")"

            cbo3.SelectedIndex = Chromo
            lblChromo.Text += " (" + (Chromo + 1).ToString + ")"


            cbo4.SelectedIndex = Phys
            lblPhysDist.Text += " (" + (Phys + 1).ToString + ")"

            ' bLoad is cleared just before the genotype selection, so that selection change runs
            ' the handler and fills every preview label at once.
            bLoad = False

            cbo6.SelectedIndex = Genotype
            lblGenotype.Text += " (" + (Genotype + 1).ToString + ")"

            ' Index 0 counts as not found, so an optional column is offered only if it is not the
            ' first column.
            If Asian > 0 Then
                chkAsian.Enabled = True
            End If

            If European > 0 Then
                chkEuropean.Enabled = True
            End If

            If African > 0 Then
                chkAfrican.Enabled = True
            End If

            If cM > 0 Then chkcM.Enabled = True

        Catch ex As Exception
            ' Closes the reader only if the failure came after the file was opened.
            If SR IsNot Nothing Then SR.Close()
            MsgBox("An error occured reading this file." + ControlChars.NewLine + ex.Message, MsgBoxStyle.Information, "File error")
        End Try


    End Sub

    ''' <summary>
    ''' sArray1 supplies the column names for the labels; sArray2 to sArray5 are the four preview
    ''' rows.
    ''' </summary>
    Dim sArray1, sArray2, sArray3, sArray4, sArray5 As String()
    ''' <summary>
    ''' Zero-based column indexes shared between the constructor and Done.
    ''' </summary>
    Dim Asian, African, European, cM, SNP_ID, SNP_RS, Chromo, Phys, Genotype As Integer
    Dim SaveTo, ReadFrom As String
    ''' <summary>
    ''' While True the handler does nothing; if the constructor exits early or fails before clearing
    ''' it, the preview never updates.
    ''' </summary>
    Dim bLoad As Boolean = True
    ''' <summary>
    ''' Lines Done skips before data: 1 for a header only, 2 when a title line precedes it.
    ''' </summary>
    Dim Heads As Integer = 1


    ''' <summary>
    ''' Each label pairs the name from sArray1 with that column's value in the preview row chosen in
    ''' cboRow.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo6.SelectedIndexChanged, cbo4.SelectedIndexChanged,
       cbo3.SelectedIndexChanged, cbo2.SelectedIndexChanged, cbo1.SelectedIndexChanged, cbo0.SelectedIndexChanged, cboRow.SelectedIndexChanged
        If bLoad Then Exit Sub
        ' Entries 0 to 3 map to sArray3, sArray4, sArray5 and sArray2, the preview rows in file
        ' order. A row with fewer fields than a selected column raises IndexOutOfRangeException
        ' here, outside any Try.
        Select Case cboRow.SelectedIndex
            Case 0
                lbl0.Text = sArray1(cbo0.SelectedIndex) + ", (" + sArray3(cbo0.SelectedIndex) + ")"

                lbl1.Text = sArray1(cbo1.SelectedIndex) + ", (" + sArray3(cbo1.SelectedIndex) + ")"
                lbl2.Text = sArray1(cbo2.SelectedIndex) + ", (" + sArray3(cbo2.SelectedIndex) + ")"
                lbl3.Text = sArray1(cbo3.SelectedIndex) + ", (" + sArray3(cbo3.SelectedIndex) + ")"

                lbl4.Text = sArray1(cbo4.SelectedIndex) + ", (" + sArray3(cbo4.SelectedIndex) + ")"
                lbl6.Text = sArray1(cbo6.SelectedIndex) + ", (" + sArray3(cbo6.SelectedIndex) + ")"
            Case 1
                lbl0.Text = sArray1(cbo0.SelectedIndex) + ", (" + sArray4(cbo0.SelectedIndex) + ")"

                lbl1.Text = sArray1(cbo1.SelectedIndex) + ", (" + sArray4(cbo1.SelectedIndex) + ")"
                lbl2.Text = sArray1(cbo2.SelectedIndex) + ", (" + sArray4(cbo2.SelectedIndex) + ")"
                lbl3.Text = sArray1(cbo3.SelectedIndex) + ", (" + sArray4(cbo3.SelectedIndex) + ")"

                lbl4.Text = sArray1(cbo4.SelectedIndex) + ", (" + sArray4(cbo4.SelectedIndex) + ")"
                lbl6.Text = sArray1(cbo6.SelectedIndex) + ", (" + sArray4(cbo6.SelectedIndex) + ")"
            Case 2
                lbl0.Text = sArray1(cbo0.SelectedIndex) + ", (" + sArray5(cbo0.SelectedIndex) + ")"

                lbl1.Text = sArray1(cbo1.SelectedIndex) + ", (" + sArray5(cbo1.SelectedIndex) + ")"
                lbl2.Text = sArray1(cbo2.SelectedIndex) + ", (" + sArray5(cbo2.SelectedIndex) + ")"
                lbl3.Text = sArray1(cbo3.SelectedIndex) + ", (" + sArray5(cbo3.SelectedIndex) + ")"

                lbl4.Text = sArray1(cbo4.SelectedIndex) + ", (" + sArray5(cbo4.SelectedIndex) + ")"
                lbl6.Text = sArray1(cbo6.SelectedIndex) + ", (" + sArray5(cbo6.SelectedIndex) + ")"
            Case 3
                lbl0.Text = sArray1(cbo0.SelectedIndex) + ", (" + sArray2(cbo0.SelectedIndex) + ")"

                lbl1.Text = sArray1(cbo1.SelectedIndex) + ", (" + sArray2(cbo1.SelectedIndex) + ")"
                lbl2.Text = sArray1(cbo2.SelectedIndex) + ", (" + sArray2(cbo2.SelectedIndex) + ")"
                lbl3.Text = sArray1(cbo3.SelectedIndex) + ", (" + sArray2(cbo3.SelectedIndex) + ")"

                lbl4.Text = sArray1(cbo4.SelectedIndex) + ", (" + sArray2(cbo4.SelectedIndex) + ")"
                lbl6.Text = sArray1(cbo6.SelectedIndex) + ", (" + sArray2(cbo6.SelectedIndex) + ")"

        End Select
    End Sub


    ''' <summary>
    ''' Re-reads the source from its start and streams each data row to SaveTo, overwriting any
    ''' existing file.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click

        Dim SF As IO.StreamReader = Nothing
        Dim sw As IO.StreamWriter = Nothing
        Dim OptionData As String = ""
        Dim i As Integer
        Dim sArray6() As String
        Try
            SF = IO.File.OpenText(ReadFrom)
            sw = New IO.StreamWriter(SaveTo, False)

            ' Only these five come from the combos. The optional columns keep the indexes found by
            ' the constructor, and cbo0 is not read because column 0 is always written as the key.
            SNP_ID = cbo1.SelectedIndex
            SNP_RS = cbo2.SelectedIndex
            Chromo = cbo3.SelectedIndex
            Phys = cbo4.SelectedIndex
            Genotype = cbo6.SelectedIndex


            ' Output layout is a title line, a header line, then one line per data row.
            sw.WriteLine("autoSNPa file")
            If chkcM.Checked Then OptionData = ControlChars.Tab + "marshfield avg"
            If chkAsian.Checked Then OptionData += ControlChars.Tab + "Freq A Asian"
            If chkEuropean.Checked Then OptionData += ControlChars.Tab + "Freq A Cauc"
            If chkAfrican.Checked Then OptionData += ControlChars.Tab + "Freq A AfAm"

            ' The double tab leaves an empty column between Physical Position and SNP CALL,
            ' matching the row layout below. Optional columns always follow in the order cM,
            ' Asian, European, African.
            sw.WriteLine(sArray1(0) + ControlChars.Tab + "SNP ID" + ControlChars.Tab + "dbSNP RS ID" + ControlChars.Tab + "Chromosome" + ControlChars.Tab + "Physical Position" + ControlChars.Tab + ControlChars.Tab + "SNP CALL" + OptionData)
            ' Skips the title, if the constructor took one, and the header line.
            For i = 1 To Heads
                SF.ReadLine()
            Next
            ' Peek returns -1 at end of file, so every remaining line is copied, including the
            ' rows the constructor previewed.
            While SF.Peek() >= 0
                OptionData = ""
                sArray6 = SF.ReadLine.Split(ControlChars.Tab)
                ' Optional values are appended in the same order as their header names so the
                ' columns line up. A row shorter than any selected index throws and ends the copy,
                ' with a message.
                If chkcM.Checked Then OptionData = ControlChars.Tab + sArray6(cM)
                If chkAsian.Checked Then OptionData += ControlChars.Tab + sArray6(Asian)
                If chkEuropean.Checked Then OptionData += ControlChars.Tab + sArray6(European)
                If chkAfrican.Checked Then OptionData += ControlChars.Tab + sArray6(African)
                sw.WriteLine(sArray6(0) + ControlChars.Tab + sArray6(SNP_ID) + ControlChars.Tab + sArray6(SNP_RS) + ControlChars.Tab + sArray6(Chromo) + ControlChars.Tab + sArray6(Phys) + ControlChars.Tab + ControlChars.Tab + sArray6(Genotype) + OptionData)

            End While

        Catch ex As Exception
            MsgBox("An error occured writing the adjusted file, it may be incomplete." + ControlChars.NewLine + ex.Message, MsgBoxStyle.Information, "File error")
        Finally
            ' Closing here still flushes the rows already written.
            Try
                ' Each close has its own Try, so a writer left as Nothing after a failed open does
                ' not stop the reader from closing.
                sw.Close()
            Catch ex2 As Exception

            End Try
            Try
                SF.Close()
            Catch ex3 As Exception

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form without writing anything.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

End Class
