' Draws chromosome views on a tab per chromosome and handles the menu, mouse and keyboard commands
' that zoom, save and report on them. Each handler reads the selected tab's Tag as the chromosome
' number and passes it to Image_Paint, Draw_BMP, DrawHomoBlock or a Stats dialog. Fields such as
' intMouseDown/intMouseup (the selected span), blnExpand (zoomed), blnChange (repaint allowed),
' blnMegabase (distance unit) and intCutOff (minimum run length) are shared across these handlers.
' Selection regions given to the constructor become submenus, and on closing they are raised back
' through PassSelection.
Imports System.Drawing.Imaging
Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    'Filled homo SNP color = blue;
    'blocks begin position color = yellow;
    'blocks end position color = yellow;

    Public Sub New(ByVal SNPData()() As SNP, ByVal Draw_Snp As Boolean, ByVal Affected() As String, ByVal AffectedID() As Integer, ByVal Unaffected() As String, ByVal UnaffectedID() As Integer, ByVal Selectedregions() As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The three menu items are reused for each selected region. Each region gets a parent item
        ' with "Show" and "Delete" children, and the references are cleared after each pass.
        Dim menuitem1 As MenuItem
        Dim menuitem2 As MenuItem
        Dim menuitem3 As MenuItem

        'Add any initialization after the InitializeComponent() call
        DrawSnp = Draw_Snp
        pCentromere.DashStyle = Drawing2D.DashStyle.Dot
        pSize.DashStyle = Drawing2D.DashStyle.Dot
        SNPArray = SNPData
        ' Rows = affected + unaffected people: upper bounds (a-1)+(u-1)+1 = a+u-1. For example, 3
        ' affected and 2 unaffected give rows 0..4. Column 0 holds each name padded with a space
        ' on both sides, affected first.
        ReDim strNames(Affected.GetUpperBound(0) + Unaffected.GetUpperBound(0) + 1, 2)
        Dim i, j As Integer
        For i = 0 To Affected.GetUpperBound(0)
            strNames(j, 0) = " " & Affected(i) & " "
            ' OPNames becomes a tab-separated header of names, with an extra tab between the
            ' affected and unaffected groups.
            OPNames = OPNames & vbTab & Affected(i)
            j += 1
        Next
        OPNames = OPNames & vbTab
        For i = 0 To Unaffected.GetUpperBound(0)
            strNames(j, 0) = " " & Unaffected(i) & " "
            OPNames = OPNames & vbTab & Unaffected(i)
            j += 1
        Next
        UnAffectedIDs = UnaffectedID
        AffectedIDs = AffectedID
        intPeople = strNames.GetUpperBound(0) + 1
        intAffected = Affected.GetUpperBound(0) + 1
        intUnaffected = Unaffected.GetUpperBound(0) + 1
        ' The default cut-off scales with the SNP count of SNPArray(1) and is never below 5. For
        ' example, 7700 SNPs give 7700/770*5 = 50, and 300 SNPs give about 1.9, which is raised to
        ' 5.
        intCutOff = CInt(SNPArray(1).Length / 770 * 5)
        If intCutOff < 5 Then intCutOff = 5
        For i = 0 To Selectedregions.GetUpperBound(0)
            If Selectedregions(i) <> "" Then
                menuitem1 = New MenuItem(Selectedregions(i))
                miSelection.MenuItems.Add(menuitem1)
                menuitem3 = New MenuItem("Show")
                AddHandler menuitem3.Click, AddressOf ReDraw
                menuitem2 = New MenuItem("Delete")
                AddHandler menuitem2.Click, AddressOf DeleteMe
                menuitem1.MenuItems.Add(menuitem3)
                menuitem1.MenuItems.Add(menuitem2)
                menuitem1 = Nothing
                menuitem2 = Nothing
                menuitem3 = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the centromere position of a chromosome in the unit currently selected. With
    ''' blnMegabase it is given in bases, otherwise in centimorgans. Numbers 23 and 25 return the
    ''' same value, and any number not listed returns 0. The constructor passes it as a delegate to
    ''' Stats.
    ''' </summary>
    Private Function Centromere(ByVal Chromosome As Integer) As Single
        'centromere data for bases;
        If blnMegabase Then
            Select Case Chromosome
                Case 1 : Centromere = 124200000
                Case 2
                    Centromere = 93400000
                Case 3
                    Centromere = 91700000
                Case 4
                    Centromere = 50900000
                Case 5
                    Centromere = 47700000
                Case 6
                    Centromere = 60500000
                Case 7
                    Centromere = 58900000
                Case 8
                    Centromere = 45200000
                Case 9
                    Centromere = 50600000
                Case 10
                    Centromere = 40300000
                Case 11
                    Centromere = 52900000
                Case 12
                    Centromere = 35400000
                Case 13
                    Centromere = 16000000
                Case 14
                    Centromere = 15600000
                Case 15
                    Centromere = 17000000
                Case 16
                    Centromere = 38200000
                Case 17
                    Centromere = 22200000
                Case 18
                    Centromere = 16100000
                Case 19
                    Centromere = 28500000
                Case 20
                    Centromere = 27100000
                Case 21
                    Centromere = 12300000
                Case 22
                    Centromere = 11800000
                Case 23, 25
                    Chromosome = 25
                    Centromere = 59400000
            End Select
            Exit Function
        End If
        'Centromere data for centimorgan locations;
        Select Case Chromosome
            Case 1 : Centromere = 153.5
            Case 2
                Centromere = 110.5
            Case 3
                Centromere = 113.4
            Case 4
                Centromere = 60.9
            Case 5
                Centromere = 59.65
            Case 6
                Centromere = 79.3
            Case 7
                Centromere = 76.3
            Case 8
                Centromere = 65.6
            Case 9
                Centromere = 63.7
            Case 10
                Centromere = 65
            Case 11
                Centromere = 59.1
            Case 12
                Centromere = 54.1
            Case 13
                Centromere = 3
            Case 14
                Centromere = 3
            Case 15
                Centromere = 3
            Case 16
                Centromere = 55.5
            Case 17
                Centromere = 48.3
            Case 18
                Centromere = 47.6
            Case 19
                Centromere = 49.25
            Case 20
                Centromere = 49.2
            Case 21
                Centromere = 1.9
            Case 22
                Centromere = 1.9
            Case 23, 25
                Chromosome = 25
                Centromere = 52.2
        End Select
    End Function

    ''' <summary>
    ''' Repaints the full, unzoomed view of the selected tab. The tab tagged 24 is never painted
    ''' here.
    ''' </summary>
    Private Sub RedrawChromo()
        Dim intChromo As Integer = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        If intChromo = 24 Then Exit Sub
        Image_Paint(intChromo.ToString)
    End Sub

    ''' <summary>
    ''' A plain click on the tabs discards any selected span, so KeyDown ignores keys until a new
    ''' span exists.
    ''' </summary>
    Private Sub TabControl1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseClick
        intMouseDown = 0
        intMouseup = 0
    End Sub

    ''' <summary>
    ''' If the view is zoomed, pressing on the tabs restores the full chromosome and disables the
    ''' Draw and Add menu items. blnChange is False only during the repaint, so
    ''' SelectedIndexChanged, which exits while it is False, does not repaint in that window.
    ''' </summary>
    Private Sub TabControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseDown
        Dim intChromo As Integer
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        If intChromo = 24 Then Exit Sub
        blnChange = False
        If blnExpand Then Image_Paint(intChromo.ToString)
        miDraw.Enabled = False
        miAdd.Enabled = False
        blnChange = True
    End Sub

    ''' <summary>
    ''' Returns a copy of the selected tab's picture, so the caller can save or dispose it without
    ''' touching the displayed image. An unmatched tag leaves the 1x1 placeholder bitmap, and tag 23
    ''' reads picture box p25.
    ''' </summary>
    Private Function getChromoImage() As Bitmap
        Dim intChromo As Integer
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)

        getChromoImage = New Bitmap(1, 1, PixelFormat.Format32bppArgb)
        Select Case intChromo
            Case 1
                getChromoImage = New Bitmap(p1.Image)
            Case 2
                getChromoImage = New Bitmap(p2.Image)
            Case 3
                getChromoImage = New Bitmap(p3.Image)
            Case 4
                getChromoImage = New Bitmap(p4.Image)
            Case 5
                getChromoImage = New Bitmap(p5.Image)
            Case 6
                getChromoImage = New Bitmap(p6.Image)
            Case 7
                getChromoImage = New Bitmap(p7.Image)
            Case 8
                getChromoImage = New Bitmap(p8.Image)
            Case 9
                getChromoImage = New Bitmap(p9.Image)
            Case 10
                getChromoImage = New Bitmap(p10.Image)
            Case 11
                getChromoImage = New Bitmap(p11.Image)
            Case 12
                getChromoImage = New Bitmap(p12.Image)
            Case 13
                getChromoImage = New Bitmap(p13.Image)
            Case 14
                getChromoImage = New Bitmap(p14.Image)
            Case 15
                getChromoImage = New Bitmap(p15.Image)
            Case 16
                getChromoImage = New Bitmap(p16.Image)
            Case 17
                getChromoImage = New Bitmap(p17.Image)
            Case 18
                getChromoImage = New Bitmap(p18.Image)
            Case 19
                getChromoImage = New Bitmap(p19.Image)
            Case 20
                getChromoImage = New Bitmap(p20.Image)
            Case 21
                getChromoImage = New Bitmap(p21.Image)
            Case 22
                getChromoImage = New Bitmap(p22.Image)
            Case 23
                getChromoImage = New Bitmap(p25.Image)
        End Select
    End Function

    ''' <summary>
    ''' Saves the selected tab's picture as a bitmap. The dialog result "Cancel" or an empty path
    ''' aborts, and a failed save is reported rather than thrown.
    ''' </summary>
    Private Sub miSaveCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveCurrent.Click
        Dim intChromo As Integer
        Dim tmpBmp As Bitmap
        Dim SaveString As String
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        SaveString = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save current image", "bmp. (*.bmp)|*.bmp")
        If intChromo = 24 Then Exit Sub

        tmpBmp = getChromoImage()
        If SaveString = "Cancel" Or SaveString = "" Or tmpBmp Is Nothing Then Exit Sub
        Try
            tmpBmp.Save(SaveString)
        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        End Try
        tmpBmp.Dispose()
    End Sub

    ''' <summary>
    ''' Redraws every chromosome off screen and saves each one under the chosen name with the
    ''' chromosome number inserted before ".bmp".
    ''' </summary>
    Private Sub miSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveAll.Click
        Dim tmpBmp As Bitmap
        Dim SaveString As String
        Dim tmpString As String
        Dim I As Integer

        SaveString = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save all images, use generic name.", "Bmp. (*.bmp)|*.bmp")
        If SaveString = "Cancel" Or SaveString = "" Then Exit Sub

        For I = 1 To 23
            If I = 23 Then
                I = 25
            End If
            ' Replace acts on every ".bmp" in the path, not only the extension. Any existing file
            ' with the target name is deleted before writing.
            tmpString = SaveString.Replace(".bmp", I & ".bmp")
            If IO.File.Exists(tmpString) Then IO.File.Delete(tmpString)
            ' Each image matches the on-screen picture size (p1) and is drawn by Draw_BMP, so its
            ' result is what gets saved.
            tmpBmp = New Bitmap(p1.Width, p1.Height, PixelFormat.Format32bppArgb)
            tmpBmp = Draw_BMP(tmpBmp, I)
            Try
                If tmpBmp IsNot Nothing Then tmpBmp.Save(tmpString) : tmpBmp.Dispose()
            Catch ex As Exception
                MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
                ' The first save failure stops the loop, so later chromosomes are not written.
                Exit Sub
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Gathers the region names from miSelection and raises PassSelection with them before the form
    ''' disposes its bitmap and itself.
    ''' </summary>
    Private Sub frmChromosome_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim item As MenuItem
        ' The array has Count-2 slots. The loop relies on "Draw" and "Add" being at indices 0 and
        ' 1, so region item n+2 lands in slot n.
        Dim tmpString(miSelection.MenuItems.Count - 3) As String

        For Each item In miSelection.MenuItems
            If item.Text <> "Draw" And item.Text <> "Add" Then
                tmpString(item.Index - 2) = item.Text
            End If
        Next
        RaiseEvent PassSelection(tmpString)
        CurrentBmp.Dispose()
        Dispose()
    End Sub

    Private Sub miGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miGraph.Click
        Dim intColours As Integer = 1
        Dim intChromo As Integer
        'show all snps in chromosome;
        Dim SC As Stats
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        ' All the Stats dialogs get the same state and differ only in the SNPJob they pass.
        ' Centromere gives each chromosome's centromere in the current unit, and blnMegabase is
        ' passed with it so the two agree.
        SC = New Stats(SNPArray, intChromo, AddressOf Centromere, intAffected, intUnaffected, pCommon, pRare, pHetero, pNoCall, intFounder, dP, SNPJob.HomoSNP, intCutOff, blnShowBlocks, blnMegabase, blnShowRun, False, p1.Height, AffectedIDs, UnAffectedIDs)
        SC.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the Stats dialog with SNPJob.Average for the selected chromosome.
    ''' </summary>
    Private Sub miAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAverage.Click
        Dim intColours As Integer = 1
        Dim intChromo As Integer
        'show all snps in chromosome;
        Dim SC As Stats
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        SC = New Stats(SNPArray, intChromo, AddressOf Centromere, intAffected, intUnaffected, pCommon, pRare, pHetero, pNoCall, intFounder, dP, SNPJob.Average, intCutOff, blnShowBlocks, blnMegabase, blnShowRun, False, p1.Height, AffectedIDs, UnAffectedIDs)
        SC.ShowDialog()
    End Sub

    ''' <summary>
    ''' A tab change discards the selected span and repaints the new chromosome in full. It does
    ''' nothing while blnChange is False, which Load, MouseDown and Escape use to suppress this
    ''' repaint.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim intChromo As Integer
        intMouseDown = 0
        intMouseup = 0
        If blnChange = False Then Exit Sub
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        If intChromo = 24 Then Exit Sub
        Image_Paint(intChromo.ToString)
        miDraw.Enabled = False
        miAdd.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the Stats dialog with SNPJob.Patient for the selected chromosome.
    ''' </summary>
    Private Sub DrawSNPGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miProb.Click
        Dim intChromo As Integer
        Dim SNPMk As SNPJob = SNPJob.Patient
        Dim intColours As Integer = 1
        Dim SC As Stats
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        SC = New Stats(SNPArray, intChromo, AddressOf Centromere, intAffected, intUnaffected, pCommon, pRare, pHetero, pNoCall, intFounder, dP, SNPMk, intCutOff, blnShowBlocks, blnMegabase, blnShowRun, False, p1.Height, AffectedIDs, UnAffectedIDs)
        SC.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a report of homozygous runs from DrawHomoBlock, for every chromosome when blnCycle is
    ''' set or for the selected tab otherwise. It then saves the report as text or as a web page.
    ''' </summary>
    Private Sub miHomoSNP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHomoSNP.Click
        Dim strReport, strEnsemble, strHTML As String
        Dim intChromo As Integer
        Dim SNPMk As SNPJob = SNPJob.HomoSNP
        strReport = "" : strEnsemble = "" : strHTML = ""
        If blnCycle Then
            ' The loop passes 23 to DrawHomoBlock and labels it "X". Every chromosome adds a line,
            ' so in this mode the report is never empty.
            For intChromo = 1 To 23
                Dim strInput, strNumber As String
                If intChromo = 23 Then strInput = "X" Else strInput = intChromo.ToString
                strNumber = DrawHomoBlock(intChromo)
                If strNumber = "" Then
                    strReport &= "Chromosome " & strInput & ": No region longer than " & intCutOff.ToString & "  SNPs." & vbCrLf & vbCrLf
                Else
                    strReport &= "Chromosome " & strInput & vbCrLf & strNumber & vbCrLf & vbCrLf
                End If
            Next
            strHTML = "Regions of " & intCutOff.ToString & " or more snps on all chromosomes"
        Else
            Dim intChromo2 As Integer = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
            strReport = DrawHomoBlock(intChromo2)
            If intChromo2 = 25 Then
                strHTML = "Regions of " & intCutOff.ToString & " or more snps on chromosome X"
            Else
                strHTML = "Regions of " & intCutOff.ToString & " or more snps on chromosome " & intChromo2.ToString
            End If
        End If
        ' Only the single-chromosome path can reach this, when DrawHomoBlock found no run of
        ' intCutOff SNPs.
        If strReport = "" Then
            MsgBox("No homozygous runs longer than " & intCutOff.ToString & " are present.", MsgBoxStyle.Information, "No blocks.")
            Exit Sub
        End If
        ' Chromosome 25 appears in link query strings and location labels, and these are rewritten
        ' as X for output.
        strReport = strReport.Replace("?chr=25&", "?chr=X&")
        strReport = strReport.Replace(": chr25:", ": chrX:")
        Dim wFile As String
        Try
            wFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save SNP data.", "Tab file (*.txt)|*.txt|Web page (*.htm)|*.htm")
            If wFile = "Cancel" Or wFile = "" Then Exit Sub
            ' This tests whether the path ends in ".htm". For example, "out.htm" has length 7 and
            ' the match at index 3 equals 7-4, so it goes to WebPage, while "out.html" fails the
            ' test and is written as plain text.
            If wFile.ToLower.LastIndexOf(".htm") = wFile.Length - 4 Then
                WebPage(wFile, strReport, strEnsemble, "", strHTML)
            Else
                Dim SWriter As New IO.StreamWriter(wFile, False)
                SWriter.Write(strReport)
                SWriter.Close()
            End If
        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a new minimum run length. If the dialog is cancelled the value is unchanged, and if
    ''' ToInteger throws the previous cut-off is restored.
    ''' </summary>
    Private Sub miSetCutOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSetCutOff.Click
        Dim intCutOffOld As Integer = intCutOff
        Dim inp As New Input_Form("Select cut off size for homozygous block common to all affected patients.", intCutOffOld.ToString, "Homozygous run cut off.", 10000, 5, Input_Form.Value_Type.tInteger)
        inp.ShowDialog()
        Try
            If inp.DialogResult = DialogResult.OK Then intCutOff = inp.ToInteger
        Catch ex As Exception
            intCutOff = intCutOffOld
            MsgBox("Cut off not set to new value.", MsgBoxStyle.Information, "Data error.")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the menu check and copies it into blnShowBlocks, which later Stats dialogs receive.
    ''' </summary>
    Private Sub miShowHomo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShowHomo.Click
        Dim miShowHomo As MenuItem = CType(sender, MenuItem)
        miShowHomo.Checked = Not (miShowHomo.Checked)
        blnShowBlocks = miShowHomo.Checked
    End Sub

    ''' <summary>
    ''' This handler also serves the item labelled "Patient frequencies.", which switches the job
    ''' from HeteroSNP to Patient.
    ''' </summary>
    Private Sub miHeterSNPs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHeterSNPs.Click
        Dim intChromo As Integer
        Dim SNPMk As SNPJob = SNPJob.HeteroSNP
        Dim intColours As Integer = 1
        If CType(sender, MenuItem).Text = "Patient frequencies." Then SNPMk = SNPJob.Patient
        Dim SC As Stats
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        SC = New Stats(SNPArray, intChromo, AddressOf Centromere, intAffected, intUnaffected, pCommon, pRare, pHetero, pNoCall, intFounder, dP, SNPMk, intCutOff, blnShowBlocks, blnMegabase, blnShowRun, False, p1.Height, AffectedIDs, UnAffectedIDs)
        SC.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the Stats dialog with SNPJob.NoCallSNP for the selected chromosome.
    ''' </summary>
    Private Sub miNoCallSNPs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miNoCallSNP.Click
        Dim intChromo As Integer
        Dim SNPMk As SNPJob = SNPJob.NoCallSNP
        Dim intColours As Integer = 1
        Dim SC As Stats
        intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        SC = New Stats(SNPArray, intChromo, AddressOf Centromere, intAffected, intUnaffected, pCommon, pRare, pHetero, pNoCall, intFounder, dP, SNPMk, intCutOff, blnShowBlocks, blnMegabase, blnShowRun, False, p1.Height, AffectedIDs, UnAffectedIDs)
        SC.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles whether the homozygous block reports cover all chromosomes (blnCycle) or only the
    ''' selected tab.
    ''' </summary>
    Private Sub miCycle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCycle.Click
        Dim miCycle As MenuItem = CType(sender, MenuItem)
        miCycle.Checked = Not (miCycle.Checked)
        blnCycle = miCycle.Checked
    End Sub

    ''' <summary>
    ''' Keys act on the span selected with the mouse: Escape restores the full view, Enter zooms
    ''' into the span, and Up/Down pan the zoomed span. Nothing happens without a span, or when its
    ''' end is above its start.
    ''' </summary>
    Private Sub frmChromosome_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If intMouseup = 0 AndAlso intMouseDown = 0 Then Exit Sub
        If intMouseup < intMouseDown Then Exit Sub

        ' Each pan step moves the span by 90% of its height, so consecutive views overlap by 10%.
        ' For example, a span of 300–500 gives a step of 180.
        Dim intX As Integer = CInt((intMouseup - intMouseDown) * 0.9)
        Dim intMe As Integer = p1.Height
        Dim intTmpStart As Integer
        Dim intTmpEnd As Integer
        Dim intChromo As Integer

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Escape
                intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
                If intChromo = 24 Then Exit Sub
                blnChange = False
                Image_Paint(intChromo.ToString)
                miDraw.Enabled = False
                miAdd.Enabled = False
                intMouseDown = 0
                intMouseup = 0
                blnChange = True
            Case Windows.Forms.Keys.Enter
                intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
                Image_Paint(intChromo.ToString, intMouseDown, intMouseup, True)
                miAdd.Enabled = True
                blnExpand = True
            Case Windows.Forms.Keys.Up
                If blnExpand Then
                    ' Panning up past the top clamps the start to 0 and keeps roughly the original
                    ' height. For example, 100–300 with a step of 180 would start at -80, so it
                    ' becomes 0–200. When not yet zoomed, Up only zooms like Enter.
                    intTmpStart = intMouseDown - intX
                    If intTmpStart < 0 Then
                        intTmpStart = 0
                        intTmpEnd = CInt(intX / 0.9)
                    Else
                        intTmpEnd = intMouseup - intX
                    End If
                    intMouseDown = intTmpStart
                    intMouseup = intTmpEnd
                End If
                intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
                Image_Paint(intChromo.ToString, intMouseDown, intMouseup, True)
                miAdd.Enabled = True
                blnExpand = True
            Case Windows.Forms.Keys.Down
                If blnExpand Then
                    ' Panning down past p1.Height pins the end to the bottom. For example, with a
                    ' height of 600, 300–500 would end at 680, so it becomes 400–600.
                    intTmpEnd = intMouseup + intX
                    If intMe < intTmpEnd Then
                        intTmpStart = intMe - CInt(intX / 0.9)
                        intTmpEnd = intMe
                    Else
                        intTmpStart = intMouseDown + intX
                    End If
                    intMouseDown = intTmpStart
                    intMouseup = intTmpEnd
                End If
                intChromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
                Image_Paint(intChromo.ToString, intMouseDown, intMouseup, True)
                miAdd.Enabled = True
                blnExpand = True
        End Select
    End Sub

    ''' <summary>
    ''' Paints chromosome 1 first, then sets blnChange so later tab changes repaint. MeSize keeps
    ''' the starting form height.
    ''' </summary>
    Private Sub frmChromosome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Image_Paint("1")
        ActiveControl = TabControl1
        blnChange = True
        MeSize = Me.Height
    End Sub

    ''' <summary>
    ''' Makes the Mb and cM items act as a radio pair. A click on the already active unit exits
    ''' early, otherwise blnMegabase switches and the current chromosome is repainted in the new
    ''' unit.
    ''' </summary>
    Private Sub DistanceUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniMb.Click, mnicM.Click
        mniMb.Checked = False : mnicM.Checked = False
        CType(sender, MenuItem).Checked = True
        If mniMb.Checked = blnMegabase Then Exit Sub
        If mniMb.Checked <> blnMegabase Then
            blnMegabase = mniMb.Checked
            Dim intCHromo As Integer = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
            Image_Paint(intCHromo.ToString)
        End If
    End Sub

    Private Sub mniExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works the same way as miHomoSNP_Click, but the runs come from DrawUnrelatedHomoBlock. The
    ''' same empty-report message, chromosome X rewrite and text/web-page save rules apply.
    ''' </summary>
    Private Sub miHomoBlocksNoIdentical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHomoBlocksNoIdentical.Click
        Dim strReport, strEnsemble, strHTML As String
        Dim intChromo As Integer
        Dim SNPMk As SNPJob = SNPJob.HomoSNP
        strReport = "" : strEnsemble = "" : strHTML = ""
        If blnCycle Then
            For intChromo = 1 To 23
                Dim strInput, strNumber As String
                If intChromo = 23 Then strInput = "X" Else strInput = intChromo.ToString
                strNumber = DrawUnrelatedHomoBlock(intChromo)
                If strNumber = "" Then
                    strReport &= "Chromosome " & strInput & ": No region longer than " & intCutOff.ToString & "  SNPs." & vbCrLf & vbCrLf
                Else
                    strReport &= "Chromosome " & strInput & vbCrLf & strNumber & vbCrLf & vbCrLf
                End If
            Next
            strHTML = "Regions of " & intCutOff.ToString & " or more snps on all chromosomes"
        Else
            Dim intChromo2 As Integer = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
            strReport = DrawUnrelatedHomoBlock(intChromo2)
            If intChromo2 = 25 Then
                strHTML = "Regions of " & intCutOff.ToString & " or more snps on chromosome X"
            Else
                strHTML = "Regions of " & intCutOff.ToString & " or more snps on chromosome " & intChromo2.ToString
            End If
        End If
        If strReport = "" Then
            MsgBox("No homozygous runs longer than " & intCutOff.ToString & " are present.", MsgBoxStyle.Information, "No blocks.")
            Exit Sub
        End If
        strReport = strReport.Replace("?chr=25&", "?chr=X&")
        strReport = strReport.Replace(": chr25:", ": chrX:")
        Dim wFile As String
        Try
            wFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save SNP data.", "Tab file (*.txt)|*.txt|Web page (*.htm)|*.htm")
            If wFile = "Cancel" Or wFile = "" Then Exit Sub
            If wFile.ToLower.LastIndexOf(".htm") = wFile.Length - 4 Then
                WebPage(wFile, strReport, strEnsemble, "", strHTML)
            Else
                Dim SWriter As New IO.StreamWriter(wFile, False)
                SWriter.Write(strReport)
                SWriter.Close()
            End If
        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

End Class
