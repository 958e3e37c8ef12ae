' Handles the chromosome view's interaction: menu choices for two pens' dash styles and the
' background colour, mouse work over the per-chromosome pictures, a submenu of saved regions, and
' a text-to-HTML export. A left drag runs MouseDown, then MouseMove, then MouseUp. Those handlers
' share blnDrawing, intMouseDown, intMouseup and the gMouse Graphics, and MouseUp enables Draw,
' which paints the band and sets blnExpand. Add then stores StartMb and StopMb as a menu entry
' whose text ReDraw parses back. A right click lists the SNPs near the clicked position, and plain
' hovering sets position, marker and sample tooltips.
Imports System.IO

Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

    Private Sub miSL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSLSolid.Click, miSLDash.Click, miSLDot.Click, miSLDD.Click, miSLDDD.Click, miSLNone.Click

        Dim mi As MenuItem
        Dim miSender As MenuItem

        miSender = CType(sender, MenuItem)

        ' Unchecks every sibling so the checks in this submenu behave like radio buttons.
        For Each mi In miSender.Parent.MenuItems
            mi.Checked = False
        Next
        miSender.Checked = True

        ' Matches on the item's visible text, so renaming a menu item silently breaks its case; a
        ' label not listed here leaves pSize's dash style unchanged but still redraws.
        Select Case CType(sender, MenuItem).Text
            Case "Dashes"
                pSize.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Case "Solid"
                pSize.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Case "Dots"
                pSize.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            Case "Dash Dots"
                pSize.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            Case "Dash dot dot"
                pSize.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
        End Select
        RedrawChromo()
    End Sub


    Private Sub miEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miELSolid.Click, miELDash.Click, miELDot.Click, miELDD.Click, miELDDD.Click

        Dim mi As MenuItem
        Dim miSender As MenuItem

        miSender = CType(sender, MenuItem)

        For Each mi In miSender.Parent.MenuItems
            mi.Checked = False
        Next
        miSender.Checked = True

        ' Same text matching as miSL_Click, applied to pCentromere instead of pSize.
        Select Case CType(sender, MenuItem).Text
            Case "Dashes"
                pCentromere.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Case "Solid"
                pCentromere.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Case "Dots"
                pCentromere.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            Case "Dash Dots"
                pCentromere.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            Case "Dash dot dot"
                pCentromere.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
        End Select
        RedrawChromo()
    End Sub


    Private Sub miBG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miBBlack.Click, miBWhite.Click, miBRed.Click, miBYellow.Click, miBGreen.Click, miBBlue.Click, mibWindows.Click
        Dim mi As MenuItem
        Dim miSender As MenuItem

        miSender = CType(sender, MenuItem)

        For Each mi In miSender.Parent.MenuItems
            mi.Checked = False
        Next
        miSender.Checked = True

        Select Case CType(sender, MenuItem).Text
            Case "Black"
                cBack = Color.Black
            Case "White"
                cBack = Color.White
            Case "Red"
                cBack = Color.Red
            Case "Yellow"
                cBack = Color.Yellow
            Case "Blue"
                cBack = Color.Blue
            Case "Green"
                cBack = Color.Green
            ' The form's own BackColor is used for any label not listed, which covers the Windows
            ' item.
            Case Else
                cBack = Me.BackColor
        End Select
        RedrawChromo()
    End Sub


    Private Sub p_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p2.MouseDown, p3.MouseDown, p4.MouseDown, p5.MouseDown, p6.MouseDown, p7.MouseDown, p8.MouseDown, p9.MouseDown, p10.MouseDown, p11.MouseDown, p12.MouseDown, p13.MouseDown, p14.MouseDown, p15.MouseDown, p16.MouseDown, p17.MouseDown, p18.MouseDown, p19.MouseDown, p20.MouseDown, p21.MouseDown, p22.MouseDown, p25.MouseDown, p1.MouseDown
        Dim intChrNo As Integer
        Dim i As Integer
        Dim intFrom As Integer = -1, intTo As Integer

        ' The chromosome number comes from the selected tab's Tag, not from which picture raised
        ' the event.
        intChrNo = CInt(TabControl1.TabPages.Item(TabControl1.SelectedIndex).Tag)

        If e.Button = MouseButtons.Left Then

            ' In expanded mode a new drag selection is not started.
            If blnExpand Then
                Exit Sub
            End If

            Select Case intChrNo
                Case 1
                    gMouse = p1.CreateGraphics
                Case 2
                    gMouse = p2.CreateGraphics
                Case 3
                    gMouse = p3.CreateGraphics
                Case 4
                    gMouse = p4.CreateGraphics
                Case 5
                    gMouse = p5.CreateGraphics
                Case 6
                    gMouse = p6.CreateGraphics
                Case 7
                    gMouse = p7.CreateGraphics
                Case 8
                    gMouse = p8.CreateGraphics
                Case 9
                    gMouse = p9.CreateGraphics
                Case 10
                    gMouse = p10.CreateGraphics
                Case 11
                    gMouse = p11.CreateGraphics
                Case 12
                    gMouse = p12.CreateGraphics
                Case 13
                    gMouse = p13.CreateGraphics
                Case 14
                    gMouse = p14.CreateGraphics
                Case 15
                    gMouse = p15.CreateGraphics
                Case 16
                    gMouse = p16.CreateGraphics
                Case 17
                    gMouse = p17.CreateGraphics
                Case 18
                    gMouse = p18.CreateGraphics
                Case 19
                    gMouse = p19.CreateGraphics
                Case 20
                    gMouse = p20.CreateGraphics
                Case 21
                    gMouse = p21.CreateGraphics
                Case 22
                    gMouse = p22.CreateGraphics
                Case 23
                    ' Chromosome number 23 is drawn in p25.
                    gMouse = p25.CreateGraphics
            End Select

            ' Draws a zero-height band on the control and sets blnDrawing so MouseMove starts
            ' redrawing the rubber band from this Y.
            intMouseDown = e.Y
            gMouse.DrawRectangle(pMouse, 1, intMouseDown, CurrentBmp.Width - 2, e.Y - intMouseDown)
            blnDrawing = True

        ElseIf e.Button = MouseButtons.Right Then


            ' A tag of 25 is folded to 23, which the message below reports as the X chromosome.
            If intChrNo = 25 Then intChrNo = 23
            ' CurrentSNPs is a shared field, so this click also changes what other code sees as
            ' the current SNP list.
            CurrentSNPs = SNPArray(intChrNo)
            If CurrentSNPs.Length = 0 Then Exit Sub

            Dim clicked_pos As Double
            Dim size As Double

            Dim txt As String
            Dim txt1 As String = ""
            Dim txt2 As String = ""
            Dim MarkerTXT As String = ""
            Dim FSTXT As String
            Dim sw As StreamWriter
            Dim dec As Integer
            Dim FragLen As Double

            ' The pixel height of p1 is used as the full-length scale for whichever picture was
            ' clicked.
            size = p1.Height


            If blnMegabase Then
                dec = 0
                ' The last SNP's distance is taken as the chromosome's length, so pixel 0 maps to
                ' 0 and the bottom pixel maps to that last SNP.
                FragLen = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
                If Not blnExpand Then
                    ' Example: e.Y = 100, FragLen = 200,000,000 and size = 500 give clicked_pos =
                    ' 40,000,000; CInt rounds to a whole number.
                    clicked_pos = CInt(e.Y * FragLen / size)
                Else
                    ' When expanded, Y is mapped into the range intExTop to intExBottom instead of
                    ' the whole chromosome.
                    clicked_pos = CInt(e.Y / size * (intExBottom - intExTop)) + intExTop
                End If
                txt2 = " 1.0Mb "
                ' The window is set to 1,000,000 either side for this lookup, replacing any value
                ' SelectRegion_Click set.
                Me.SelectRegion = 1000000
                For i = 0 To CurrentSNPs.GetUpperBound(0)
                    ' A SNP inside the window is listed and the first one fixes intFrom. The early
                    ' exit below relies on SNPs being in ascending order of distance.
                    If CurrentSNPs(i).Mb_Distance >= clicked_pos - Me.SelectRegion AndAlso CurrentSNPs(i).Mb_Distance <= clicked_pos + Me.SelectRegion Then
                        If intFrom = -1 Then intFrom = i
                        txt1 = txt1 & CurrentSNPs(i).RS_Name & " at " & Math.Round(CurrentSNPs(i).Mb_Distance, 0).ToString("N") & "bp and at " & Math.Round(CurrentSNPs(i).cM_Distance, 2) & "cM." & vbNewLine
                    ElseIf CurrentSNPs(i).Mb_Distance >= clicked_pos + Me.SelectRegion Then
                        ' The first SNP past the window ends the scan. intTo is the one before it,
                        ' and i stays on this SNP so i - intFrom counts the SNPs in the window.
                        intTo = i - 1
                        ' If no SNP fell inside the window, intFrom = i and the count works out to
                        ' 0.
                        If intFrom = -1 Then intFrom = i
                        Exit For
                    End If
                Next
            Else
                dec = 2
                FragLen = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
                If Not blnExpand Then
                    clicked_pos = CInt(e.Y * FragLen / size)
                Else
                    clicked_pos = CInt(e.Y / size * (intExBottom - intExTop)) + intExTop
                End If
                txt2 = " 1.0cM "
                ' In centimorgan mode the window is fixed at 1 either side of the click.
                Me.SelectRegion = 1
                For i = 0 To CurrentSNPs.GetUpperBound(0)
                    If CurrentSNPs(i).cM_Distance >= clicked_pos - Me.SelectRegion AndAlso CurrentSNPs(i).cM_Distance <= clicked_pos + Me.SelectRegion Then
                        If intFrom = -1 Then intFrom = i
                        txt1 = txt1 & CurrentSNPs(i).RS_Name & " at " & Math.Round(CurrentSNPs(i).Mb_Distance, 0).ToString("N") & "bp and at " & Math.Round(CurrentSNPs(i).cM_Distance, 2) & "cM." & vbNewLine
                    ElseIf CurrentSNPs(i).cM_Distance >= clicked_pos + Me.SelectRegion Then
                        intTo = i - 1
                        If intFrom = -1 Then intFrom = i
                        Exit For
                    End If
                Next
            End If

            ' A VB For loop that runs to completion leaves i one past the upper bound, so intTo
            ' becomes the last SNP.
            If i > CurrentSNPs.GetUpperBound(0) Then intTo = i - 1

            ' Math.Round(x, 0).ToString("N") still prints two decimals, for example
            ' "1,234,567.00", so this strips them from the listing.
            txt1 = txt1.Replace(".00bp", "bp")

            If intChrNo = 23 Then
                ' clicked_pos is already whole, so the ".00" produced by the "N" format is
                ' removed; for example 40,000,000.00 shows as 40,000,000.
                txt = "There are " & (i - intFrom).ToString & " SNPs in a " & txt2 & " region either side of the position " & Math.Round(clicked_pos, dec).ToString("N").Replace(".00", "") & "bp on the X Chromosome. "
            Else
                txt = "There are " & (i - intFrom).ToString & " SNPs in a " & txt2 & " region either side of the position " & Math.Round(clicked_pos, dec).ToString("N").Replace(".00", "") & "bp on Chromosome " & intChrNo.ToString & "."
            End If
            ' With ten or more SNPs, the dialog shows only the two delimiting markers instead of
            ' the full list.
            If (i - intFrom) >= 10 Then
                MarkerTXT = "The region is delimited by the markers " & vbNewLine
                MarkerTXT = MarkerTXT & CurrentSNPs(intFrom).RS_Name & " at " & Math.Round(CurrentSNPs(intFrom).Mb_Distance, 0).ToString("N").Replace(".00", "") & "bp and at " & Math.Round(CurrentSNPs(intFrom).cM_Distance, 2) & "cM " & vbNewLine & "and" & vbNewLine
                MarkerTXT = MarkerTXT & CurrentSNPs(intTo).RS_Name & " at " & Math.Round(CurrentSNPs(intTo).Mb_Distance, 0).ToString("N").Replace(".00", "") & "bp and at " & Math.Round(CurrentSNPs(intTo).cM_Distance, 2) & "cM." & vbNewLine

            Else
                MarkerTXT = txt1
            End If

            If MsgBox(txt & vbNewLine & MarkerTXT & vbNewLine & vbNewLine & "Do you want to save this to a file?", MsgBoxStyle.YesNo, "SNP information") = MsgBoxResult.Yes Then
                ' The returned path or the word "Cancel" is checked next; "Cancel" and an empty
                ' string both abandon the save.
                FSTXT = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save full SNP data.", "txt. (*.txt)|*.txt")
                If FSTXT = "Cancel" Or FSTXT = "" Then
                    Exit Sub
                Else
                    Try
                        ' Opens in append mode, so repeated saves to one file accumulate. The file
                        ' always gets the full list txt1, even when the dialog showed only the
                        ' delimiters.
                        sw = New StreamWriter(FSTXT, True)
                        sw.WriteLine(txt)
                        sw.WriteLine()
                        sw.WriteLine(txt1)
                        sw.Close()
                    Catch ex As Exception
                        MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
                    End Try
                End If

            End If

        End If

    End Sub

    Private Sub p_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p2.MouseUp, p3.MouseUp, p4.MouseUp, p5.MouseUp, p6.MouseUp, p7.MouseUp, p8.MouseUp, p9.MouseUp, p10.MouseUp, p11.MouseUp, p12.MouseUp, p13.MouseUp, p14.MouseUp, p15.MouseUp, p16.MouseUp, p17.MouseUp, p18.MouseUp, p19.MouseUp, p20.MouseUp, p21.MouseUp, p22.MouseUp, p25.MouseUp, p1.MouseUp
        'Ensures area selected is big enough to draw cluster
        Dim intChrNo As Integer
        Dim bmp As Bitmap

        intChrNo = CInt(TabControl1.TabPages.Item(TabControl1.SelectedIndex).Tag)
        bmp = New Bitmap(CurrentBmp.Width, CurrentBmp.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        If blnDrawing Then

            ' Only a drag that ends below its start keeps a selection. It records intMouseup,
            ' enables Draw, and disables Add until Draw_Click turns it back on.
            If intMouseDown < e.Y Then
                ' gMouse now targets the last bitmap copy made in MouseMove, so this rectangle
                ' lands on the image being shown.
                gMouse.DrawRectangle(pMouse, 1, intMouseDown, CurrentBmp.Width - 5, e.Y - intMouseDown)
                intMouseup = e.Y
                miAdd.Enabled = False
                miDraw.Enabled = True
            Else
                miDraw.Enabled = False
                miDraw.Enabled = False
            End If
        Else
            miDraw.Enabled = False
            miDraw.Enabled = False
        End If

        ' This releases whichever Graphics is current, from the control in MouseDown or the bitmap
        ' copy in MouseMove, and ends the drag.
        If gMouse IsNot Nothing Then gMouse.Dispose()
        gMouse = Nothing
        blnDrawing = False
    End Sub


    Private Sub p_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p2.MouseMove, p3.MouseMove, p4.MouseMove, p5.MouseMove, p6.MouseMove, p7.MouseMove, p8.MouseMove, p9.MouseMove, p10.MouseMove, p11.MouseMove, p12.MouseMove, p13.MouseMove, p14.MouseMove, p15.MouseMove, p16.MouseMove, p17.MouseMove, p18.MouseMove, p19.MouseMove, p20.MouseMove, p21.MouseMove, p22.MouseMove, p25.MouseMove, p1.MouseMove
        Dim r As Rectangle
        Dim intChrNo As Integer
        Dim bmpOrg As Bitmap
        Dim FragLen As String
        Dim i As Integer
        Dim strName As String = ""

        If blnDrawing Then

            'Clone the image if we are trying to draw
            r = New Rectangle(0, 0, CurrentBmp.Width, CurrentBmp.Height)
            ' Each move starts from a fresh copy of CurrentBmp, so only the latest rubber band is
            ' visible and CurrentBmp itself is never drawn on.
            bmpOrg = CurrentBmp.Clone(r, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            ' The previous Graphics is released; MouseUp draws only with this move's.
            If gMouse IsNot Nothing Then gMouse.Dispose()
            gMouse = Graphics.FromImage(bmpOrg)
            ' Upward drags draw nothing and leave the previously shown image in place.
            If intMouseDown < e.Y Then
                gMouse.DrawRectangle(pMouse, 1, intMouseDown, CurrentBmp.Width - 5, e.Y - intMouseDown)

                intChrNo = CInt(TabControl1.TabPages.Item(TabControl1.SelectedIndex).Tag)
                ' Captured before the swap below so the replaced copy can be compared and
                ' released.
                Dim imgShown As Image = CType(sender, PictureBox).Image
                Select Case intChrNo
                    Case 1
                        p1.Image = bmpOrg
                    Case 2
                        p2.Image = bmpOrg
                    Case 3
                        p3.Image = bmpOrg
                    Case 4
                        p4.Image = bmpOrg
                    Case 5
                        p5.Image = bmpOrg
                    Case 6
                        p6.Image = bmpOrg
                    Case 7
                        p7.Image = bmpOrg
                    Case 8
                        p8.Image = bmpOrg
                    Case 9
                        p9.Image = bmpOrg
                    Case 10
                        p10.Image = bmpOrg
                    Case 11
                        p11.Image = bmpOrg
                    Case 12
                        p12.Image = bmpOrg
                    Case 13
                        p13.Image = bmpOrg
                    Case 14
                        p14.Image = bmpOrg
                    Case 15
                        p15.Image = bmpOrg
                    Case 16
                        p16.Image = bmpOrg
                    Case 17
                        p17.Image = bmpOrg
                    Case 18
                        p18.Image = bmpOrg
                    Case 19
                        p19.Image = bmpOrg
                    Case 20
                        p20.Image = bmpOrg
                    Case 21
                        p21.Image = bmpOrg
                    Case 22
                        p22.Image = bmpOrg
                    Case 23
                        p25.Image = bmpOrg
                End Select
                ' The copy the previous move showed is released once replaced; CurrentBmp stays.
                If imgShown IsNot CurrentBmp AndAlso imgShown IsNot CType(sender, PictureBox).Image Then imgShown.Dispose()
            End If

        Else
            If miShowSampleID.Checked Then
                ' Looks up which sample column is under the cursor's X so its name can be added to
                ' the tooltip.
                Dim iNameIndex As Integer = getNameIndex(e.X)
                If iNameIndex > -1 Then
                    strName = vbCrLf & strNames(iNameIndex, 0)
                End If
            End If

            ' The group caption is refreshed on one move in sixteen: the counter climbs from 0 to
            ' 15, updates on 15, then resets.
            If intCounter = 15 Then
                intMouseX = e.X
                Me.ShowSampleCaption(CType(sender, PictureBox))
                intCounter = 0
            Else
                intCounter = intCounter + 1
            End If

            If Micros Is Nothing = False Then
                ' Micros(i).X and Micros(i).Y hold the top and bottom Y of a marker. Hovering
                ' inside one shows MicroInfo(i) and skips the position tooltip.
                For i = 0 To Micros.GetUpperBound(0) - 1
                    If e.Y >= Micros(i).X Then
                        If e.Y <= Micros(i).Y Then
                            ttChromosome.SetToolTip(CType(sender, PictureBox), MicroInfo(i))
                            Exit Sub
                        End If
                    End If
                Next
                If blnExpand Then
                    ' When expanded, the shown fragment sngChr_Frag is scaled over sngHeight and
                    ' offset by StartMb; otherwise the whole length sngChr_Len is scaled.
                    FragLen = (e.Y * sngChr_Frag / sngHeight + StartMb).ToString("N")
                Else
                    FragLen = (e.Y * sngChr_Len / sngHeight).ToString("N")
                End If
                If blnMegabase Then
                    ' Cuts the last three characters, the decimal separator and two digits of the
                    ' "N" format. For example, "12,345,678.90" becomes "12,345,678Mb".
                    ttChromosome.SetToolTip(CType(sender, PictureBox), FragLen.Substring(0, FragLen.Length - 3) & "Mb" & strName)
                Else
                    ttChromosome.SetToolTip(CType(sender, PictureBox), FragLen & "cM" & strName)
                End If
            Else
                ' Gives the same position tooltip when no marker list is loaded.
                If blnExpand Then
                    FragLen = (e.Y * sngChr_Frag / sngHeight + StartMb).ToString("N")
                Else
                    FragLen = (e.Y * sngChr_Len / sngHeight).ToString("N")
                End If
                If blnMegabase Then
                    ttChromosome.SetToolTip(CType(sender, PictureBox), FragLen.Substring(0, FragLen.Length - 3) & "Mb" & strName)
                Else
                    ttChromosome.SetToolTip(CType(sender, PictureBox), FragLen & "cM" & strName)
                End If
            End If
        End If
    End Sub

    Private Sub p_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles p2.MouseLeave, p3.MouseLeave, p4.MouseLeave, p5.MouseLeave, p6.MouseLeave, p7.MouseLeave, p8.MouseLeave, p9.MouseLeave, p10.MouseLeave, p11.MouseLeave, p12.MouseLeave, p13.MouseLeave, p14.MouseLeave, p15.MouseLeave, p16.MouseLeave, p17.MouseLeave, p18.MouseLeave, p19.MouseLeave, p20.MouseLeave, p21.MouseLeave, p22.MouseLeave, p25.MouseLeave, p1.MouseLeave
        ttChromosome.Hide(CType(sender, PictureBox))
    End Sub

    ''' <summary>
    ''' Converts Data, or if it is empty the text file FileName &amp; ".tmp", into an HTML page at
    ''' FileName. Lines without tabs become text lines; a tabbed line starting with "SNP" opens a table; later tabbed lines
    ''' become rows until the next line without a tab closes the table, and that closing line itself
    ''' is not written. Tabbed lines outside a table that do not start with "SNP" are dropped.
    ''' </summary>
    Private Sub WebPage(ByVal FileName As String, ByVal Data As String, ByVal Ensemble As String, ByVal Gold As String, ByVal Title As String)
        Dim Line As String
        Dim blnSNP As Boolean
        Dim sw As StreamWriter
        Dim sr As TextReader

        Try
            sw = New StreamWriter(FileName, False)
            ' A non-empty Data string is used directly; otherwise the text is read from the
            ' companion ".tmp" file.
            If Data = "" Then sr = New StreamReader(FileName & ".tmp") Else sr = New StringReader(Data)

            sw.WriteLine("<html>" & _
                         "<head>" & _
                         "<title>" & Title & "</title>" & _
                         "</head>" & _
                         "<body>" & _
                         "<p>" & Ensemble & "</p>" & _
                         "<p>" & Gold & "</p>")
            sw.WriteLine("<table cellpadding=5>")

            ' Peek returns -1 at the end of input, which ends the loop.
            Do While sr.Peek > 0
                Line = sr.ReadLine
                If Line.IndexOf(vbTab) = -1 Then
                    If blnSNP Then
                        sw.WriteLine("</table><br>")
                        blnSNP = False
                    Else
                        sw.WriteLine(Line & "<br>")
                    End If
                ElseIf blnSNP Then
                    ' The replacements run in a fixed order. Double tabs first gain a "|" so empty
                    ' columns keep their cell. Then the AA, BB and ab genotype cells get
                    ' background colours. The generic tab replacement comes last, or it would
                    ' consume the tabs the genotype patterns need.
                    sw.WriteLine("<tr align = center><td>" & Line.Trim.Replace(vbTab & vbTab, vbTab & "|" & vbTab).Replace(vbTab & "AA", "</tb><td bgcolor = 4682B4>AA").Replace(vbTab & "BB", "</tb><td bgcolor = 98FB98>BB").Replace(vbTab & "ab", "</tb><td bgcolor = FF4500 >ab").Replace(vbTab, "</tb><td>") & "</td></tr>")
                ElseIf Line.IndexOf("SNP") = 0 Then
                    blnSNP = True
                    sw.WriteLine("<table cellpadding=5>" & vbCrLf & "<tr align = center><td>" & Line.Trim.Replace(vbTab & vbTab, vbTab & "|" & vbTab).Replace(vbTab & "AA", "</tb><td bgcolor = 4682B4>AA").Replace(vbTab & "BB", "</tb><td bgcolor = 98FB98>BB").Replace(vbTab & "ab", "</tb><td bgcolor = FF4500 >ab").Replace(vbTab, "</tb><td>") & "</td></tr>")
                End If
            Loop
            If blnSNP Then
                sw.WriteLine("</table>")
            End If
            sw.WriteLine("</body></html>")

        Catch ex As IOException
            MsgBox("Could not save the file, the file name made been used by another programme.", MsgBoxStyle.Information, "Error")
        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
        Finally
            ' Each Close has its own Try so a failure on one still closes the other. If a
            ' constructor threw, the unassigned reader or writer raises here and is ignored.
            Try
                sw.Close()
            Catch ex As Exception
            End Try
            Try
                sr.Close()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    Private Sub Draw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDraw.Click
        Dim ChrNo As Integer

        ChrNo = CInt(TabControl1.TabPages.Item(TabControl1.SelectedIndex).Tag)
        ' The pixel bounds from the last drag become the region to paint, and expanded mode is
        ' then set, which blocks new drags in MouseDown.
        Image_Paint(ChrNo.ToString, intMouseDown, intMouseup, True)
        miAdd.Enabled = True
        blnExpand = True
    End Sub
    ''' <summary>
    ''' The sender is the "Delete" child. Its parent entry is removed from the saved-selection menu,
    ''' and the child is detached from that parent.
    ''' </summary>
    Private Sub DeleteMe(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MIChild As MenuItem
        Dim MIParent As MenuItem


        MIChild = CType(sender, MenuItem)
        MIParent = CType(MIChild.Parent, MenuItem)

        MIParent.Parent.MenuItems.Remove(MIParent)
        MIChild.Parent.MenuItems.Remove(MIChild)

    End Sub


    Private Sub ReDraw(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim t As TabPage
        Dim MIChild As MenuItem
        Dim MIParent As MenuItem
        Dim Ch As Integer
        Dim ChrInfo As String()

        MIChild = CType(sender, MenuItem)
        MIParent = CType(MIChild.Parent, MenuItem)

        ' Splits text built by miAdd_Click, "<chr> at <top> to <bottom> <unit>". For example, "7
        ' at 1200000 to 3400000 Mb." gives 7, 1200000, 3400000 and unit "Mb.".
        ChrInfo = MIParent.Text.Split(" ".ToCharArray)
        ' "X" is stored for chromosome 23 and must be turned back into the number.
        If ChrInfo(0) = "X" Then
            Ch = 23
        Else
            Ch = CInt(ChrInfo(0))
        End If

        ' Finds the tab whose Tag matches and selects it by its TabIndex.
        For Each t In TabControl1.TabPages
            If t.Tag.ToString = CStr(Ch) Then
                TabControl1.SelectedIndex = t.TabIndex
                Exit For
            End If
        Next

        blnExpand = True

        ' The stored unit restores the Mb or cM mode and the matching checks before painting, so
        ' the bounds are read in the unit they were saved in.
        If ChrInfo(5) = "cM." Then
            blnMegabase = False
        Else
            blnMegabase = True
        End If
        mnicM.Checked = Not blnMegabase
        mniMb.Checked = blnMegabase

        ' The bounds are parsed with CInt, so the menu text must hold plain integers in fields 2
        ' and 4.
        Image_Paint(Ch.ToString, CInt(ChrInfo(2)), CInt(ChrInfo(4)), False)

    End Sub

    Private Sub miAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAdd.Click

        Dim ChrNo As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim btnDelete As System.Windows.Forms.MenuItem
        Dim btnDraw As System.Windows.Forms.MenuItem
        Dim ParentMenu As System.Windows.Forms.MenuItem
        Dim strUnit As String

        ChrNo = CInt(TabControl1.TabPages.Item(TabControl1.SelectedIndex).Tag)
        If MsgBox("Save this selection?", MsgBoxStyle.YesNo, "Save selected region") = MsgBoxResult.Yes Then

            If blnMegabase Then
                strUnit = " Mb."
            Else
                strUnit = " cM."
            End If
            ' Bounds in either unit are rounded to whole numbers, since ReDraw reads them back with
            ' CInt.
            Top = CInt(StartMb)
            Bottom = CInt(StopMb)

            If ChrNo = 23 Then
                ' Integers concatenated into text carry no thousands separators, so the space
                ' split in ReDraw finds the six fields it expects.
                ParentMenu = New System.Windows.Forms.MenuItem("X at " & Top & " to " & Bottom & strUnit)
            Else
                ParentMenu = New System.Windows.Forms.MenuItem(ChrNo & " at " & Top & " to " & Bottom & strUnit)
            End If

            miSelection.MenuItems.Add(ParentMenu)

            btnDraw = New System.Windows.Forms.MenuItem("Show")
            ' Each saved entry gets its own Show and Delete children, wired to ReDraw and
            ' DeleteMe, which find the entry through their Parent.
            AddHandler btnDraw.Click, New System.EventHandler(AddressOf Me.ReDraw)
            btnDelete = New System.Windows.Forms.MenuItem("Delete")
            AddHandler btnDelete.Click, New System.EventHandler(AddressOf Me.DeleteMe)

            ParentMenu.MenuItems.Add(btnDraw)
            ParentMenu.MenuItems.Add(btnDelete)

        End If

    End Sub
    Private Sub SelectRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim miSender As MenuItem
        Dim mi As MenuItem

        miSender = CType(sender, MenuItem)

        For Each mi In miSender.Parent.MenuItems
            mi.Checked = False
        Next
        miSender.Checked = True

        ' Only these three labels change the window; other labels leave SelectRegion as it was.
        ' The right-click lookup sets its own window before use.
        Select Case CType(sender, MenuItem).Text
            Case "250Kb."
                Me.SelectRegion = 250000
            Case "500Kb."
                Me.SelectRegion = 500000
            Case "1.0Mb."
                Me.SelectRegion = 1000000
        End Select
    End Sub

    Private Sub ShowSampleCaption(ByVal sender As PictureBox)
        Try
            Dim gpx As GroupBox
            Dim x As Integer
            Dim FName As String
            ' The sender must sit inside a GroupBox. Any exception, including a failed cast or
            ' non-numeric bounds, is swallowed and leaves the caption unchanged.
            gpx = CType(sender.Parent, GroupBox)

            FName = ""

            For x = 0 To strNames.GetUpperBound(0)
                ' strNames holds one row per sample: column 0 is the name, and columns 1 and 2 are
                ' its left and right X bounds, both exclusive.
                If intMouseX > CInt(strNames(x, 1)) And intMouseX < CInt(strNames(x, 2)) Then
                    FName = " data for " & strNames(x, 0)
                    Exit For
                End If
            Next
            ' With no match, FName stays empty and the caption shows only the chromosome from the
            ' group's Tag.
            gpx.Text = "Chromosome " & gpx.Tag.ToString & FName
        Catch ex As Exception
        End Try
    End Sub
    Private Function getNameIndex(ByVal MouseX As Integer) As Integer
        ' Returns the first row whose exclusive X bounds contain MouseX. An X exactly on a
        ' boundary matches no row.
        For x As Integer = 0 To strNames.GetUpperBound(0)
            If MouseX > CInt(strNames(x, 1)) And MouseX < CInt(strNames(x, 2)) Then
                Return x
            End If
        Next
        ' -1 means no sample column lies under the cursor, and callers test for it.
        Return -1
    End Function


End Class
