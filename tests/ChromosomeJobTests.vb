''' <summary>
''' Drives the chromosome view's report jobs on the sample project and checks the files and message
''' boxes they produce: the heterozygosity quota, the homozygous-run histogram, the run cut-off and
''' the right-click marker list, plus the checks Input_Form makes on typed text. Each test works
''' inside a Dialogs scope, queues any output path on FileAccessClass.Answers before clicking the
''' menu item, then reads that path back. Typist, at the end, answers modal input forms the way
''' Dialogs answers message boxes. It polls on a WinForms timer, which ticks on the UI thread, so a
''' click that opens a modal form is still served while the test's own call waits inside it.
''' </summary>
Public Class ChromosomeJobTests

    <Fact>
    Public Sub QuotaCountsEachPatient()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim txt As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(txt)
            View(f).miQuota.PerformClick()
            ' Patients come out in the order 3, 4, 1, 2, the same column order the histogram
            ' header shows in the next test, and each count is out of the 39 SNPs the first line
            ' names.
            Assert.Equal({"On chromosome 1 there are 39 SNPs. Of which:", "Patient 3 has 10 heterozygous SNPs, 0 nocalls and 0 untyped SNPs.",
                          "Patient 4 has 10 heterozygous SNPs, 0 nocalls and 0 untyped SNPs.", "Patient 1 has 20 heterozygous SNPs, 0 nocalls and 0 untyped SNPs.",
                          "Patient 2 has 39 heterozygous SNPs, 0 nocalls and 0 untyped SNPs."}, File.ReadAllLines(txt))
        End Using
    End Sub

    <Fact>
    Public Sub HomozygousRunsHistogram()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim xls As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(xls)
            View(f).miHomoRuns.PerformClick()
            ' Tabs become bars so each row compares as one string; the header has an empty first
            ' cell for the bin label and an empty cell before the total.
            Dim rows() As String = File.ReadAllLines(xls).Select(Function(l) l.Replace(vbTab, "|")).ToArray()
            Assert.Equal("Each homozygous run had at least 5 SNPs to be included.", rows(0))
            Assert.Equal("|3|4|1|2||Total number of runs", rows(2))
            Assert.Equal("10.500 to 10.9999|2|2|0|0||4", rows(24))
            ' Every row from the fourth on ends in its bin's total, so their sum is the number of
            ' runs; the 10.5 Mb bin already holds all 4, two each for patients 3 and 4, so every
            ' other bin totals 0.
            Assert.Equal(4, rows.Skip(3).Sum(Function(r) Val(r.Split("|"c).Last)))
        End Using
    End Sub

    <Fact>
    Public Sub HomozygousRunsStartAfreshOnEachChromosome()
        ' Without markers 30 to 39 of chromosome 1 and 0 of chromosome 2, the affecteds' run of 21
        ' ends chromosome 1 and chromosome 2 starts with one homozygous SNP.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(Function(p) Text.RegularExpressions.Regex.Replace(p, "#RS(13\d|200)\t.*\n", ""))
            Dim xls As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(xls)
            View(f).miHomoRuns.PerformClick()
            ' Row 4 is the lowest bin, 0.500 to 0.9999, and it holds no run for any of the four
            ' patients once those markers are removed.
            Assert.Equal("0.500 to 0.9999|0|0|0|0||0", File.ReadAllLines(xls)(4).Replace(vbTab, "|"))
        End Using
    End Sub

    <Fact>
    Public Sub CutOffRefusesFourAndKeepsTwentyTwo()
        ' Typist types 4, which draws the range message, and then 22, which becomes the cut-off
        ' the homozygous SNP job reports against.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(), t As New Typist("4", "22")
            Dim v As frmChromosome = View(f)
            v.miSetCutOff.PerformClick()
            ' Finding Cancel still at the head of the queue afterwards shows the job never took a
            ' file name, since no run is longer than 22.
            FileAccessClass.Answers.Enqueue("Cancel")
            v.miHomoSNP.PerformClick()
            Assert.Equal("Cancel", FileAccessClass.Answers.Dequeue())
            Assert.Contains("You entered a number out of the required range" & vbNewLine & "(5 - 10000)", d.Shown)
            Assert.Equal("No homozygous runs longer than 22 are present.", d.Shown.Last)
        End Using
    End Sub

    <Fact>
    Public Sub InputFormChecksTextDoubleAndEmail()
        Using d As New Dialogs()
            Dim Typed = Function(i As Input_Form, Text As String)
                            i.Show() : i.txtInput.Text = Text : i.OK_Button.PerformClick()
                            Return If(i.DialogResult = DialogResult.OK, i.TextToString, "refused")
                        End Function
            ' Two letters are refused by the text form built with 20 and 5, 2.5 passes the tDouble
            ' form, and only the text shaped as an address passes the email form.
            Assert.Equal("refused", Typed(New Input_Form("Name", "", 20, 5, "Name"), "ab"))
            Assert.Equal("2.5", Typed(New Input_Form("Value", "1", "Value", 10, 0, Input_Form.Value_Type.tDouble), "2.5"))
            Assert.Equal("ann@example.org", Typed(New Input_Form("E-mail", "", "E-mail", 0, 0, Input_Form.Value_Type.email), "ann@example.org"))
            Assert.Equal("refused", Typed(New Input_Form("E-mail", "", "E-mail", 0, 0, Input_Form.Value_Type.email), "no address"))
        End Using
    End Sub

    <Fact>
    Public Sub RightClickListsTheMarkersWithinOneMb()
        ' The queued Yes answers the box the right click shows; with it the marker list goes to
        ' the queued file, while RightClickCountsTheFirstMarker answers No and queues none.
        Using d As New Dialogs("Yes"), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), txt As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(txt)
            ' 6.25 Mb of chromosome 1 (to 20.5 Mb): markers 9 to 12, at 5.5 to 7 Mb, lie within 1 Mb.
            Raise(v.p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, CInt(v.p1.Height * 6.25 / 20.5), 0))
            Assert.StartsWith("There are 4 SNPs in a  1.0Mb  region", d.Shown.Last)
            ' Skip(2) passes the two heading lines; blank lines are dropped and the first
            ' space-separated word of each remaining line is the marker name.
            Assert.Equal({"RS109", "RS110", "RS111", "RS112"}, File.ReadAllLines(txt).Skip(2).Where(Function(l) l <> "").Select(Function(l) l.Split(" "c)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOnAChromosomeWithoutMarkersListsNone()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f), n As Integer = d.Shown.Count
            v.TabControl1.SelectedIndex = 2
            ' p3 is the picture on tab 2, whose chromosome has no markers; the message count
            ' staying at n shows the click raised no box at all.
            Raise(v.p3, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
            Assert.Equal(n, d.Shown.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RightClickCountsTheFirstMarker()
        Using d As New Dialogs("No"), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            ' 1.25 Mb of chromosome 1: markers 0 to 2, at 1 to 2 Mb, lie within 1 Mb.
            Raise(v.p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, CInt(v.p1.Height * 1.25 / 20.5), 0))
            Assert.StartsWith("There are 3 SNPs", d.Shown.Last)
        End Using
    End Sub

End Class

''' <summary>
''' Types each queued text into the modal input form that is open (Input_Form or InputBox) and
''' presses its OK, the way Dialogs answers message boxes.
''' </summary>
Public Class Typist
    Implements IDisposable

    ''' <summary>
    ''' Texts are typed in the order given, one per modal form; once the queue is empty, later forms
    ''' are left alone.
    ''' </summary>
    Private Texts As Queue(Of String)
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, so it still fires while a modal form's message loop
    ''' runs inside the test's PerformClick.
    ''' </summary>
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray Texts() As String)
        Me.Texts = New Queue(Of String)(Texts)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
        ' Only the most recently opened form is looked at, and only if it is modal; message boxes
        ' are left for Dialogs to answer.
        If Texts.Count = 0 OrElse f Is Nothing OrElse Not f.Modal OrElse f.GetType.Name = "MessageBoxForm" Then Exit Sub
        Dim c As IEnumerable(Of Control) = All(f)
        ' All walks nested containers, so the first TextBox and the OK button are found even
        ' inside panels; First throws if the form has neither.
        c.OfType(Of TextBox)().First().Text = Texts.Dequeue()
        c.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Private Function All(ByVal c As Control) As IEnumerable(Of Control)
        ' Depth-first: each child is followed by all of its descendants before the next child.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
