Public Class PedigreeTests

    ' Enters patients 1-6 on the Patient info tab (3 affected, 6 the child of 3 and 5), or People, opens
    ' the modal Pedigree form from its button, runs Work on it from a timer and returns its picture.
    Private Function Chart(ByVal Work As Action(Of Pedigree), Optional ByVal People() As String = Nothing) As Bitmap
        Dim pic As Bitmap = Nothing
        Using d As New Dialogs(), f As New frmMapMaker, t As Timer = WhenShown(Of Pedigree)(Sub(ped)
                                                                                             Work(ped)
                                                                                             pic = New Bitmap(ped.pPedigree.Image)
                                                                                             ped.mniDiscard.PerformClick()
                                                                                         End Sub)
            f.Show()
            Enter(f, If(People, {"1 0 0 M", "2 0 0 F", "3 1 2 MA", "4 1 2 F", "5 0 0 F", "6 3 5 M"}))
            f.btnGraphic.PerformClick()
        End Using
        Return pic
    End Function

    ' Enters each "ID father mother sex" patient on the Patient info tab and presses Add.
    Private Sub Enter(ByVal f As frmMapMaker, ByVal People() As String)
        f.tabInfo.SelectedTab = f.tbpPatient
        For Each p As String In People
            Dim v() As String = p.Split(" "c)
            f.cboPatientID.Text = v(0) : f.txtFirstName.Text = "P" & v(0) : f.txtLastName.Text = "Smith"
            f.cboFather.Text = v(1) : f.cboMother.Text = v(2)
            f.rboMale.Checked = v(3).StartsWith("M") : f.rboFemale.Checked = v(3) = "F"
            f.chkAffected.Checked = v(3).EndsWith("A")
            f.btnAddP.PerformClick()
        Next
    End Sub

    ' Asserts black pixels at (x, y) pairs, x taken from the picture's centre (the root couple's
    ' midpoint; at scale 1 slots are 90 apart, rows 90 apart from Top 59, symbols 30).
    Private Sub Black(ByVal pic As Bitmap, ByVal ParamArray xy() As Integer)
        For i As Integer = 0 To xy.Length - 1 Step 2
            Assert.True(pic.GetPixel(CInt(pic.Width / 2) + xy(i), xy(i + 1)).ToArgb = Color.Black.ToArgb, xy(i) & "," & xy(i + 1))
        Next
    End Sub

    <Fact>
    Public Sub PedigreeDrawsThreeGenerationsJoined()
        Dim pic As Bitmap = Chart(Sub(ped)
                                  End Sub)
        ' 1-2 marriage, descent, sibship of 3 5 4, 3 filled, 3-5 descent, spur of 6.
        Black(pic, 0, 74, 15, 100, -50, 139, 105, 145, -65, 174, -30, 200, -30, 235)
        Assert.NotEqual(Color.Black.ToArgb, pic.GetPixel(CInt(pic.Width / 2) - 25, 264).ToArgb)
    End Sub

    <Fact>
    Public Sub PedigreeMarriageAndChildExtendTheChart()
        Dim pic As Bitmap = Chart(Sub(ped)
                                      ped.rboFounder.Checked = True
                                      ped.rbMale.Checked = True
                                      ped.cboFemale.Text = "4"
                                      ped.btnAdd.PerformClick()
                                      ped.rboChild.Checked = True
                                      ped.rbfemale.Checked = True
                                      ped.cboParents.Text = "7-4"
                                      ped.btnAdd.PerformClick()
                                  End Sub)
        ' New man 7 stands left of 4, their line, the descent to daughter 8 and her spur; 6 moved left.
        Black(pic, 100, 164, 105, 200, 105, 235, -75, 235)
    End Sub

    <Fact>
    Public Sub PedigreeMarriagePastAGapInTheIDsTakesAFreeID()
        Dim people As Collection = Nothing
        Chart(Sub(p)
                  p.rboFounder.Checked = True : p.rbfemale.Checked = True : p.cboMale.Text = "3" : p.btnAdd.PerformClick()
                  people = Field(p, "colPeople")
              End Sub, {"1 0 0 M", "2 0 0 F", "3 1 2 M", "5 1 2 F"})
        ' Six people with the root pair would give ID 5, which 3's sister holds: the wife is 6.
        Assert.Equal(3, CType(people("6"), Person).Family)
        Assert.Equal(0, CType(people("5"), Person).Family)
    End Sub

    ' The width of the chart's black pixels.
    Private Function Extent(ByVal pic As Bitmap) As Integer
        Dim xs As New List(Of Integer)
        For x As Integer = 0 To pic.Width - 1
            For y As Integer = 0 To pic.Height - 1 Step 2
                If pic.GetPixel(x, y).ToArgb = Color.Black.ToArgb Then xs.Add(x) : Exit For
            Next
        Next
        Return xs.Max - xs.Min
    End Function

    <Fact>
    Public Sub PedigreeScaleSixShrinksTheChart()
        Dim whole As Integer = Extent(Chart(Sub(ped) ped.mniPatientID.PerformClick()))
        Dim six As Integer = Extent(Chart(Sub(ped) ped.nudScale.Value = 6))
        Assert.InRange(six, whole * 0.5, whole * 0.7)
    End Sub

    <Fact>
    Public Sub PedigreeSaveImageWritesThePicture()
        Dim png As String = Path.GetTempFileName()
        Dim pic As Bitmap = Chart(Sub(ped)
                                      FileAccessClass.Answers.Enqueue(png)
                                      ped.muiImage.PerformClick()
                                  End Sub)
        Using saved As New Bitmap(png)
            Assert.Equal(pic.Size, saved.Size)
            Assert.Equal(Extent(pic), Extent(saved))
        End Using
    End Sub

    ' The four generations: 1 x 2 with 3, 4, 5; 3 x 6 with 8, 9; 7 x 4 with 10; cousins 8 x 10 with
    ' 11; and More. Runs Work on the Pedigree and returns it.
    Private Function Four(ByVal Work As Action(Of Pedigree), ByVal ParamArray More() As String) As Pedigree
        Dim form As Pedigree = Nothing
        Chart(Sub(ped)
                  If Work IsNot Nothing Then Work(ped)
                  form = ped
              End Sub, Generations.Concat(More).ToArray)
        Return form
    End Function

    Private ReadOnly Generations() As String = {"1 0 0 M", "2 0 0 F", "3 1 2 M", "4 1 2 F", "5 1 2 M", "6 0 0 F", "7 0 0 M", "8 3 6 M", "9 3 6 F", "10 7 4 F", "11 8 10 M"}

    ' Enters the four generations, runs Work on the Pedigree and keeps the chart with Save and
    ' close, then runs After on the main window.
    Private Sub Saved(ByVal Work As Action(Of Pedigree), ByVal After As Action(Of frmMapMaker))
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            Enter(f, Generations)
            Using t As Timer = WhenShown(Of Pedigree)(Sub(ped)
                                                          Work(ped)
                                                          ped.mniSave.PerformClick()
                                                      End Sub)
                f.btnGraphic.PerformClick()
            End Using
            After(f)
        End Using
    End Sub

    ' The Pedigree's people (colPeople) or families (colFamily), keyed by ID or "husband-wife".
    Private Function Field(ByVal ped As Pedigree, ByVal Name As String) As Collection
        Return GetType(Pedigree).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ped)
    End Function

    <Fact>
    Public Sub PedigreeConsanguineousStubKeepsTheSiblingBeyond()
        Dim people As Collection = Field(Four(Nothing, "12 7 4 M"), "colPeople")
        ' 10 carries the related line: its stub ends one slot right, and her brother 12 stands beyond.
        Assert.True(people("12").Left > people("10").PseudoKid(-8).Left)
    End Sub

    <Fact>
    Public Sub PedigreeConsanguineousUncleAndNieceLineAndSibships()
        Dim route() As Point = Nothing
        Dim ped As Pedigree = Four(Sub(p)
                                       p.rboFounder.Checked = True : p.ckCon.Checked = True
                                       p.cboMale.Text = "5" : p.cboFemale.Text = "9"
                                       p.btnAdd.PerformClick()
                                       route = NieceRoute(p)
                                       p.rboChild.Checked = True : p.rbfemale.Checked = True
                                       p.cboParents.Text = "5-9"
                                       p.btnAdd.PerformClick()
                                   End Sub)
        Dim people As Collection = Field(ped, "colPeople")
        ' It stays between the rows of 5 and 9 and ends at 9's right side.
        Dim uncle As Person = people("5"), niece As Person = people("9")
        Assert.All(route, Sub(r) Assert.InRange(r.Y, uncle.Top, niece.Top + niece.Size))
        Assert.Equal(niece.Left + niece.Size, route.Last.X)
        ' The sibship lines of 11 and of the new child 12 run from the child out to the descent
        ' point in the middle of the stub, and do not meet.
        Dim Line = Function(Kid As Person, Minder As Person, Other As Integer) {Kid.SpurX1, (Minder.Left + Minder.Size + Minder.PseudoKid(-Other).Left) \ 2}
        Assert.True(Line(people("11"), people("10"), 8).Max < Line(people("12"), uncle, 9).Min)
    End Sub

    ' The route DrawConsag takes from the end of 5's stub down to 9.
    Private Function NieceRoute(ByVal p As Pedigree) As Point()
        Dim Five As Person = Field(p, "colPeople")("5")
        Dim Start As New Point(Five.PseudoKid(-9).Left - 1, Five.Top + CInt(Five.Size / 2) - 1)
        Return GetType(Family).GetMethod("FindRouteDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Field(p, "colFamily")("5-9"), New Object() {Field(p, "colPeople")("9"), Start, New Point() {Start}})
    End Function

    <Fact>
    Public Sub PedigreeDraggedConsanguineousLineKeepsItsRoute()
        Dim before(), after() As Point
        Four(Sub(p)
                 p.rboFounder.Checked = True : p.ckCon.Checked = True
                 p.cboMale.Text = "5" : p.cboFemale.Text = "9"
                 p.btnAdd.PerformClick()
                 before = NieceRoute(p)
                 ' Four drags of 85 pixels to the left move the whole chart 340 pixels.
                 For i As Integer = 1 To 4
                     Raise(p.pPedigree, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 600, 5, 0))
                     Raise(p.pPedigree, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 515, 5, 0))
                 Next
                 after = NieceRoute(p)
             End Sub)
        Assert.Equal(before.Select(Function(r) New Point(r.X - 340, r.Y)), after)
    End Sub

    <Fact>
    Public Sub PedigreeNewFamilyAddsOneCoupleAndDeleteTakesItBack()
        Dim people As Collection = Field(Four(Sub(p)
                                                  ' Mono checks the button as it takes the focus, before the click.
                                                  Raise(p.rboNewFamily, "OnEnter", EventArgs.Empty)
                                                  p.rboNewFamily.PerformClick()
                                                  p.btnDelete.PerformClick()
                                              End Sub), "colPeople")
        Assert.Equal(11 + 2, people.Count)
    End Sub

    <Fact>
    Public Sub PedigreeRemarriageWifeStandsOnHerHusbandsOtherSide()
        Dim people As Collection = Field(Four(Sub(p)
                                                  Using t As Timer = WhenShown(Of frmReMarriage)(Sub(r)
                                                                                                    r.cboFirstPerson.Text = "3" : r.rboNew.Checked = True
                                                                                                    r.btnAccept.PerformClick()
                                                                                                End Sub)
                                                      p.rboReMarriage.Checked = True
                                                  End Using
                                                  For Each parents As String In {"3-6", "3-12"}
                                                      p.rboChild.Checked = True : p.rbfemale.Checked = True
                                                      p.cboParents.Text = parents
                                                      p.btnAdd.PerformClick()
                                                  Next
                                              End Sub), "colPeople")
        ' New wife 12, 3, first wife 6: each marriage's descent leaves from between its own couple.
        Assert.True(people("12").Left < people("3").Left And people("3").Left < people("6").Left)
    End Sub

    <Fact>
    Public Sub PedigreeDeleteAfterReopeningTakesBackTheSavedMarriage()
        Dim people, families As Collection
        Saved(Sub(p)
                  p.rboFounder.Checked = True : p.rbMale.Checked = True : p.cboFemale.Text = "9" : p.btnAdd.PerformClick()
              End Sub, Sub(f)
                           Using t As Timer = WhenShown(Of Pedigree)(Sub(p)
                                                                         p.btnDelete.PerformClick()
                                                                         people = Field(p, "colPeople") : families = Field(p, "colFamily")
                                                                         p.mniDiscard.PerformClick()
                                                                     End Sub)
                               f.btnGraphic.PerformClick()
                           End Using
                       End Sub)
        ' Reopened, 9's husband 12 is placed last, so Delete takes back his marriage, not 3-6.
        Assert.True(families.Contains("3-6") And people.Contains("6"))
        Assert.False(families.Contains("12-9") Or people.Contains("12"))
    End Sub

    <Fact>
    Public Sub PedigreeSavedCousinsTakeTwoChildrenInTheMainWindow()
        ' The chart marks cousins 8 and 10 related; the main window then adds two more of their children.
        Saved(Sub(p)
              End Sub, Sub(f)
                           Enter(f, {"12 8 10 M", "13 8 10 F"})
                           Assert.Contains("13", f.cboPatientID.Items.Cast(Of String))
                       End Sub)
    End Sub

    ' Opens the issue's family (as Four, 5 affected, no 12) with File > Open project, runs Work on
    ' the Pedigree, and checks that no spacing message shows, no two people overlap on a row and
    ' the second row stays one segment apart.
    Private Sub OpenedChartStaysApart(ByVal Work As Action(Of Pedigree))
        Dim ped As Pedigree = Nothing
        Dim lines() As String = {"FAM9", "Disease P", "Recessive test", "@1 0 0 Male Adam Smith False p1.xls ", "@2 0 0 Female Eve Smith False p2.xls ",
            "@3 1 2 Male Cain Smith False p3.xls ", "@4 1 2 Female Ada Smith False p4.xls ", "@5 1 2 Male Abel Smith True p5.xls ", "@6 0 0 Female Mary Jones False  ",
            "@7 0 0 Male Tom Brown False  ", "@8 3 6 Male Ben Smith False  ", "@9 3 6 Female Ann Smith True  ", "@10 7 4 Female Sue Brown False  ",
            "@11 8 10 Male Kit Smith True  ", "~1 2 3 4 5", "#RS100 SNP_A-1 1 1000 0.5 1 3 1 3 1", "#RS101 SNP_A-2 2 2000 0.7 3 3 1 2 2"}
        Using d As New Dialogs(), t As Timer = WhenShown(Of Pedigree)(Sub(p)
                                                                          Work(p)
                                                                          ped = p
                                                                          p.mniDiscard.PerformClick()
                                                                      End Sub)
            Press(OpenProject(Function(s) String.Join(vbLf, lines).Replace(" ", vbTab)).btnGraphic)
            Assert.DoesNotContain("Problem spacing families so stopped before falling over", d.Shown)
        End Using
        Dim people = Field(ped, "colPeople").Cast(Of Person)().Where(Function(p) p.ID < 10000).ToList
        Assert.DoesNotContain(people, Function(a) people.Any(Function(b) b IsNot a AndAlso b.Top = a.Top AndAlso Math.Abs(b.Left - a.Left) < a.Size))
        Dim row = people.Where(Function(p) p.Top = people.First(Function(q) q.ID = 3).Top).Select(Function(p) p.Left).OrderBy(Function(x) x).ToList
        Assert.Equal(Enumerable.Range(0, row.Count).Select(Function(i) row(0) + 90 * i), row)
    End Sub

    <Fact>
    Public Sub PedigreeOpenedMarriagesAndChildrenStayApart()
        ' 12 marries 9, 13 marries 5, then daughter 14 of 12-9 and son 15 of 5-13.
        OpenedChartStaysApart(Sub(p)
                                  p.rboFounder.Checked = True : p.rbMale.Checked = True : p.cboFemale.Text = "9" : p.btnAdd.PerformClick()
                                  p.rboFounder.Checked = True : p.rbfemale.Checked = True : p.cboMale.Text = "5" : p.btnAdd.PerformClick()
                                  p.rboChild.Checked = True : p.rbfemale.Checked = True : p.cboParents.Text = "12-9" : p.btnAdd.PerformClick()
                                  p.rboChild.Checked = True : p.rbMale.Checked = True : p.cboParents.Text = "5-13" : p.btnAdd.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub PedigreeOpenedCousinsMarriageStaysApart()
        ' 12 marries 9, their daughter 13 marries her cousin 11, and they have a son.
        OpenedChartStaysApart(Sub(p)
                                  p.rboFounder.Checked = True : p.rbMale.Checked = True : p.cboFemale.Text = "9" : p.btnAdd.PerformClick()
                                  p.rboChild.Checked = True : p.rbfemale.Checked = True : p.cboParents.Text = "12-9" : p.btnAdd.PerformClick()
                                  p.rboFounder.Checked = True : p.ckCon.Checked = True : p.cboMale.Text = "11" : p.cboFemale.Text = "13" : p.btnAdd.PerformClick()
                                  p.rboChild.Checked = True : p.rbMale.Checked = True : p.cboParents.Text = "11-13" : p.btnAdd.PerformClick()
                              End Sub)
    End Sub

End Class
