''' <summary>
''' Exercises the main form's patient, file, microsatellite and project jobs, mostly on the sample
''' project from OpenProject, through button presses and menu clicks. Paths for the form's file
''' prompts are queued on FileAccessClass.Answers before the press that needs them, and message
''' texts are read back from the Dialogs scope's Shown list. Lines shows a file with each tab as \t,
''' and Temp writes such text with \t turned into tabs, so each expected project or template line
''' reads as one string. AddMarker enters a microsatellite with a base-pair position and 2.5 cM.
''' </summary>
Public Class MainJobTests

    <Fact>
    Public Sub FindFillsThePatientFields()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            f.cboPatientID.Text = "3"
            Press(f.btnFindP)
            ' Patient 3 in the sample is Cain Smith, son of 1 and 2, male and affected; after a
            ' find the add button reads Update.
            Assert.Equal({"Cain", "Smith", "1", "2"}, {f.txtFirstName.Text, f.txtLastName.Text, f.cboFather.Text, f.cboMother.Text})
            Assert.True(f.rboMale.Checked And f.chkAffected.Checked)
            Assert.Equal("Update.", f.btnAddP.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesThePatient()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            f.cboPatientID.Text = "4"
            Press(f.btnDeleteP)
            Press(f.btnList)
            ' Deleting 4 takes it out of the ID, mother, file and microsatellite lists, and the
            ' later patient list still names Cain but no longer Ada.
            For Each c As ComboBox In {f.cboPatientID, f.cboMother, f.cboPatFile, f.cboPatMicro}
                Assert.DoesNotContain("4", c.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Next
            Assert.Contains("Cain Smith", d.Shown.Last)
            Assert.DoesNotContain("Ada Smith", d.Shown.Last)
        End Using
    End Sub

    <Fact>
    Public Sub PatientButtonsLieInsideTheTab()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            f.tabInfo.SelectedTab = f.tbpPatient
            For Each b As Button In {f.btnGraphic, f.btnStat, f.btnAddP, f.btnFindP, f.btnDeleteP}
                ' Each button's rectangle goes to screen coordinates and back into the tab's
                ' client coordinates, so the check holds wherever the tab sits; the button text
                ' names any button that fails.
                Assert.True(f.tbpPatient.ClientRectangle.Contains(f.tbpPatient.RectangleToClient(b.RectangleToScreen(b.ClientRectangle))), b.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ChipFilesLoadListAndClear()
        ' A chip text file: a #chip line, a header, then three SNPs on 1, X and 1 with calls AA,
        ' AB and --.
        Dim txt As String = Temp(".txt", "#chip" & vbLf & "Probe Set ID\tdbSNP RS ID\tChromosome\tChromosomal Position\tCall Codes" & vbLf & "SNP_A-1\trs100\t1\t1000\tAA" & vbLf & "SNP_A-2\trs101\tX\t2000\tAB" & vbLf & "SNP_A-3\trs102\t1\t3000\t--" & vbLf)
        ' An .xls chip file for the second patient, with BB on rs100 and NoCall on rs101.
        Dim xls As String = Temp(".xls", "SNP ID\tdbSNP RS ID\tChromosome\tPhysical Position\tmarshfield avg\tNA01_Call" & vbLf & "SNP_A-1\trs100\t1\t1000\t0.1\tBB" & vbLf & "SNP_A-2\trs101\tX\t2000\t0.2\tNoCall" & vbLf)
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            f.cboPatFile.SelectedItem = "New affected patient"
            FileAccessClass.Answers.Enqueue(txt) : Press(f.btnDataFile1) : Press(f.btnFileAdd)
            f.cboPatFile.SelectedItem = "New UNaffected patient"
            FileAccessClass.Answers.Enqueue(xls) : Press(f.btnDataFile1)
            ' The txt loaded into the second slot is cleared before adding, so only txt for
            ' patient 1 and xls for patient 2 are listed.
            FileAccessClass.Answers.Enqueue(txt) : Press(f.btnDataFile2) : Press(f.btnClear2) : Press(f.btnFileAdd)
            Press(f.btnList)
            Assert.Equal("Files added to the analysis:" & vbCrLf & "1: " & txt & vbCrLf & "2: " & xls, d.Shown.Last)
            Dim project As String = Temp(".SNP", "")
            FileAccessClass.Answers.Enqueue(project)
            f.miSaveAs.PerformClick()
            ' After the header lines come the ~ line of patient IDs and one line per SNP, with X
            ' stored as 23 and the chromosome 1 lines first; the last two columns hold one code
            ' per patient, here AA 1, BB 2, AB 3, NoCall 4, and 0 for -- or a SNP the file lacks.
            Assert.Equal({"~1\t2", "#RS100\tSNP_A-1\t1\t1000\t0\t1\t2", "#RS102\tSNP_A-3\t1\t3000\t0\t0\t0", "#RS101\tSNP_A-2\t23\t2000\t0\t3\t4"}, Lines(project).Skip(5))
        End Using
    End Sub

    <Fact>
    Public Sub MicrosatelliteMarkersAndGenotypes()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            AddMarker(f, "D1S100", "1500")
            AddMarker(f, "D1S200", "3000")
            ' Updating D1S100 moves it to 1600 and deleting D1S200 leaves one marker, whose new
            ' position stays in txtMB.
            f.cboMicro.Text = "D1S100" : f.txtMB.Text = "1600" : Press(f.btnMicroUpdate)
            f.cboMicro.Text = "D1S200" : Press(f.btnDelete)
            Assert.Equal({"D1S100"}, f.cboMicro.Items.Cast(Of String))
            Assert.Equal("1600", f.txtMB.Text)
            ' Patient 4 gets two genotypes in turn; selecting it again shows the later one, --/--,
            ' replaced the first.
            For Each g As String() In {({"3", "88/90"}), ({"4", "88/90"}), ({"4", "--/--"})}
                f.cboPatMicro.SelectedItem = g(0) : f.txtGenotype.Text = g(1) : Press(f.btnAddgenotype)
            Next
            f.cboPatMicro.SelectedItem = "3"
            Assert.Equal("88/90", f.txtGenotype.Text)
            f.cboPatMicro.SelectedItem = "4"
            Assert.Equal("--/--", f.txtGenotype.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShiftAndCtrlInTheNumberBoxesAreFiltered()
        Using d As New Dialogs(), f As New frmMapMaker
            For Each t As TextBox In {f.txtMB, f.txtcM, f.txtGenotype, f.txtStartRegion}
                ' Each of the four boxes must set SuppressKeyPress on Ctrl+A.
                Dim e As New KeyEventArgs(Keys.A Or Keys.Control)
                Raise(t, "OnKeyDown", e)
                Raise(t, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
                Assert.True(e.SuppressKeyPress)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TemplateWritesTheImportedMarkers()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            AddMarker(f, "D1S100", "1500")
            ' The imported file has a ~ line listing patients 3 and 4, then a £ marker line with
            ' chromosome 2, position 4000, 2 and one genotype per listed patient.
            FileAccessClass.Answers.Enqueue(Temp(".gen", "~3\t4" & vbLf & "£D2S50\t\t2\t4000\t2\t88/90\t88/88" & vbLf))
            Press(f.btnMicoImport)
            Dim gen As String = Temp(".gen", "")
            FileAccessClass.Answers.Enqueue(gen)
            Press(f.btnMicroTemplate)
            Dim rows() As String = Lines(gen)
            Assert.Equal(":3\t1\t2\tMale\tCain\tSmith\tTrue\tp3.xls\t", rows(2))
            ' The template's ~ line lists all four patients; 1 and 2, absent from the import, get
            ' -1/-1 while 3 and 4 keep 88/90 and 88/88.
            Assert.Equal({"~1\t2\t3\t4", "£D2S50\t\t2\t4000\t2\t-1/-1\t-1/-1\t88/90\t88/88"}, rows.Skip(4))
        End Using
    End Sub

    <Fact>
    Public Sub SavingWithoutPatientFiles()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            AddMarker(f, "D1S100", "1500")
            Dim project As String = Temp(".SNP", "")
            FileAccessClass.Answers.Enqueue(project) : f.miSaveAs.PerformClick()
            ' With no patient files the ~ line stays empty and the marker line follows it.
            Assert.Equal({"~", "£D1S100\t\t1\t1500\t2.5"}, Lines(project).Skip(3))
            f.miClear.PerformClick()
            FileAccessClass.Answers.Enqueue(project) : f.miOpen.PerformClick()
            Assert.Equal({"D1S100"}, f.cboMicro.Items.Cast(Of String))
            ' A second project with one patient and no markers.
            Dim other As String = Temp(".SNP", "FAM2\nD\nI\n@1\t0\t0\tMale\tAdam\tSmith\tFalse\t\t\n~\n".Replace("\n", vbLf))
            FileAccessClass.Answers.Enqueue(other) : f.miOpen.PerformClick()
            f.miSave.PerformClick()
            ' project still ends in its marker line after opening the other project and saving.
            Assert.Equal("£D1S100\t\t1\t1500\t2.5", Lines(project).Last)
            ' A folder as the target makes the Save As fail, and the template fails after it;
            ' Skip(1) passes the first message.
            FileAccessClass.Answers.Enqueue(Path.GetTempPath()) : f.miSaveAs.PerformClick()
            FileAccessClass.Answers.Enqueue(Temp(".gen", "")) : Press(f.btnMicroTemplate)
            Assert.Equal({"Data base not save due to an error.", "Template not saved due to an error."}, d.Shown.Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub OpenProjectTellsOfARepeatedMarker()
        ' RS101's line is renamed RS100 so one marker appears twice; the open stops with a message
        ' and miReCreate stays disabled.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) p.Replace("#RS101" & vbTab, "#RS100" & vbTab))
            Assert.StartsWith("Could not read the whole file", d.Shown.Last)
            Assert.False(f.miReCreate.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DiscardReachesEveryPatientID()
        ' Ada becomes ID 5, past the count of patients with files, with 41 homozygous SNPs on
        ' chromosome 22 before an AB that the discard option turns into a missing call.
        Dim extra As String = String.Concat(Enumerable.Range(0, 42).Select(Function(i) String.Join(vbTab, "#RS" & (9100 + i), "SNP_A-" & (9100 + i), 22, 1000000 + i * 500000, 0, 1, 1, 1, If(i = 41, 3, 1)) & vbLf))
        ' Adds 42 markers, RS9100 to RS9141 on chromosome 22 from 1 Mb in 0.5 Mb steps, with code
        ' 1 for every patient except 3 for the last patient on the last marker; @4 and each line
        ' ending in a tab and 4 now use 5.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) p.Replace("@4", "@5").Replace(vbTab & "4" & vbLf, vbTab & "5" & vbLf) & extra)
            ' The view is opened before saving; the saved RS9141 line then ends in 0 where the
            ' input had 3.
            View(f)
            Dim project As String = Temp(".SNP", "")
            FileAccessClass.Answers.Enqueue(project) : f.miSaveAs.PerformClick()
            Assert.EndsWith("\t1\t1\t1\t0", Lines(project).Single(Function(l) l.StartsWith("#RS9141")))
        End Using
    End Sub

    <Fact>
    Public Sub ReCreateXlsFiles()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(), t As New Typist("X")
            Dim whole As String = Temp("", ""), one As String = Temp("", "")
            ' GetTempFileName creates files, so each is deleted and a folder of the same name made
            ' in its place.
            File.Delete(whole) : File.Delete(one) : Directory.CreateDirectory(whole) : Directory.CreateDirectory(one)
            FileAccessClass.Answers.Enqueue(whole) : f.miWholeGenome.PerformClick()
            FileAccessClass.Answers.Enqueue(one) : f.miSingleChromo.PerformClick()
            ' Whole genome writes one .xls per patient, four in all; the single-chromosome job
            ' uses the X that Typist types.
            Assert.Equal(4, Directory.GetFiles(whole).Length)
            Dim rows() As String = Lines(Path.Combine(whole, "3.xls"))
            Assert.Equal("\tdbSNP RS ID\tSNP ID\tChromosome\tPhysical Position\tmarshfield avg\t3_CALL", rows(0))
            ' 3.xls has a header and 120 SNP rows, 30 of them AB; row 6 is marker 5, numbered 5 in
            ' its first column, at 1 + 5 * 0.5 = 3.5 Mb.
            Assert.Equal({121, 30}, {rows.Length, rows.Count(Function(r) r.EndsWith("AB"))})
            Assert.Equal("5\tRS105\tSNP_A-105\t1\t3500000\t2.5\tBB", rows(6))
            rows = Lines(Path.Combine(one, "4.xls"))
            ' 4.xls holds chromosome X alone: 41 lines, 40 of them on X.
            Assert.Equal({41, 40}, {rows.Length, rows.Count(Function(r) r.Contains("\tX\t"))})
        End Using
    End Sub

    <Fact>
    Public Sub SingleChromosomeRefusesZeroAndEndsOnCancel()
        ' Typist supplies 0 and then an empty text; Cancel stays queued after each click, so
        ' neither reaches a file prompt, and only the 0 draws the range message.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(), t As New Typist("0", "")
            For i As Integer = 1 To 2
                FileAccessClass.Answers.Enqueue("Cancel") : f.miSingleChromo.PerformClick()
                Assert.Equal("Cancel", FileAccessClass.Answers.Dequeue())
            Next
            Assert.Equal({"You must enter a number between 1 and 22 or X"}, d.Shown.Skip(1))
        End Using
    End Sub

    Private Sub AddMarker(ByVal f As frmMapMaker, ByVal Name As String, ByVal bp As String)
        f.cboMicro.Text = Name : f.txtMB.Text = bp : f.txtcM.Text = "2.5" : Press(f.btnMicroAdd)
    End Sub

    ''' <summary>The file's lines with each tab shown as \t.</summary>
    Private Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(name).Select(Function(l) l.Replace(vbTab, "\t")).ToArray()
    End Function

    ''' <summary>Writes the text, with \t as a tab, to a new temporary file.</summary>
    Private Function Temp(ByVal Extension As String, ByVal Text As String) As String
        ' GetTempFileName creates an empty file; the extension is appended, so the text goes into
        ' a second file beside it.
        Dim name As String = Path.GetTempFileName() & Extension
        File.WriteAllText(name, Text.Replace("\t", vbTab))
        Return name
    End Function

End Class
