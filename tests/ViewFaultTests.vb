''' <summary>
''' These are UI fault tests for the chromosome view: each one opens a project, optionally rewriting
''' its text first, and then answers file prompts in advance by queueing paths or "Cancel" in
''' FileAccessClass.Answers and message boxes through the Dialogs instance. A menu click then
''' triggers the code under test. When a click opens a modal form, the handler passed to WhenShown
''' drives that form, and it has to close the form so the click can return. The tests then check the
''' files written, the queue left over or the messages recorded in d.Shown.
''' </summary>
Public Class ViewFaultTests

    <Fact>
    Public Sub GroupedBlocksRunThroughTwoGroups()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            ' GetTempFileName creates an empty file, and adding ".txt" gives a new path, so the
            ' assertion below can only pass on text this click writes.
            Dim txt As String = Path.GetTempFileName() & ".txt"
            FileAccessClass.Answers.Enqueue(txt)
            ' Each affected patient (rows 0 and 1) in a group of its own.
            Using tm As Timer = WhenShown(Of frmGroups)(Sub(g)
                                                         ' Rows and groups 0 and 1 are paired index for
                                                         ' index, so the grouped report spans two groups.
                                                         For i As Integer = 0 To 1
                                                             g.cboID.SelectedIndex = i : g.cboGroupID.SelectedIndex = i : g.btnLink.PerformClick()
                                                         Next
                                                         g.btnDone.PerformClick()
                                                     End Sub)
                v.miHomoGrouped.PerformClick()
            End Using
            ' RS115 lies in the shared run, so its presence shows the grouped report reached the
            ' file.
            Assert.Contains("RS115", File.ReadAllText(txt))
        End Using
    End Sub

    <Fact>
    Public Sub GroupedBlocksWithNoGroupLeaveQuietly()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            ' With no groups linked, the report should end before it asks for a file, so "Cancel"
            ' must still be queued afterwards.
            FileAccessClass.Answers.Enqueue("Cancel")
            Using tm As Timer = WhenShown(Of frmGroups)(Sub(g) g.btnDone.PerformClick())
                v.miHomoGrouped.PerformClick()
            End Using
            Assert.Equal("Cancel", FileAccessClass.Answers.Dequeue())
        End Using
    End Sub

    <Fact>
    Public Sub BlockReportsSaveAsWebPages()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            ' The same queue-then-click check runs once for each of the two block reports, each
            ' with its own .htm path.
            For Each mi As MenuItem In {v.miHomoSNP, v.miHomoBlocksNoIdentical}
                Dim htm As String = Path.GetTempFileName() & ".htm"
                FileAccessClass.Answers.Enqueue(htm)
                mi.PerformClick()
                Assert.Contains("<td>RS115", File.ReadAllText(htm))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CentimorganSelectionWritesItsRowsAndAdds()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            v.mnicM.PerformClick()
            ' Drag from a quarter to three quarters of chromosome 1 (0 to 19.5 cM): 4.9 to 14.6 cM.
            For Each m As String In {"OnMouseDown", "OnMouseUp"}
                ' Integer division gives y = Height*1\4 on mouse-down and Height*3\4 on mouse-up.
                ' With a height of 400 that is 100 to 300.
                Raise(v.p1, m, New MouseEventArgs(MouseButtons.Left, 1, 10, v.p1.Height * If(m = "OnMouseUp", 3, 1) \ 4, 0))
            Next
            v.miDraw.PerformClick()
            Dim txt As String = Path.GetTempFileName() & ".txt"
            FileAccessClass.Answers.Enqueue(txt)
            v.miWriteFile.PerformClick()
            Dim rows = File.ReadAllLines(txt).Where(Function(l) l.StartsWith("RS")).Select(Function(l) l.Split(" "c)(0))
            ' The expected rows are RS110 through RS129, 20 markers in order, and rows must match
            ' exactly, with nothing extra.
            Assert.Equal(Enumerable.Range(110, 20).Select(Function(i) "RS" & i), rows)
            ' Writing leaves the zoom as it was: Add keeps it in cM.
            d.Answers.Enqueue("Yes")
            v.miAdd.PerformClick()
            ' The label is read from the last submenu item, where Add appends the new selection:
            ' the 4.9 to 14.6 cM drag rounds to 5 to 15.
            Assert.Equal("1 at 5 to 15 cM.", v.miSelection.MenuItems(v.miSelection.MenuItems.Count - 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelledCtrlAWritesNothingAndAFailedCtrlUSaysSo()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            ' Any leftover file literally named "Cancel" is removed, so the check below sees only
            ' what Ctrl+A might write.
            File.Delete("Cancel")
            Using tm As Timer = WhenShown(Of Stats)(Sub(s)
                                                     FileAccessClass.Answers.Enqueue("Cancel")
                                                     Raise(s, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
                                                     ' GetTempFileName plus ".none" is a path no file or
                                                     ' folder was made at, so saving u.bmp inside it
                                                     ' fails.
                                                     FileAccessClass.Answers.Enqueue(Path.Combine(Path.GetTempFileName() & ".none", "u.bmp"))
                                                     Raise(s, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.U))
                                                     s.Close()
                                                 End Sub)
                v.miProb.PerformClick()
            End Using
            ' An empty queue shows that both key presses asked for a path.
            Assert.Empty(FileAccessClass.Answers)
            Assert.False(File.Exists("Cancel"))
            ' Only the last recorded message is checked, which is the one the failed Ctrl+U
            ' produced.
            Assert.Equal("Could not save the file", d.Shown.Last)
        End Using
    End Sub

    <Fact>
    Public Sub MouseUpSavesARunReachingTheFirstMarker()
        ' Ada homozygous from marker 0 through the shared run: the upward scan never empties its list.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "(#RS10\d\t.*)3\n", "${1}1" & vbLf))
            Assert.Contains("This region is 15000000bps", MouseUpRegion(View(f), 0.5))
        End Using
    End Sub

    <Fact>
    Public Sub CentimorganMouseUpSavesTheRunUnderTheClick()
        ' Half way down chromosome 1 (9.75 cM) lies in the affecteds' run; markers 8 and 30 (5 and 16 Mb) end it.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            v.mnicM.PerformClick()
            Assert.Contains("This region is 11000000bps", MouseUpRegion(v, 0.5))
        End Using
    End Sub

    <Fact>
    Public Sub RightArrowDrawsTheNextChromosomesCentromere()
        ' Chromosomes 1 and 2 renamed 21 and 22, whose centromeres (12.3 and 11.8 Mb) fall inside their 20.5 Mb.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "(SNP_A-\d+\t)([12])\t", "${1}2${2}" & vbTab))
            Dim v As frmChromosome = View(f)
            ' Tab index 20 is the 21st tab, so the first Right press should move on to chromosome
            ' 22.
            v.TabControl1.SelectedIndex = 20
            Dim dots As Integer
            Using tm As Timer = WhenShown(Of Stats)(Sub(s)
                                                     Raise(s, "OnKeyDown", New KeyEventArgs(Keys.Right))
                                                     ' The row scanned is the 11.8 Mb centromere scaled
                                                     ' to the 20.5 Mb picture. With a height of 410 this
                                                     ' gives CInt(236.0) = 236.
                                                     Dim b As Bitmap = CType(s.picAffected.Image, Bitmap), y As Integer = CInt(b.Height * 11.8 / 20.5)
                                                     ' The row above is also tested, because rounding
                                                     ' could put the drawn line one pixel off.
                                                     dots = Enumerable.Range(0, b.Width).Count(Function(x) b.GetPixel(x, y).ToArgb = Color.Black.ToArgb Or b.GetPixel(x, y - 1).ToArgb = Color.Black.ToArgb)
                                                     s.Close()
                                                 End Sub)
                v.miProb.PerformClick()
            End Using
            ' At least 40 black columns means a line was drawn. The upper bound of 1000 rejects a
            ' picture that is largely black.
            Assert.InRange(dots, 40, 1000)
        End Using
    End Sub

    <Fact>
    Public Sub MouseUpOnAHeterozygousLastMarkerSavesTheRegion()
        ' Marker 39 heterozygous in the affecteds: a click just above it starts the upward scan after the last marker.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "(#RS139\t.*\t)2\t2\n", "${1}3" & vbTab & "3" & vbLf))
            ' A share of 20.3/20.5 ≈ 0.990 puts the click just above the bottom of the picture.
            Assert.Contains("This region is", MouseUpRegion(View(f), 20.3 / 20.5))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateOpensForAPersonWithAFile()
        Using d As New Dialogs(), u As New frmUpdate("Cain", "Smith", "p3.xls", "", True, True, {"N/A."}, "Black.", {"N/A."})
            u.Show()
            ' Both fields are compared as one array, so a failure shows the two values side by
            ' side.
            Assert.Equal({"Cain", "p3.xls"}, {u.txtFirst.Text, u.lblFile1.Text})
        End Using
    End Sub

    ''' <summary>Homozygous run of the view's chromosome: a left mouse-up at the share of the affected picture's height, and the region file it saves.</summary>
    Private Function MouseUpRegion(ByVal v As frmChromosome, ByVal Share As Double) As String
        ' This is the created temp file itself, with no extension added, so reading it succeeds
        ' even when the save wrote nothing.
        Dim txt As String = Path.GetTempFileName()
        Using tm As Timer = WhenShown(Of Stats)(Sub(s)
                                                 FileAccessClass.Answers.Enqueue(txt)
                                                 ' X stays fixed at 10. Y is the share of the
                                                 ' picture's height, rounded with CInt.
                                                 Raise(s.picAffected, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 10, CInt(s.picAffected.Height * Share), 0))
                                                 s.Close()
                                             End Sub)
            v.miProb.PerformClick()
        End Using
        Return File.ReadAllText(txt)
    End Function

End Class
