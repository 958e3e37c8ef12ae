' Drawing, export and colour-menu handlers for the chromosome form, all working on shared form
' fields such as SNPArray, CurrentSNPs, CurrentBmp and the colour objects. The grouped
' homozygosity handler collects sample IDs, lets frmGroups regroup them, builds region text
' through DrawGroupHomoBlock for one chromosome or all of them, and saves that text as a plain
' file or through WebPage. The Image_Paint overloads draw a bitmap with Draw_BMP and place it in
' the picture box for that chromosome, with chromosome 23 drawn as 25 and shown in p25.
' Image_Write turns a pixel range into a SNP index range and writes those SNP rows with browser
' links. Each colour handler sets one colour and calls RedrawChromo so the change shows at once.
Option Strict On

Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms


Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

#Region " homozygosity Drawing "

    ''' <summary>
    ''' Builds a homozygous-region report for user-defined sample groups and saves it to a file the
    ''' user picks.
    ''' </summary>
    Private Sub miHomoGrouped_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHomoGrouped.Click

        Dim sIDs() As String
        Dim iCount As Integer
        Dim sOutput As String = ""
        Dim sOutput2 As String = ""
        Dim sOutput3 As String = ""
        Dim sTitles As String
        Dim g_Job As SNPJob = SNPJob.HomoSNP
        Dim iOptions As Integer

        ' IDs are laid out with the affected samples first and the unaffected after them. For
        ' example, with intAffected = 3, index 4 takes UnAffectedIDs(1).
        ReDim sIDs(strNames.GetUpperBound(0))
        For iCount = 0 To strNames.GetUpperBound(0)
            sIDs(iCount) = CStr(If(iCount < intAffected, AffectedIDs(iCount), UnAffectedIDs(iCount - intAffected)))
        Next iCount

        Dim m_Groups As New frmGroups(sIDs)
        ' Cancelling the grouping dialog ends the command with no output.
        If m_Groups.ShowDialog = DialogResult.Cancel Then Exit Sub

        sIDs = m_Groups.Names

        ' A result with a single element, or with a blank first name, counts as no grouping and
        ' stops here.
        If sIDs.GetUpperBound(0) = 0 Or sIDs(0) = "" Then Exit Sub

        m_Groups = Nothing

        ' Every entry except the last adds half its colon count, rounded by CInt, which rounds
        ' halves to even. "A:B:C" has 2 colons and adds 1, while 1 colon (0.5) adds 0 and 3 colons
        ' (1.5) add 2. The total is passed on to DrawGroupHomoBlock.
        For iCount = 0 To sIDs.GetUpperBound(0) - 1
            iOptions += CInt((sIDs(iCount).Length - sIDs(iCount).Replace(":", "").Length) / 2)
        Next iCount

        ' The all-chromosome mode loops 1 to 23 and labels 23 as X. Each pass appends a line even
        ' when no region is found, so sOutput is never empty in this branch.
        If blnCycle = True Then
            Dim strChr As String
            Dim strTemp As String
            For iCount = 1 To 23
                If iCount = 23 Then
                    strChr = "X"
                Else
                    strChr = iCount.ToString
                End If
                strTemp = DrawGroupHomoBlock(iCount, sIDs, iOptions)
                If strTemp = "" Then
                    sOutput &= "Chromosome " & strChr & ": No region longer than " & intCutOff.ToString & "  SNPs." & vbCrLf & vbCrLf
                Else
                    sOutput &= "Chromosome " & strChr & vbCrLf & strTemp & vbCrLf & vbCrLf
                End If
            Next iCount
            sTitles = "Regions of " & intCutOff.ToString & " or more snps on all chromosomes"
        Else
            ' The selected tab's Tag gives the chromosome number, and a tag of 25 is titled as X.
            Dim ichromo As Integer = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
            sOutput = DrawGroupHomoBlock(ichromo, sIDs, iOptions)
            If ichromo = 25 Then
                sTitles = "Regions of " & intCutOff.ToString & " or more snps on chromosome X"
            Else
                sTitles = "Regions of " & intCutOff.ToString & " or more snps on chromosome " & ichromo.ToString
            End If
        End If

        ' In practice this can only be empty in single-chromosome mode.
        If sOutput = "" Then
            MsgBox("No homozygous runs longer than " & intCutOff.ToString & " are present.", MsgBoxStyle.Information, "No blocks.")
            Exit Sub
        End If

        ' Text from DrawGroupHomoBlock can name the X chromosome as 25, so both its query-string
        ' form and its label form are rewritten to X.
        sOutput = sOutput.Replace("?chr=25&", "?chr=X&")
        sOutput = sOutput.Replace(": chr25:", ": chrX:")

        Try
            ' FileString signals that no file was chosen by returning "Cancel" or an empty string.
            Dim sFileName As String = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, _
            "Save SNP data.", "Tab file (*.txt)|*.txt|Web page (*.htm)|*.htm")

            If sFileName = "Cancel" Or sFileName = "" Then Exit Sub

            ' The name must end exactly in ".htm". A ".html" name fails this test and is saved as
            ' plain text.
            If sFileName.ToLower.LastIndexOf(".htm") = sFileName.Length - 4 Then
                ' sOutput2 and sOutput3 are still empty here, so WebPage gets only the report text
                ' and its title.
                WebPage(sFileName, sOutput, sOutput2, sOutput3, sTitles)
            Else
                ' Passing False overwrites any existing file instead of appending to it.
                Dim srOPName As New System.IO.StreamWriter(sFileName, False)
                srOPName.Write(sOutput)
                srOPName.Close()
            End If
        Catch ex As Exception
            ' Any failure, whether in the dialog, in WebPage or in the write, gives this one
            ' message.
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        End Try

    End Sub

#End Region

#Region " Draw "

    ''' <summary>
    ''' Shows the already drawn CurrentBmp again without redrawing it. It picks the box from the
    ''' selected tab's Tag, maps tag 23 to p25, and assigns nothing for any tag outside 1 to 23.
    ''' </summary>
    Private Overloads Sub Image_Paint()

        Select Case CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)

            Case 1

                p1.Image = CurrentBmp
            Case 2
                p2.Image = CurrentBmp
            Case 3
                p3.Image = CurrentBmp
            Case 4
                p4.Image = CurrentBmp
            Case 5
                p5.Image = CurrentBmp
            Case 6
                p6.Image = CurrentBmp
            Case 7
                p7.Image = CurrentBmp
            Case 8
                p8.Image = CurrentBmp
            Case 9
                p9.Image = CurrentBmp
            Case 10
                p10.Image = CurrentBmp
            Case 11
                p11.Image = CurrentBmp
            Case 12
                p12.Image = CurrentBmp
            Case 13
                p13.Image = CurrentBmp
            Case 14
                p14.Image = CurrentBmp
            Case 15
                p15.Image = CurrentBmp
            Case 16
                p16.Image = CurrentBmp
            Case 17
                p17.Image = CurrentBmp
            Case 18
                p18.Image = CurrentBmp
            Case 19
                p19.Image = CurrentBmp
            Case 20
                p20.Image = CurrentBmp
            Case 21
                p21.Image = CurrentBmp
            Case 22
                p22.Image = CurrentBmp
            Case 23
                p25.Image = CurrentBmp

        End Select
        ' blnExpand is reset whenever a full image is shown.
        blnExpand = False

    End Sub

    ''' <summary>
    ''' Redraws a whole chromosome and keeps the result in CurrentBmp, so the parameterless overload
    ''' can show it again later.
    ''' </summary>
    Private Overloads Sub Image_Paint(ByVal sChromosome As String)

        Dim ichromo As Integer = CInt(sChromosome)

        Dim bmp As Bitmap = Nothing
        ' Every chromosome's bitmap takes p1's width and height.
        bmp = New Bitmap(p1.Width, p1.Height, Imaging.PixelFormat.Format32bppArgb)

        ' Chromosome 23 is drawn with 25 passed to Draw_BMP, while the box choice below still uses
        ' 23.
        If ichromo = 23 Then
            CurrentBmp = Draw_BMP(bmp, 25)
        Else
            CurrentBmp = Draw_BMP(bmp, ichromo)
        End If
        ' ichromo is still 23 for X here, so Case 23 selects p25.
        Select Case ichromo

            Case 1
                p1.Image = CurrentBmp
            Case 2
                p2.Image = CurrentBmp
            Case 3
                p3.Image = CurrentBmp
            Case 4
                p4.Image = CurrentBmp
            Case 5
                p5.Image = CurrentBmp
            Case 6
                p6.Image = CurrentBmp
            Case 7
                p7.Image = CurrentBmp
            Case 8
                p8.Image = CurrentBmp
            Case 9
                p9.Image = CurrentBmp
            Case 10
                p10.Image = CurrentBmp
            Case 11
                p11.Image = CurrentBmp
            Case 12
                p12.Image = CurrentBmp
            Case 13
                p13.Image = CurrentBmp
            Case 14
                p14.Image = CurrentBmp
            Case 15
                p15.Image = CurrentBmp
            Case 16
                p16.Image = CurrentBmp
            Case 17
                p17.Image = CurrentBmp
            Case 18
                p18.Image = CurrentBmp
            Case 19
                p19.Image = CurrentBmp
            Case 20
                p20.Image = CurrentBmp
            Case 21
                p21.Image = CurrentBmp
            Case 22
                p22.Image = CurrentBmp
            Case 23
                p25.Image = CurrentBmp

        End Select
        blnExpand = False

    End Sub

    ''' <summary>
    ''' Draws only part of a chromosome. The result goes straight to the picture box and is not
    ''' stored in CurrentBmp, and blnExpand is left as it was. A later call to Image_Paint()
    ''' therefore shows whatever CurrentBmp last held, not this partial view.
    ''' </summary>
    Private Overloads Sub Image_Paint(ByVal sChromosome As String, ByVal Start As Integer, _
    ByVal Lenght As Integer, ByVal Pixel As Boolean)

        Dim ichromo As Integer = CInt(sChromosome)

        Dim bmp As Bitmap = Nothing
        bmp = New Bitmap(p1.Width, p1.Height, Imaging.PixelFormat.Format32bppArgb)

        If ichromo = 23 Then
            bmp = Draw_BMP(bmp, 25, Start, Lenght, Pixel)
        Else
            bmp = Draw_BMP(bmp, ichromo, Start, Lenght, Pixel)
        End If
        Select Case ichromo

            Case 1
                p1.Image = bmp
            Case 2
                p2.Image = bmp
            Case 3
                p3.Image = bmp
            Case 4
                p4.Image = bmp
            Case 5
                p5.Image = bmp
            Case 6
                p6.Image = bmp
            Case 7
                p7.Image = bmp
            Case 8
                p8.Image = bmp
            Case 9
                p9.Image = bmp
            Case 10
                p10.Image = bmp
            Case 11
                p11.Image = bmp
            Case 12
                p12.Image = bmp
            Case 13
                p13.Image = bmp
            Case 14
                p14.Image = bmp
            Case 15
                p15.Image = bmp
            Case 16
                p16.Image = bmp
            Case 17
                p17.Image = bmp
            Case 18
                p18.Image = bmp
            Case 19
                p19.Image = bmp
            Case 20
                p20.Image = bmp
            Case 21
                p21.Image = bmp
            Case 22
                p22.Image = bmp
            Case 23
                p25.Image = bmp

        End Select

    End Sub

#End Region

#Region " Copy to clip board "

    ''' <summary>
    ''' Writes the SNPs under a vertical pixel range of the chromosome picture to a tab-delimited
    ''' file, or to an htm page through WebPage.
    ''' </summary>
    Private Sub Image_Write(ByVal sChromosome As String, ByVal Start As Integer, ByVal Length As Integer)

        Dim sFileName As String = FileAccessClass. _
        FileString(FileAccessClass.FileJob.SaveAs, "Save SNP data.", _
        "Tab delimited file (*.txt)|*.txt|Web page (*.htm)|*.htm")
        If sFileName = "Cancel" Or sFileName = "" Then Exit Sub

        Dim blnHtml As Boolean
        Dim sOP As System.IO.StreamWriter
        Try
            ' The htm path first writes the table to the chosen name plus ".tmp". That file is
            ' deleted once WebPage has run.
            If sFileName.ToLower.LastIndexOf(".htm") = sFileName.Length - 4 Then
                blnHtml = True
                sOP = New System.IO.StreamWriter(sFileName & ".tmp", False)
            Else
                blnHtml = False
                sOP = New System.IO.StreamWriter(sFileName, False)
            End If
        Catch ex As Exception
            MsgBox("Could not open the file.", MsgBoxStyle.Information, "File error")
            Exit Sub
        End Try
        Dim blnAllNumbers As Boolean = True
        ' Pixel positions are scaled against p1's height, the same height used for the drawn
        ' bitmaps.
        Dim ipixels As Single = p1.Height
        Dim sEnsemble As String = ""
        Dim sgb As String = ""
        Dim sChromoLab As String
        Dim ichromo As Integer = CInt(sChromosome)
        ' Its own StartMb and StopMb, so the view's stay as they were.
        Dim StartMb, StopMb As Single

        ' SNPArray indexes X as 23, so 25 is converted before the lookup.
        If ichromo = 25 Then ichromo = 23

        CurrentSNPs = SNPArray(ichromo)

        ' The output file has already been created at this point, so closing the stream leaves it
        ' empty.
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            sOP.Close()
            Exit Sub
        End If
        ' Length is handled as an end pixel, not a span: it is scaled the same way as Start. A
        ' value of 0 means the bottom of the picture.
        If Length = 0 Then Length = p1.Height
        Dim lenght_Range As Double

        ' get the distance of the end of the chrosoome
        If blnMegabase = True Then
            ' The last SNP's distance is taken as the full extent of the chromosome.
            lenght_Range = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            lenght_Range = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
            ' A negative cM value switches to Mb distances and sets the form-wide blnMegabase, so
            ' Mb mode stays on after this call.
            If lenght_Range < 0 Then ' problems with some cM data
                blnAllNumbers = False
                lenght_Range = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
                blnMegabase = True
            End If
        End If

        ' get the start distances shown in pixels
        If blnMegabase = True Then
            ' Pixels are scaled in proportion to the chromosome's extent. With a height of 400, an
            ' extent of 200,000,000, Start 100 and Length 300, the range is 50,000,000 to
            ' 150,000,000. The Mb branch rounds with CInt, while the cM branch keeps fractions.
            StartMb = CInt(Start * lenght_Range / ipixels)
            StopMb = CInt(Length * lenght_Range / ipixels)
            lenght_Range = StopMb - StartMb
        Else
            StartMb = CSng(Start * lenght_Range / ipixels)
            StopMb = CSng(Length * lenght_Range / ipixels)
            lenght_Range = StopMb - StartMb
        End If

        Dim istart As Integer
        Dim iStop As Integer
        Dim dStartcM As Double
        Dim dStopcM As Double
        Dim j As Integer
        ' Scans forward in the active unit for the first SNP at or past the start. StartMb is then
        ' replaced by that SNP's Mb distance even in cM mode, so the links always use base
        ' positions. If no SNP qualifies, istart stays 0.
        For j = 0 To CurrentSNPs.GetUpperBound(0)
            If If(blnMegabase, CurrentSNPs(j).Mb_Distance, CurrentSNPs(j).cM_Distance) >= StartMb Then
                StartMb = CurrentSNPs(j).Mb_Distance
                dStartcM = CurrentSNPs(j).cM_Distance
                istart = j
                Exit For
            End If
        Next j

        ' Scans backward for the last SNP at or before the stop and snaps StopMb the same way. If
        ' none qualifies, iStop stays 0.
        For j = CurrentSNPs.GetUpperBound(0) To 0 Step -1
            If If(blnMegabase, CurrentSNPs(j).Mb_Distance, CurrentSNPs(j).cM_Distance) <= StopMb Then
                StopMb = CurrentSNPs(j).Mb_Distance
                dStopcM = CurrentSNPs(j).cM_Distance
                iStop = j
                Exit For
            End If
        Next j
        sChromoLab = ichromo.ToString
        If sChromoLab = "23" Then sChromoLab = "X"
        ' sGBString is the plain UCSC position, for example chrX:1000-5000, and is handed to
        ' WebPage.
        Dim sGBString As String = ("chr" & sChromoLab & ":" & StartMb.ToString("F0") & "-" & _
        StopMb.ToString("F0"))
        ' sEnsemble and sgb are HTML anchors used only by WebPage. The text file gets the plain
        ' forms written below.
        sEnsemble = "<a href = 'http://www.ensembl.org/Homo_sapiens/contigview?chr=" & sChromoLab & _
        "&Region=&start=" & StartMb.ToString("F0") & "&end=" & StopMb.ToString("F0") & "'" & _
        " target = _blank>Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & _
        sChromoLab & "&Region=&start=" & StartMb.ToString("F0") & "&end=" & _
        StopMb.ToString("F0") & "</a>"

        sgb = "<a href = 'http://genome.ucsc.edu/cgi-bin/hgTracks' target = _blank>http://genome.ucsc.edu/cgi-bin/hgTracks</a> GoldenPath string: chr" & sChromoLab & ":" & _
        StartMb.ToString("F0") & "-" & StopMb.ToString("F0")

        If intFounder <> 0 Then
            ' The odds come from 1 / dP rounded to an integer. For example, a dP of 0.004 gives "1
            ' in 250".
            sOP.WriteLine("There is a 1 in " & CInt(1 / dP).ToString & " chance of an unrelated DNA region co-segregating, if " & intFounder.ToString & " is the founder.")
        End If
        sOP.WriteLine("Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & _
        sChromoLab & "&Region=&start=" & StartMb.ToString("F0") & "&end=" & StopMb.ToString("F0"))
        sOP.WriteLine("UCSC Genome browser string: chr" & sChromoLab & ":" & StartMb.ToString("F0") & _
        "-" & StopMb.ToString("F0") & " at http://genome.ucsc.edu/cgi-bin/hgTracks")
        ' The bps length is the difference of the snapped Mb positions. The cM length uses the cM
        ' values of the same two SNPs, in "N" format.
        sOP.WriteLine("This region is " & (StopMb - StartMb).ToString("F0") & "bps or " & _
        (dStopcM - dStartcM).ToString("N") & "cM long")
        ' Write followed by WriteLine(OPNames) keeps the sample-name columns on the same header
        ' line.
        sOP.Write("SNP     " & vbTab & "Mb distance" & vbTab & "cM distance")
        sOP.WriteLine(OPNames)
        Dim strTemp As String = ""
        Dim strTemp2 As String = ""

        Try
            ' Writes one row per SNP from istart to iStop inclusive: name, Mb distance, cM
            ' distance, then the affected and unaffected genotype strings.
            For j = istart To iStop
                sOP.WriteLine(CurrentSNPs(j).RS_Name & "  " & vbTab & CurrentSNPs(j).Mb_Distance.ToString("F0") & "  " & vbTab & CurrentSNPs(j).cM_Distance & "  " _
                & CurrentSNPs(j).AffectedGenotype & vbTab & CurrentSNPs(j).UnAffectedGenotype)
            Next j
        Catch ex2 As OutOfMemoryException
            MsgBox("AutoSNP as run out of working memory.", MsgBoxStyle.Information, "Error")

        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        End Try
        ' WriteLine(vbCrLf) ends the file with two line breaks.
        sOP.WriteLine(vbCrLf)

        Try
            ' The stream is closed before WebPage runs, so the .tmp file is complete on disk
            ' first. A failed delete of the .tmp file is ignored.
            If sFileName.ToLower.LastIndexOf(".htm") = sFileName.Length - 4 Then
                Try
                    sOP.Close()
                Catch ex As Exception
                    sOP.Close()
                End Try
                WebPage(sFileName, "", sEnsemble, sgb, sGBString)
                Try
                    System.IO.File.Delete(sFileName & ".tmp")
                Catch ex As Exception
                End Try
                Exit Sub
            Else
                Try
                    sOP.Close()
                Catch ex As Exception
                    sOP.Close()
                End Try
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Change colours"

    ''' <summary>
    ''' Every colour handler below follows the same steps. It makes its submenu act like radio
    ''' buttons, maps the clicked item's text to a colour, and redraws.
    ''' </summary>
    Private Sub miC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCBlack.Click, miCWhite.Click, miCRed.Click, miCYellow.Click, miCGreen.Click, miCBlue.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        ' Unchecks every sibling in the parent menu, so only the clicked item stays checked.
        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True

        ' The match is on the menu item's Text. Any other text leaves pCommon's colour unchanged.
        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pCommon.Color = Color.Black
            Case "White"
                pCommon.Color = Color.White
            Case "Red"
                pCommon.Color = Color.Red
            Case "Yellow"
                pCommon.Color = Color.Yellow
            Case "Blue"
                pCommon.Color = Color.Blue
            Case "Green"
                pCommon.Color = Color.Green
        End Select
        ' RedrawChromo is called so the new colour shows without a manual refresh.
        RedrawChromo()

    End Sub
    Private Sub miR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRBlack.Click, miRWhite.Click, miRRed.Click, miRYellow.Click, miRGreen.Click, miRBlue.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True

        ' Same mapping as above, applied to pRare's colour.
        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pRare.Color = Color.Black
            Case "White"
                pRare.Color = Color.White
            Case "Red"
                pRare.Color = Color.Red
            Case "Yellow"
                pRare.Color = Color.Yellow
            Case "Blue"
                pRare.Color = Color.Blue
            Case "Green"
                pRare.Color = Color.Green
        End Select
        RedrawChromo()

    End Sub
    Private Sub miH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHBlack.Click, miHWhite.Click, miHRed.Click, miHYellow.Click, miHGreen.Click, miHBlue.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True

        ' Same mapping, applied to pHetero's colour.
        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pHetero.Color = Color.Black
            Case "White"
                pHetero.Color = Color.White
            Case "Red"
                pHetero.Color = Color.Red
            Case "Yellow"
                pHetero.Color = Color.Yellow
            Case "Blue"
                pHetero.Color = Color.Blue
            Case "Green"
                pHetero.Color = Color.Green
        End Select
        RedrawChromo()

    End Sub

    Private Sub miN_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles miNBlack.Click, miNWhite.Click, miNRed.Click, miNYellow.Click, _
    miNGreen.Click, miNBlue.Click, miIgnore.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True
        ' bNoCall is set to True before the match. Only the Ignore item turns it back off, and
        ' Ignore also sets pNoCall's colour to white.
        bNoCall = True
        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pNoCall.Color = Color.Black
            Case "White"
                pNoCall.Color = Color.White
            Case "Red"
                pNoCall.Color = Color.Red
            Case "Yellow"
                pNoCall.Color = Color.Yellow
            Case "Blue"
                pNoCall.Color = Color.Blue
            Case "Green"
                pNoCall.Color = Color.Green
            Case "Ignore"
                pNoCall.Color = Color.White
                bNoCall = False
        End Select
        RedrawChromo()

    End Sub
    Private Sub miS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSBlack.Click, miSWhite.Click, miSRed.Click, miSYellow.Click, miSGreen.Click, miSBlue.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True

        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pSize.Color = Color.Black
            Case "White"
                pSize.Color = Color.White
            Case "Red"
                pSize.Color = Color.Red
            Case "Yellow"
                pSize.Color = Color.Yellow
            Case "Blue"
                pSize.Color = Color.Blue
            Case "Green"
                pSize.Color = Color.Green
            ' Unlike the other handlers, any unmatched text sets pSize's colour to Color.Empty
            ' instead of leaving it as it was.
            Case Else
                pSize.Color = Color.Empty
        End Select
        RedrawChromo()

    End Sub

    Private Sub miE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEWhite.Click, miERed.Click, miEYellow.Click, miEGreen.Click, miEBlue.Click, miEBlack.Click

        Dim mItem As MenuItem = CType(sender, MenuItem)

        For Each op As MenuItem In mItem.Parent.MenuItems
            op.Checked = False
        Next
        mItem.Checked = True

        ' Same mapping, applied to pCentromere's colour. Unmatched text leaves it unchanged.
        Select Case CType(sender, MenuItem).Text
            Case "Black"
                pCentromere.Color = Color.Black
            Case "White"
                pCentromere.Color = Color.White
            Case "Red"
                pCentromere.Color = Color.Red
            Case "Yellow"
                pCentromere.Color = Color.Yellow
            Case "Blue"
                pCentromere.Color = Color.Blue
            Case "Green"
                pCentromere.Color = Color.Green
        End Select
        RedrawChromo()

    End Sub

#End Region

End Class
