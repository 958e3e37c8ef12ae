''' <summary>
''' Checks what the chromosome view draws and saves for the sample project: pixel colours at known
''' marker rows, the tooltip naming the sample column under the cursor, dragging and adding a
''' selection, the block reports, saves into missing folders, the web page for X, the cM scale and
''' the saved bitmaps. Row turns a marker index into its picture row on the sample map, where marker
''' i sits at 1 Mb plus i times 0.5 Mb on a 20.5 Mb chromosome, and the tests read colours at those
''' rows. Mouse raises left-button events through Raise. Several tests rewrite the project text
''' through the function given to OpenProject to build one particular case.
''' </summary>
Public Class ChromosomeViewTests

    ''' <summary>The picture row of sample marker i (1 Mb + i * 0.5 Mb) in the full Mb view.</summary>
    Private Function Row(ByVal i As Integer, ByVal h As Integer) As Integer
        ' Scales the position by h over 20.5 Mb and rounds: with h = 410, marker 6 at 4 Mb gives
        ' row 80 and marker 39 at 20.5 Mb gives row 410, one past the last pixel.
        Return CInt((1000000 + i * 500000.0) * h / 20500000)
    End Function

    ''' <summary>Raises a left-button mouse event (OnMouseDown, OnMouseMove, OnMouseUp) on the picture.</summary>
    Private Sub Mouse(ByVal p As PictureBox, ByVal e As String, ByVal x As Integer, ByVal y As Integer)
        Raise(p, e, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    <Fact>
    Public Sub ViewDrawsTheGenotypesAndNamesTheSampleUnderTheCursor()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), img As Bitmap = v.p1.Image, x As Integer = img.Width - 25
            ' x falls in the last unaffected column: Eve, heterozygous everywhere but marker 5, a no-call left out.
            Assert.Equal(Color.Yellow.ToArgb, img.GetPixel(x, Row(6, img.Height)).ToArgb)
            Assert.NotEqual(Color.Yellow.ToArgb, img.GetPixel(x, Row(5, img.Height)).ToArgb)
            ' The last marker, at the chromosome's full length, stays on the picture's bottom row.
            Assert.Equal(Color.Yellow.ToArgb, img.GetPixel(x, img.Height - 1).ToArgb)
            ' Hovering over that column at any height names Eve in the tooltip, and Assert.Single
            ' shows only one message box was raised by then.
            Mouse(v.p1, "OnMouseMove", x, 50)
            Assert.Contains("Eve Smith", v.ttChromosome.GetToolTip(v.p1))
            Assert.Single(d.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub HeterozygousCallStaysAfterAnotherPatientsRun()
        ' Cain and Ada homozygous everywhere: 78 SNPs in a row before Adam's first AB on chromosome 2.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) p.Replace("3" & vbTab & "3" & vbLf, "1" & vbTab & "1" & vbLf))
            Dim v As frmChromosome = View(f)
            v.TabControl1.SelectedIndex = 1
            ' x falls in the first unaffected column, Adam's.
            Dim img As Bitmap = v.p2.Image
            ' p2 is the picture of tab 1, chromosome 2, and the pixel read is marker 0's row, just
            ' right of the middle.
            Assert.Equal(Color.Yellow.ToArgb, img.GetPixel(img.Width \ 2 + 25, Row(0, img.Height)).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub DraggedSelectionDrawsAndAddsItsRegion()
        Using d As New Dialogs("Yes"), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), h As Integer = v.p1.Height, full As Image = v.p1.Image
            ' Dragging from a quarter to a third and then to half the height; each move shows a
            ' new copy of the picture.
            Mouse(v.p1, "OnMouseDown", 20, h \ 4)
            Mouse(v.p1, "OnMouseMove", 20, h \ 3)
            Dim dragged As Image = v.p1.Image
            Mouse(v.p1, "OnMouseMove", 20, h \ 2)
            ' The copy the first move showed is released once the next move replaces it.
            Assert.Throws(Of ArgumentException)(Function() dragged.Width)
            Mouse(v.p1, "OnMouseUp", 20, h \ 2)
            ' Releasing the button finishes the selection and enables miDraw; drawing replaces the
            ' full picture, and miAdd appends the region as the last miSelection item.
            Assert.True(v.miDraw.Enabled)
            v.miDraw.PerformClick()
            Assert.NotSame(full, v.p1.Image)
            v.miAdd.PerformClick()
            Dim region As String = v.miSelection.MenuItems(v.miSelection.MenuItems.Count - 1).Text
            ' The ends are computed as the view scales rows: with h = 400 the rows 100 and 200
            ' give 100 * 20500000 / 400 = 5125000 and 10250000, passed through CSng and CInt.
            Assert.Equal("1 at " & CInt(CSng((h \ 4) * 20500000.0 / h)) & " to " & CInt(CSng((h \ 2) * 20500000.0 / h)) & " Mb.", region)
        End Using
    End Sub

    <Fact>
    Public Sub BlockReportsKeepEachSNPValueAndTellWhenNotSaved()
        ' RS115, in the affecteds' shared run, at 7.005 cM.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "(#RS115\t.*\t)7\.5\t", "${1}7.005" & vbTab))
            Dim v As frmChromosome = View(f), txt As String = Path.GetTempFileName() & ".txt"
            For Each mi As MenuItem In {v.miHomoSNP, v.miHomoBlocksNoIdentical, v.miHomoGrouped}
                ' Saved once as asked, once into a folder that does not exist.
                For Each name As String In {txt, Path.Combine(txt & ".none", "r.txt")}
                    FileAccessClass.Answers.Enqueue(name)
                    ' The handler given to WhenShown takes a frmGroups, links entries 0 and 1 of
                    ' cboID to entries 0 and 1 of cboGroupID, then presses Done; the returned
                    ' Timer is disposed when the Using ends.
                    Using tm As Timer = WhenShown(Of frmGroups)(Sub(g)
                                                                 For i As Integer = 0 To 1
                                                                     g.cboID.SelectedIndex = i : g.cboGroupID.SelectedIndex = i : g.btnLink.PerformClick()
                                                                 Next
                                                                 g.btnDone.PerformClick()
                                                             End Sub)
                        mi.PerformClick()
                    End Using
                Next
                ' Checked after each report: all three write the RS115 line with its position
                ' 8500000, marker 15 at 1 + 15 * 0.5 Mb, and 7.005, each padded by two spaces
                ' before the tab.
                Assert.Contains("RS115  " & vbTab & "8500000  " & vbTab & "7.005  " & vbTab, File.ReadAllText(txt))
                ' The second save of each pair, into the folder that does not exist, must end with
                ' this message; Shown is cleared so each report's messages are checked on their
                ' own.
                Assert.Equal("Could not save the file", d.Shown.Last)
                d.Shown.Clear()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SavesIntoAMissingFolderSayTheyFailed()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), bad As String = Path.Combine(Path.GetTempFileName() & ".none", "r.bmp")
            ' Five saves: the current picture, all pictures, the quota, the run histogram and the
            ' right-click list, each given the same unwritable path.
            For Each save As Action In {Sub() v.miSaveCurrent.PerformClick(), Sub() v.miSaveAll.PerformClick(), Sub() v.miQuota.PerformClick(), Sub() v.miHomoRuns.PerformClick(),
                                        Sub() Raise(v.p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))}
                ' Yes is for a box that asks before saving; Dialogs leaves it queued when no box
                ' offers that button.
                d.Answers.Enqueue("Yes")
                FileAccessClass.Answers.Enqueue(bad)
                save()
                Assert.Equal("Could not save the file", d.Shown.Last)
                d.Shown.Clear()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WebPageOfTheXChromosomeNamesItX()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), htm As String = Path.GetTempFileName() & ".htm"
            ' Index 22 is the 23rd chromosome tab; the project stores X as 23, so the links must
            ' name X rather than 23.
            v.TabControl1.SelectedIndex = 22
            FileAccessClass.Answers.Enqueue(htm)
            v.miWriteFile.PerformClick()
            Assert.Contains("Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=X&", File.ReadAllText(htm))
            Assert.Contains("GoldenPath string: chrX:", File.ReadAllText(htm))
        End Using
    End Sub

    <Fact>
    Public Sub CentimorganUnitsAndNoSizeMarkersRepaint()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), h As Integer = v.p1.Height, x As Integer = v.p1.Width - 25
            v.mnicM.PerformClick()
            ' Marker 6 at 3 cM of 19.5; a size marker at 5 cM, dotted across the left margin.
            Assert.Equal(Color.Yellow.ToArgb, CType(v.p1.Image, Bitmap).GetPixel(x, CInt(3 * h / 19.5)).ToArgb)
            ' sized looks in the first 20 columns of the 5 cM row for any black pixel, the dotted
            ' size marker; after miSLNone repaints, none remains.
            Dim sized As Func(Of Boolean) = Function() Enumerable.Range(0, 20).Any(Function(i) CType(v.p1.Image, Bitmap).GetPixel(i, CInt(5 * h / 19.5)).ToArgb = Color.Black.ToArgb)
            Assert.True(sized())
            v.miSLNone.PerformClick()
            Assert.False(sized())
        End Using
    End Sub

    <Fact>
    Public Sub SavePicturesWritesTheDrawnChromosomes()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            ' A fresh random folder so the files written by Save all can be opened by name without
            ' clashes.
            Dim v As frmChromosome = View(f), dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
            FileAccessClass.Answers.Enqueue(Path.Combine(dir, "current.bmp"))
            v.miSaveCurrent.PerformClick()
            FileAccessClass.Answers.Enqueue(Path.Combine(dir, "chr.bmp"))
            ' From the name chr.bmp it writes chr1.bmp, chr13.bmp, chr25.bmp and so on, the
            ' chromosome number put before the extension.
            v.miSaveAll.PerformClick()
            For Each name As String In {"current.bmp", "chr1.bmp", "chr13.bmp", "chr25.bmp"}
                Using img As New Bitmap(Path.Combine(dir, name))
                    ' Chromosome 13 has no markers; the others show Eve's heterozygous line.
                    Assert.Equal(name <> "chr13.bmp", img.GetPixel(img.Width - 25, Row(6, img.Height)).ToArgb = Color.Yellow.ToArgb)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CentimorganWithoutSizeDataFallsBackToMb()
        ' Sets to 0 the column after the position on every RS200 to RS299 line on chromosome 2,
        ' leaving that chromosome without cM positions.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "(#RS2\d\d\t\S+\t2\t\d+\t)[\d.]+", "${1}0"))
            Dim v As frmChromosome = View(f), bmp As String = Path.GetTempFileName() & ".bmp"
            v.mnicM.PerformClick()
            ' Chromosome 2 has no cM positions: it and the rest are saved in Mb.
            FileAccessClass.Answers.Enqueue(bmp)
            v.miSaveAll.PerformClick()
            ' The file ending in 25.bmp shows the save still reached the last chromosome after
            ' chromosome 2, and the view ends back on the Mb scale.
            Assert.True(File.Exists(bmp.Replace(".bmp", "25.bmp")))
            Assert.StartsWith("CCould not find centimorgan size data", d.Shown.Last)
            Assert.True(v.mniMb.Checked)
        End Using
    End Sub

End Class
