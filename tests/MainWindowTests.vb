''' <summary>
''' Checks main-window behaviour on new or sample projects: a patient added twice under one ID, the
''' info text for a patient loaded from a chip file, region import and export, microsatellite import
''' errors, a save-and-open round trip, clearing, the column-order check and the pedigree form.
''' AddPatient fills the patient tab and presses Add; AddChipPatient queues a fresh file from
''' ChipFile and adds it as a new affected patient. Forms the main form opens are driven by handlers
''' given to WhenShown, and file prompts by paths queued on FileAccessClass.Answers before the click
''' that needs them.
''' </summary>
Public Class MainWindowTests

    ' A chip file (.xls) with two no-calls and one heterozygous X SNP.
    Private Shared Function ChipFile() As String
        ' A random name in the temp folder, so each call writes a new file.
        Dim chip As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xls")
        File.WriteAllText(chip, ("SNP ID|dbSNP RS ID|Chromosome|Physical Position|marshfield avg|NA01_Call" & vbLf & "SNP_A-1|rs100|1|1000|0.1|AA" & vbLf &
            "SNP_A-2|rs101|X|2000|0.2|NoCall" & vbLf & "SNP_A-3|rs102|X|3000|0.3|AB" & vbLf & "SNP_A-4|rs103|2|4000|0.4|NoCall" & vbLf).Replace("|", vbTab))
        Return chip
    End Function

    Private Shared Sub AddPatient(ByVal f As frmMapMaker, ByVal ID As String, ByVal First As String)
        f.tabInfo.SelectedTab = f.tbpPatient
        f.cboPatientID.Text = ID
        f.txtFirstName.Text = First
        f.txtLastName.Text = "Smith"
        f.cboFather.SelectedItem = "0"
        f.cboMother.SelectedItem = "0"
        f.rboMale.Checked = True
        f.btnAddP.PerformClick()
    End Sub

    Private Shared Sub AddChipPatient(ByVal f As frmMapMaker)
        f.tabInfo.SelectedTab = f.tbpFile
        f.cboPatFile.SelectedItem = "New affected patient"
        FileAccessClass.Answers.Enqueue(ChipFile())
        f.btnDataFile1.PerformClick()
        f.btnFileAdd.PerformClick()
    End Sub

    <Fact>
    Public Sub OverwriteFromAddAndUpdateFromFindKeepEachIdOnce()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            AddPatient(f, "1", "Adam")
            ' Adding ID 1 again as Abel overwrites Adam; a find then shows Abel, and pressing Add
            ' again updates that patient.
            AddPatient(f, "1", "Abel")
            f.btnFindP.PerformClick()
            Assert.Equal("Abel", f.txtFirstName.Text)
            f.btnAddP.PerformClick()
            ' No message may contain rror or Problem, and each of the four lists must hold ID 1
            ' exactly once.
            Assert.DoesNotContain(d.Shown, Function(s) s.Contains("rror") Or s.Contains("Problem"))
            For Each c As ComboBox In {f.cboPatientID, f.cboFather, f.cboPatFile, f.cboPatMicro}
                Assert.Single(c.Items.Cast(Of Object).Where(Function(i) i.ToString = "1"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub InfoOfAChipPatientGivesAffectionParentsAndCounts()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            ' The chip patient becomes ID 1 here, the ID the info button then looks up.
            AddChipPatient(f)
            f.tabInfo.SelectedTab = f.tbpPatient
            f.cboPatientID.Text = "1"
            f.btnStat.PerformClick()
            Dim info As String = d.Shown.Last()
            Assert.Contains("is an affected male", info)
            Assert.Contains("not  entered (father)", info)
            Assert.Contains("has 2 'No Calls' and 1 SNPs on chromosome X", info)
        End Using
    End Sub

    <Fact>
    Public Sub ImportKeepsCmRegions()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            f.tabInfo.SelectedTab = f.tbpChrom
            Dim regions As String = Path.GetTempFileName()
            ' One region in cM and one in Mb; both come back unchanged as cboPicDraw items.
            File.WriteAllLines(regions, {"7 at 10 to 20 cM.", "X at 5 to 9 Mb."})
            FileAccessClass.Answers.Enqueue(regions)
            f.btnImportRegions.PerformClick()
            Assert.Equal({"7 at 10 to 20 cM.", "X at 5 to 9 Mb."}, f.cboPicDraw.Items.Cast(Of String).ToArray())
            ' Export to a path it cannot write: a folder.
            FileAccessClass.Answers.Enqueue(Path.GetTempPath())
            f.btnExportregions.PerformClick()
            Assert.Contains(d.Shown, Function(s) s.StartsWith("Could not save the regions file."))
        End Using
    End Sub

    <Fact>
    Public Sub ImportOfARepeatedMarkerTellsThatItStopped()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim gen As String = Path.GetTempFileName()
            ' D2S50 appears twice, at 4000 and 5000, so the import stops at the repeat with its
            ' error message.
            File.WriteAllText(gen, ("~3|4" & vbLf & "£D2S50||2|4000|2|88/90|88/88" & vbLf & "£D2S50||2|5000|3|88/90|88/88" & vbLf).Replace("|", vbTab))
            FileAccessClass.Answers.Enqueue(gen)
            Press(f.btnMicoImport)
            Assert.Contains(d.Shown, Function(s) s.StartsWith("An error occured importing this file"))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesAProjectThatOpenReadsBack()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            f.txtFamily.Text = "FAM1"
            f.btnAdd.PerformClick()
            AddPatient(f, "1", "Adam")
            f.tabInfo.SelectedTab = f.tbpChrom
            ' Index 3 gives chromosome 3 in the saved region, which comes back after Clear and
            ' Open as 3 at 1000000 to 9000000 Mb.
            f.cboChromosome.SelectedIndex = 3
            f.txtStartRegion.Text = "1000000"
            f.txtEndregion.Text = "9000000"
            f.btnAddRegion.PerformClick()
            Dim project As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(project)
            ' A project never saved before takes its name from the queue.
            f.miSave.PerformClick()
            f.miClear.PerformClick()
            FileAccessClass.Answers.Enqueue(project)
            f.miOpen.PerformClick()
            Assert.Equal("FAM1", f.txtFamily.Text)
            Assert.Equal({"3 at 1000000 to 9000000 Mb."}, f.cboPicDraw.Items.Cast(Of String).ToArray())
            Assert.Equal({"1"}, f.cboPatientID.Items.Cast(Of String).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SaveAfterOpenWritesTheOpenedFile()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            ' After OpenProject, Save goes to the opened file, so the queued Cancel is never
            ' taken.
            FileAccessClass.Answers.Enqueue("Cancel")
            f.miSave.PerformClick()
            Assert.Equal("Cancel", FileAccessClass.Answers.Dequeue())
        End Using
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheMicrosatelliteLists()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            f.cboMicro.Text = "D1S100" : f.txtMB.Text = "1500" : Press(f.btnMicroAdd)
            f.miClear.PerformClick()
            Assert.Empty(f.cboMicro.Items)
            Assert.Empty(f.cboMicroADD.Items)
        End Using
    End Sub

    <Fact>
    Public Sub CheckColumnOrderWritesAfreshBesideAPathWithCapitals()
        ' The frmColumns handler presses Done twice and then closes the form.
        Using d As New Dialogs(), f As New frmMapMaker, tm As Timer = WhenShown(Of frmColumns)(Sub(c)
                c.btnDone.PerformClick() : c.btnDone.PerformClick()
                c.Close()
            End Sub)
            f.Show()
            ' The folder path holds capitals, in Data, and so does the raw file name.
            Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Data")
            Directory.CreateDirectory(dir)
            ' Six rows of five columns, each called AB, at positions 1000 to 6000.
            Dim rows = Enumerable.Range(1, 6).Select(Function(i) "SNP_A-" & i & "|rs10" & i & "|1|" & i * 1000 & "|AB")
            File.WriteAllText(Path.Combine(dir, "Raw.txt"), String.Join(vbLf, {"SNP ID|dbSNP RS ID|Chromosome|Physical Position|NA01_Call"}.Concat(rows)).Replace("|", vbTab))
            FileAccessClass.Answers.Enqueue(Path.Combine(dir, "Raw.txt"))
            f.miColumn.PerformClick()
            ' Done twice: one block of the two header lines and all six rows.
            Dim written() As String = File.ReadAllLines(Path.Combine(dir, "Raw-Adjusted.xls"))
            Assert.Equal(8, written.Length)
            ' written(2) is the first data row, rs101, after the two header lines.
            Assert.Contains("rs101", written(2))
        End Using
    End Sub

    <Fact>
    Public Sub CheckColumnOrderTellsOfAShortRowAndOfAnAdjustedFileItCannotWrite()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            Dim raw As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".txt")
            Dim adjusted As String = raw.Replace(".txt", "-Adjusted.xls")
            Dim rows = Enumerable.Range(1, 6).Select(Function(i) "SNP_A-" & i & "|rs10" & i & "|1|" & i * 1000 & "|AB")
            ' A seventh row with only two cells follows the six full ones.
            File.WriteAllText(raw, String.Join(vbLf, {"SNP ID|dbSNP RS ID|Chromosome|Physical Position|NA01_Call"}.Concat(rows).Concat({"SNP_A-7|rs107"})).Replace("|", vbTab))
            ' The first pass writes the adjusted file; the second replaces it with a folder of the
            ' same name so the write fails, and the count of two below covers one message per
            ' pass.
            For Each blocked As Boolean In {False, True}
                If blocked Then File.Delete(adjusted) : Directory.CreateDirectory(adjusted)
                Using tm As Timer = WhenShown(Of frmColumns)(Sub(c)
                        c.btnDone.PerformClick()
                        c.Close()
                    End Sub)
                    FileAccessClass.Answers.Enqueue(raw)
                    f.miColumn.PerformClick()
                End Using
                ' Only the unblocked pass can be read back: two header lines plus the six full
                ' rows make eight, the short row left out.
                If Not blocked Then Assert.Equal(8, File.ReadAllLines(adjusted).Length)
            Next
            Assert.Equal(2, d.Shown.Where(Function(s) s.StartsWith("An error occured writing the adjusted file")).Count())
        End Using
    End Sub

    <Fact>
    Public Sub PedigreeSaveAndCloseLeavesFoundersAndNewFilePatientsPossible()
        ' Each Pedigree form shown gets its save menu item clicked.
        Using d As New Dialogs(), f As New frmMapMaker, tm As Timer = WhenShown(Of Pedigree)(Sub(p) p.mniSave.PerformClick())
            f.Show()
            AddPatient(f, "1", "Adam")
            f.btnGraphic.PerformClick()
            AddPatient(f, "2", "Seth")
            AddChipPatient(f)
            ' IDs 1 and 2 were typed, so the chip patient takes the next one, 3.
            Assert.Equal({"1", "2", "3"}, f.cboPatientID.Items.Cast(Of String).ToArray())
            Dim project As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(project)
            f.miSaveAs.PerformClick()
            ' Adam stays a founder, with father and mother 0, in the saved project.
            Assert.Contains("@1" & vbTab & "0" & vbTab & "0" & vbTab & "Male", File.ReadAllText(project))
        End Using
    End Sub

End Class
