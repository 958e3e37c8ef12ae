' Builds and draws a pedigree chart on a Windows form from a collection of Person objects keyed by
' ID string, grouping couples into Family objects keyed "husbandID-wifeID". Loading places people
' generation by generation below a hidden root couple, 10000 and 20000. Each add made through the
' form's controls creates a person or a marriage, passes P values down from parent to child with
' CalculateP and RecalculateP, and redraws into a fresh bitmap. ReOrganise is then called until no
' two family boxes on one row overlap. The last add is recorded in JobDone, strLastMan and
' strLastFamily so btnDelete can undo exactly one step, and closing raises frmpedclosing with the
' people collection.
Option Strict On
Imports System.IO.File
Imports System.IO
Public Class Pedigree
    ''' <summary>
    ''' People keyed by their ID as a string, including the root pair 10000 and 20000 added on load;
    ''' the constructor stores the caller's collection here, and frmpedclosing hands it back.
    ''' </summary>
    Dim colPeople As New Collection
    ''' <summary>
    ''' Families keyed "husbandID-wifeID", for example "5-7"; the root key "10000-20000" is the
    ''' first one added in both load paths and ResetFamily leaves it out of cboParents.
    ''' </summary>
    Dim colFamily As New Collection
    Dim btm As Bitmap
    ''' <summary>
    ''' Remarriage dialog; its Couple event is wired to ThisCouple each time one is opened.
    ''' </summary>
    Private WithEvents frmReMar As frmReMarriage
    ''' <summary>
    ''' True while the form loads: the control event handlers return early and DrawFamilies skips
    ''' the consanguinity lines.
    ''' </summary>
    Private blnLoad As Boolean = True
    ''' <summary>
    ''' Drawing scale; person size is 30 times this and family segment 90 times, so 1.5 gives 45 and
    ''' 135.
    ''' </summary>
    Private sngScale As Single = 1
    ''' <summary>
    ''' ID of the person last added, used as a key into colPeople when btnDelete undoes a Child add.
    ''' </summary>
    Private strLastMan As String
    ''' <summary>
    ''' Key of the family last created or added to; btnDelete splits it at the dash to find both
    ''' partners.
    ''' </summary>
    Private strLastFamily As String
    ''' <summary>
    ''' Kind of the last change, which picks the undo branch in btnDelete.
    ''' </summary>
    Private JobDone As FunctionDone
    ''' <summary>
    ''' Where the mouse went down, so MouseUp can measure a drag of the root couple.
    ''' </summary>
    Private intMouseDownX As Integer
    Private intMouseDownY As Integer
    ''' <summary>
    ''' Set by the Save and Discard menu items so the closing prompt is not shown a second time.
    ''' </summary>
    Private bClose As Boolean = False
    ''' <summary>
    ''' The hidden couple 10000-20000; rboNewFamily hangs new branches under it and dragging on
    ''' empty canvas moves it.
    ''' </summary>
    Private RootFamily As Family
    ''' <summary>
    ''' Set of family keys held as one string of ":key:" entries and searched with IndexOf; it
    ''' starts with the root family so ADDPerson does not create that couple again.
    ''' </summary>
    Private Familykeys As String = ":10000-20000:"
    ''' <summary>
    ''' Set when the remarriage dialog is cancelled.
    ''' </summary>
    Private bIgnore As Boolean
    ''' <summary>
    ''' Passed back unchanged in frmpedclosing.
    ''' </summary>
    Private iFamilyID As Integer
    ''' <summary>
    ''' What DrawFamilies tells each person to show; set from the display menu and forced to None
    ''' for the root couple.
    ''' </summary>
    Private ShowDraw As Person.DrawWhat
    ''' <summary>
    ''' True while the patient ID label menu item is checked; copied into each person's LabelID
    ''' before drawing.
    ''' </summary>
    Private bID As Boolean = True

    ''' <summary>
    ''' Undo kinds; btnDelete handles each one differently.
    ''' </summary>
    Private Enum FunctionDone
        Child = 0
        Marriage = 1
        ConMarriage = 2
        NewFamily = 3
    End Enum
    Private Enum FileJob
        Open = 1
        SaveAs = 2
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Raised when the user chooses to save, carrying the people collection and the family ID given
    ''' to the constructor.
    ''' </summary>
    Public Event frmpedclosing(ByVal col As Collection, ByVal ifamilyID As Integer)
    ''' <summary>
    ''' Shows the save dialog and returns the chosen path, or the literal "Cancel". For an existing
    ''' file, Yes keeps the path, No shows the dialog again by recursion, and Cancel gives up. An
    ''' Open job skips all of this and returns "Cancel".
    ''' </summary>
    Private Function FileString(ByVal OpenSave As FileJob, ByVal Title As String, ByVal Extension As String) As String
        If OpenSave = FileJob.SaveAs Then
            sfRawData.Title = Title
            sfRawData.Filter = Extension
            sfRawData.ShowDialog()
            If File.Exists(sfRawData.FileName) Then
                Select Case MsgBox("Do you want to overwrite this file?", MsgBoxStyle.YesNoCancel, "File exists.")
                    Case MsgBoxResult.Yes
                        Return sfRawData.FileName
                    Case MsgBoxResult.No
                        Return FileString(FileJob.SaveAs, Title, Extension)
                    Case MsgBoxResult.Cancel
                        Return "Cancel"
                End Select
            Else
                Return sfRawData.FileName
            End If
        End If
        Return "Cancel"
    End Function


    ''' <summary>
    ''' Takes a loaded people collection and flags partner pairs where both people have known
    ''' parents as consanguineous, storing each partner's ID negated. A man of unknown parentage
    ''' whose partner is also of unknown parentage is moved under the root couple by setting his
    ''' parents to 10000 and 20000. Anyone still with Father and Mother of -1 becomes a founder.
    ''' </summary>
    Public Sub New(ByVal colP As Collection, ByVal FamilyID As Integer)
        ' Builds the designer controls first, because pPedigree is read below.
        Me.New()
        colPeople = colP
        iFamilyID = FamilyID
        Dim blnAlternate As Boolean = False

        Dim Child As Person
        For Each Child In colPeople
            If Child.Gender = Person.PersonGender.Male Then
                ' Only men with a non-zero first partner or more than one partner slot are
                ' checked; the default indexer is read at the same positions as GetPartners.
                If (Child(0) <> 0) Or (Child.GetPartners.GetUpperBound(0) > 0) Then
                    Dim fmly As Family
                    Dim intLoop As Integer


                    For intLoop = 0 To Child.GetPartners.GetUpperBound(0)
                        If Child(intLoop) <> 0 Then
                            fmly = New Family(pPedigree.BackColor, colPeople, Child.ID, Child(intLoop))
                            Dim P As Person = CType(colPeople.Item(Child(intLoop).ToString), Person)
                            ' "-1--1" is -1 and -1 joined by a dash, matching the Father and
                            ' Mother of -1 tested below; any other value means the person has
                            ' parents in the chart.
                            If (Child.MyFamily <> "-1--1") And (P.MyFamily <> "-1--1") Then
                                fmly.Consanguineous = True
                                ' Negative partner IDs mark a consanguineous marriage;
                                ' Pedigree_Load looks for them so it can call ConSang once both
                                ' partners are placed.
                                Child.AddPartner = -P.ID
                                P.AddPartner = -Child.ID
                            Else
                                If Child.MyFamily = "-1--1" And P.MyFamily = "-1--1" And Not blnAlternate Then
                                    ' He is re-parented to the hidden root couple so placement in
                                    ' Pedigree_Load can start from him; his partner stays a
                                    ' founder and is placed beside him.
                                    Child.Father = 10000
                                    Child.Mother = 20000
                                End If
                            End If


                        End If
                    Next
                End If
            End If

            ' Checked after the re-parenting above, so a man moved under 10000 and 20000 is not a
            ' founder.
            If Child.Father = -1 And Child.Mother = -1 Then
                Child.Founder = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds the root couple 10000 and 20000, centred 90 pixels apart just above the picture. When
    ''' people were passed in, it places everyone in repeated passes, works out P values down from
    ''' the root's children and draws the whole chart.
    ''' </summary>
    Private Sub Pedigree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(btm)
        Dim fmly As Family
        Dim Child As Person
        Dim intloop As Integer
        Dim intCentre As Integer = CInt(pPedigree.Width / 2)
        ' Value 10 means scale 1.0; the change event is ignored while blnLoad is True.
        nudScale.Value = 10
        If colPeople.Count > 0 Then
            Dim blnAdded As Boolean = True
            ' Root pair: each has the other as partner and both are founders, so ResetCombo never
            ' lists them and DrawFamilies shows nothing for them.
            Dim Dad As New Person(10000, True, False, True, 20000, Person.PersonGender.Male, CInt(30 * sngScale))
            Dim Mum As New Person(20000, True, False, True, 10000, Person.PersonGender.Female, CInt(30 * sngScale))
            Dad.Left = intCentre - 45
            Dad.Size = 30
            Dad.Founder = True
            ' Top of -(Size + 1), -31 at size 30, puts the square entirely above the visible area.
            Dad.Top = -(Dad.Size + 1)
            Mum.Left = intCentre + 45
            Mum.Size = 30
            Mum.Founder = True
            Mum.Top = -(Mum.Size + 1)
            colPeople.Add(Dad, Dad.ID.ToString)
            colPeople.Add(Mum, Mum.ID.ToString)
            fmly = New Family(pPedigree.BackColor, colPeople, Dad.ID, Mum.ID)
            fmly.Husband = Dad.ID
            fmly.Wife = Mum.ID
            fmly.DrawFamily(G)
            fmly.Key = "10000-20000"
            RootFamily = fmly
            colFamily.Add(fmly, "10000-20000")
            Dad.Dispose()
            Mum.Dispose()

            ' Placed IDs as ":id:" entries; starting with the root pair lets their children
            ' qualify on the first pass.
            Dim strPlaced As String = ":" & RootFamily.Wife.ToString & ":" & RootFamily.Husband.ToString & ":"
            ' Negated IDs of placed people who have a negative partner entry, used to spot the
            ' second partner of a consanguineous pair.
            Dim strpartners As String = ":"


            ' Passes repeat until one places nobody, so the order of colPeople does not matter. A
            ' person waits until both parents are placed, or, for a founder who married in, until
            ' partner Child(0) is. Anyone whose parents are never placed is left out.
            Do While blnAdded
                blnAdded = False
                For Each Child In colPeople
                    If strPlaced.IndexOf(":" & Child.ID.ToString & ":") = -1 Then
                        ' Founders re-parented under the root fall to the Else branch and are
                        ' placed as children of 10000 and 20000.
                        If Child.Founder And Child.Father <> 10000 Then
                            If strPlaced.IndexOf(":" & Child(0).ToString & ":") <> -1 Then
                                ADDPerson(Child)
                                strPlaced &= Child.ID.ToString & ":"
                                blnAdded = True
                            End If
                        Else
                            If strPlaced.IndexOf(":" & Child.Mother.ToString & ":") <> -1 And strPlaced.IndexOf(":" & Child.Father.ToString & ":") <> -1 Then
                                ADDPerson(Child)
                                strPlaced &= Child.ID.ToString & ":"
                                ' Example: 7 is placed first and adds ":-7:". Later 5, with
                                ' partner entry -7, adds "-5:" and finds ":-7:". If 5 is male this
                                ' calls ConSang(5, 7) and records "5-7" in Familykeys.
                                For intloop = 0 To Child.GetPartners.GetUpperBound(0)
                                    If Child(intloop) < 0 Then
                                        strpartners &= (-Child.ID).ToString & ":"
                                        If strpartners.IndexOf(":" & Child(intloop).ToString & ":") <> -1 Then
                                            If Child.Gender = Person.PersonGender.Male Then
                                                ConSang(Child.ID, -Child(intloop))
                                                Familykeys &= ":" & Child.ID.ToString & "-" & (-Child(intloop)).ToString & ":"
                                            Else
                                                ConSang(-Child(intloop), Child.ID)
                                                Familykeys &= ":" & (-Child(intloop)).ToString & "-" & Child.ID.ToString & ":"
                                            End If
                                        End If
                                    End If
                                Next
                                blnAdded = True
                            End If
                        End If
                    End If
                Next
            Loop
            ' Cleared before the final draw so consanguinity lines appear in it.
            blnLoad = False
            ' fmly still holds the root family here; CalculateP walks down from each of its
            ' children with a positive ID.
            For Each intloop In fmly.Kids
                If intloop > 0 Then
                    Child = CType(colPeople.Item(intloop.ToString), Person)
                    CalculateP(Child)
                End If
            Next
            RecalculateP()
            ' A fresh bitmap for the final picture, sized to the current pPedigree.
            btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            G = Graphics.FromImage(btm)
            DrawFamilies(G, pPedigree.BackColor)
            pPedigree.Image = btm
        Else
            ' With no people, only the root couple is set up and drawn.
            Dim Dad As New Person(10000, True, False, True, 20000, Person.PersonGender.Male, CInt(30 * sngScale))
            Dim Mum As New Person(20000, True, False, True, 10000, Person.PersonGender.Female, CInt(30 * sngScale))
            Dad.Left = intCentre - 45
            Dad.Size = 30
            Dad.Founder = True
            Dad.Top = -(Dad.Size + 1)
            Mum.Left = intCentre + 45
            Mum.Size = 30
            Mum.Founder = True
            Mum.Top = -(Mum.Size + 1)
            colPeople.Add(Dad, Dad.ID.ToString)
            colPeople.Add(Mum, Mum.ID.ToString)
            fmly = New Family(pPedigree.BackColor, colPeople, Dad.ID, Mum.ID)
            fmly.Husband = Dad.ID
            fmly.Wife = Mum.ID
            fmly.DrawFamily(G)
            fmly.Key = "10000-20000"
            RootFamily = fmly
            colFamily.Add(fmly, "10000-20000")
            Dad.Dispose()
            Mum.Dispose()
            pPedigree.Image = btm
        End If
        blnLoad = False
        ' Fills cboParents and the partner combos from the finished state.
        ResetFamily()
        ResetCombo()
    End Sub
    ''' <summary>
    ''' Validates the form and dispatches. A child needs a parent key with exactly one dash. A
    ''' consanguineous link needs two non-zero IDs and goes straight to ConSang. A founder needs a
    ''' partner from the combo of the opposite sex.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim Gender As Person.PersonGender
        Dim strParents As String = ""
        Dim intPartner As Integer
        Dim blnFounder As Boolean
        ' A checked consanguinity box lets the add go ahead without a gender, since no new person
        ' is made on that path.
        If Not rbMale.Checked And Not rbfemale.Checked And Not ckCon.Checked Then
            MsgBox("Please select gender.", MsgBoxStyle.Information, "Missing data.")
            Exit Sub
        Else
            If rbfemale.Checked Then
                Gender = Person.PersonGender.Female
            ElseIf rbMale.Checked Then
                Gender = Person.PersonGender.Male
            End If
        End If

        If rboChild.Checked Then
            blnFounder = False
            Try
                strParents = cboParents.Text
                Dim strP() As String = strParents.Split(CChar("-"))
                ' Exactly one dash is required: "3-4" splits into two parts and passes, while "3"
                ' or "3-4-5" is refused.
                If (strP.GetUpperBound(0)) = 0 Or strP.GetUpperBound(0) > 1 Then
                    MsgBox("Please select partners.", MsgBoxStyle.Information, "Missing data.")
                    ResetForm()
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Please select parents.", MsgBoxStyle.Information, "Missing data.")
                ResetForm()
                Exit Sub
            End Try
        ElseIf rboFounder.Checked Then
            If ckCon.Checked Then
                Dim H, W As Integer
                Try
                    ' CInt of empty or non-numeric combo text throws and lands in the Catch.
                    W = CInt(cboFemale.Text)
                    H = CInt(cboMale.Text)
                    If W = 0 Or H = 0 Then
                        MsgBox("Please select both parents.", MsgBoxStyle.Information, "Missing data.")
                        ResetForm()
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("Please select both parents.", MsgBoxStyle.Information, "Missing data.")
                    Exit Sub
                End Try
                ConSang(H, W)
                ResetForm()
                ResetCombo()
                ResetFamily()
                Exit Sub
            ElseIf Not ckCon.Checked Then
                blnFounder = True
                Try
                    ' A man takes his partner from the female list and a woman from the male list.
                    If Gender = Person.PersonGender.Male Then
                        intPartner = CInt(cboFemale.Text)
                    Else
                        intPartner = CInt(cboMale.Text)
                    End If
                Catch ex As Exception
                    MsgBox("Please select partner.", MsgBoxStyle.Information, "Missing data.")
                    Exit Sub
                End Try
            End If

        End If
        ADDPerson(Gender, blnFounder, strParents, intPartner)
        ResetForm()
        ResetCombo()
        ResetFamily()
    End Sub
    ''' <summary>
    ''' Returns the panel to its starting state: only the Founder and Child choices are enabled,
    ''' Alive is checked, and every other choice is cleared.
    ''' </summary>
    Private Sub ResetForm()
        btnAdd.Enabled = False
        cboParents.Enabled = False
        cboMale.Enabled = False
        cboFemale.Enabled = False
        rboFounder.Enabled = True
        rboChild.Enabled = True
        rbMale.Enabled = False
        rbfemale.Enabled = False
        rboFounder.Checked = False
        rboChild.Checked = False
        rbMale.Checked = False
        rbfemale.Checked = False
        ckCon.Checked = False
        chkAlive.Checked = True
        ckAffected.Checked = False
        rboReMarriage.Checked = False
        rboNewFamily.Checked = False
    End Sub

    ''' <summary>
    ''' Lists as possible partners only people whose first partner slot is 0, excluding ID 1; the
    ''' root pair hold each other as partner, so they never appear.
    ''' </summary>
    Private Sub ResetCombo()
        cboFemale.Items.Clear()
        cboMale.Items.Clear()
        Dim P As Person
        For Each P In colPeople
            If P.GetPartners(0) = 0 And P.ID <> 1 Then
                If P.Gender = Person.PersonGender.Female Then
                    cboFemale.Items.Add(P.ID.ToString)
                ElseIf P.Gender = Person.PersonGender.Male Then
                    cboMale.Items.Add(P.ID.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub ResetFamily()
        cboParents.Items.Clear()
        Dim Fmly As Family
        For Each Fmly In colFamily
            If Fmly.Key <> "10000-20000" Then
                cboParents.Items.Add(Fmly.Key)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Sizes come from the field sngScale, which nudScale_ValueChanged sets before calling; every
    ''' family segment and person size is reset, then the chart is redrawn on a new bitmap.
    ''' </summary>
    Private Sub ScaleIt(ByVal Scale As Single)
        Dim G As Graphics
        Dim P As Person
        Dim Fmly As Family
        For Each Fmly In colFamily
            Fmly.Segment = CInt(90 * sngScale)
        Next
        For Each P In colPeople
            P.Size = CInt(30 * sngScale)
        Next
        btm = Nothing
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        G = Graphics.FromImage(btm)
        DrawFamilies(G, pPedigree.BackColor)
        pPedigree.Image = btm

    End Sub
    ''' <summary>
    ''' Adds a new person from the form. A founder is created married to intPartner, gets a family
    ''' keyed husband-wife and is attached to the partner's birth family. A child gets parents from
    ''' strFamily "father-mother", is slotted into that family and inherits ancestor keys. Then P
    ''' values are recalculated, the chart is redrawn and overlapping family boxes are spread apart.
    ''' </summary>
    Private Sub ADDPerson(ByVal iGender As Person.PersonGender, ByVal Founder As Boolean, ByVal strFamily As String, ByVal intPartner As Integer)
        Dim intTries As Integer
        ' New IDs are Count - 1 because the collection also holds the two root people 10000 and
        ' 20000. With only the root pair present, Count is 2 and the first real person gets ID 1.
        ' With people 1 to 4 plus the root pair, Count is 6 and the next ID is 5. Where the real
        ' IDs leave a gap, an ID already in use moves on to the next free one.
        Dim intnextID As Integer = colPeople.Count - 1
        Do While colPeople.Contains(intnextID.ToString)
            intnextID += 1
        Loop
        Dim Child As New Person
        Dim P As New Person
        Dim Father As Integer
        Dim Mother As Integer
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(btm)
        If Founder Then

            Try
                P = Nothing
                P = CType(colPeople.Item(intPartner.ToString), Person)
                ' The partner gets the new ID before the new person exists; the lookup throws when
                ' intPartner is not a key, and the Catch reports it.
                P.AddPartner = intnextID
            Catch ex As Exception
                MsgBox("Please select partner.", MsgBoxStyle.Information, "Missing data.")
                Exit Sub
            End Try


            ' A new founder marries an existing person. If no person has the partner ID, the
            ' lookup error is shown and nobody is added.
            Child = New Person(intnextID, chkAlive.Checked, ckAffected.Checked, True, intPartner, iGender, CInt(30 * sngScale))
            Child.Size = CInt(30 * sngScale)
            Child.LivingWith = P.MyFamily
            colPeople.Add(Child, intnextID.ToString)
            Dim fmly As Family
            If iGender = Person.PersonGender.Male Then
                If intPartner <> 0 Then
                    Child.Top = P.Top
                End If
                fmly = New Family(pPedigree.BackColor, colPeople, intnextID, intPartner)
                cboParents.Items.Add(CStr(intnextID) & "-" & CStr(intPartner))
                ' More than one partner slot on the partner marks this as a second marriage, which
                ' ReOrganise reads.
                If P.GetPartners.GetUpperBound(0) > 0 Then
                    fmly.SecoudMarraiage = True
                End If
                colFamily.Add(fmly, intnextID.ToString & "-" & intPartner.ToString)
            ElseIf iGender = Person.PersonGender.Female Then
                If intPartner <> 0 Then
                    Child.Top = P.Top
                End If
                fmly = New Family(pPedigree.BackColor, colPeople, intPartner, intnextID)

                If P.GetPartners.GetUpperBound(0) > 0 Then
                    fmly.SecoudMarraiage = True
                End If
                colFamily.Add(fmly, intPartner.ToString & "-" & intnextID.ToString)

            End If
            ' Recorded so ADDPerson(Person) does not create this couple again.
            Familykeys &= ":" & fmly.Key & ":"
            fmly.Segment = CInt(90 * sngScale)
            ' ChildCare and SetHasChildren go to the woman whichever side is new; a man 9 marrying
            ' woman 4 gives family "9-4" SetHasChildren 4.
            If Child.Gender = Person.PersonGender.Female Then
                Child.ChildCare = True
                P.ChildCare = False
                fmly.SetHasChildren = Child.ID
            Else
                Child.ChildCare = False
                P.ChildCare = True
                fmly.SetHasChildren = P.ID
            End If

            strLastMan = intnextID.ToString
            strLastFamily = fmly.Key
            JobDone = FunctionDone.Marriage
            btnDelete.Enabled = True
            fmly.Dispose()
            ' The founder is also registered in the partner's birth family, looked up by the
            ' partner's LivingWith key.
            fmly = CType(colFamily.Item(P.LivingWith), Family)
            fmly.AddFounder(Child)

        Else
            ' strFamily is "father-mother", so "3-4" gives Father 3 and Mother 4; btnAdd has
            ' already checked that it has two parts.
            Dim strParents() As String = strFamily.Split(CChar("-"))
            Father = CInt(strParents(0))
            Mother = CInt(strParents(1))
            intPartner = 0
            Child = New Person(intnextID, chkAlive.Checked, ckAffected.Checked, Father, Mother, intPartner, iGender, CInt(30 * sngScale))
            Child.LivingWith = Father.ToString & "-" & Mother.ToString
            strLastFamily = strFamily
            Dim fmly As Family = CType(colFamily.Item(strFamily), Family)
            fmly.Scale = sngScale
            ' SetKid returns the person to store, so its result replaces Child before the add.
            Child = fmly.SetKid(Child)

            Child.Size = CInt(30 * sngScale)
            colPeople.Add(Child, Child.ID.ToString)
            ' Ancestors accumulate: the child's own birth family key first, then every key the
            ' father and mother carry, so a child of "3-4" whose father came from "1-2" holds both
            ' "3-4" and "1-2".
            Child.AddAncestors = strFamily
            Dim P2 As Person = CType(colPeople.Item(Father.ToString), Person)
            Dim strAncestors() As String = P2.Ancestors
            For Each strFamily In strAncestors
                Child.AddAncestors = strFamily
            Next
            P2 = Nothing
            P2 = CType(colPeople.Item(Mother.ToString), Person)
            Dim strAncestors1() As String = P2.Ancestors
            For Each strFamily In strAncestors1
                Child.AddAncestors = strFamily
            Next

            P2.Dispose()
            strLastMan = intnextID.ToString
            JobDone = FunctionDone.Child
            btnDelete.Enabled = True
        End If

        ' P values restart from the person keyed "1".
        Child = CType(colPeople.Item("1"), Person)
        CalculateP(Child)
        RecalculateP()
        DrawFamilies(G, pPedigree.BackColor)
        Dim fm As New Family
        Dim blnfound As Boolean = True
        ' Two families on the same row (equal Box.Top, not 0) overlap when the first one's right
        ' edge falls inside the other's span. The first such pair goes to ReOrganise, the chart is
        ' redrawn so the boxes are current, and the search repeats.
        If colFamily.Count > 1 Then
            Do While blnfound
                blnfound = False
                Dim Fmly1 As Family
                For Each Fmly1 In colFamily
                    Dim L, T As Rectangle
                    For Each fm In colFamily
                        ' A Box.Top of 0 leaves that family out of the comparison.
                        If fm.Box.Top <> 0 And Fmly1.Box.Top <> 0 Then
                            If fm.Box.Top = Fmly1.Box.Top And fm.Key <> Fmly1.Key Then
                                If Fmly1.Box.Right >= fm.Box.Left And Fmly1.Box.Right <= fm.Box.Right Then
                                    blnfound = True
                                    T = Fmly1.Box
                                    L = fm.Box
                                    Exit For
                                ElseIf Fmly1.Box.Left >= fm.Box.Left And Fmly1.Box.Right <= fm.Box.Right Then
                                    blnfound = True
                                    T = Fmly1.Box
                                    L = fm.Box
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If blnfound Then Exit For
                Next
                If blnfound Then
                    ReOrganise(Fmly1, fm)
                    btm = Nothing
                    G = Nothing
                    btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    G = Graphics.FromImage(btm)
                    DrawFamilies(G, pPedigree.BackColor)
                    ' intTries goes from 0 to 10, so ReOrganise runs at most 11 times before the
                    ' loop is left.
                    If intTries = 10 Then Exit Do
                    intTries = intTries + 1
                End If
            Loop
        End If
        pPedigree.Image = btm
        Child.Dispose()
        If Not P Is Nothing Then P.Dispose()
    End Sub
    ''' <summary>
    ''' Places one person from a loaded collection during Pedigree_Load. A founder who married in
    ''' gets a family with partner Child(0) and joins the partner's birth family. Anyone else goes
    ''' into the family of their father and mother, created first through ThisCouple when Familykeys
    ''' lacks that key. The person is then added to a partner combo, the chart is redrawn and
    ''' overlaps are spread out.
    ''' </summary>
    Private Sub ADDPerson(ByVal SomeOne As Person)

        Dim intTries As Integer

        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(btm)
        Dim Father As Integer
        Dim Mother As Integer


        Dim P As New Person
        Dim F As New Family
        ' Father 10000 means a child of the root couple, handled as a child rather than as a
        ' married-in founder.
        If SomeOne.Founder And SomeOne.Father <> 10000 Then
            SomeOne.Size = CInt(30 * sngScale)
            P = Nothing
            P = CType(colPeople.Item(SomeOne(0).ToString), Person)
            SomeOne.LivingWith = P.MyFamily
            P.AddPartner = SomeOne.ID

            If SomeOne.Gender = Person.PersonGender.Male Then
                SomeOne.Top = P.Top
                F = New Family(pPedigree.BackColor, colPeople, SomeOne.ID, SomeOne(0))
                F.Key = SomeOne.ID.ToString & "-" & SomeOne(0).ToString
                cboParents.Items.Add(CStr(SomeOne.ID) & "-" & CStr(SomeOne(0)))
                colFamily.Add(F, SomeOne.ID.ToString & "-" & SomeOne(0).ToString)
            ElseIf SomeOne.Gender = Person.PersonGender.Female Then
                SomeOne.Top = P.Top

                F = New Family(pPedigree.BackColor, colPeople, SomeOne(0), SomeOne.ID)
                F.Key = SomeOne(0).ToString & "-" & SomeOne.ID.ToString
                cboParents.Items.Add(CStr(SomeOne(0)) & "-" & CStr(SomeOne.ID))
                colFamily.Add(F, SomeOne(0).ToString & "-" & SomeOne.ID.ToString)
            End If
            If SomeOne.Gender = Person.PersonGender.Female Then
                SomeOne.ChildCare = True
                P.ChildCare = False
                F.SetHasChildren = SomeOne.ID
            Else
                SomeOne.ChildCare = False
                P.ChildCare = True
                F.SetHasChildren = P.ID
            End If


            Familykeys &= ":" & F.Key & ":"
            strLastFamily = F.Key
            F.Dispose()
            F = CType(colFamily.Item(P.MyFamily), Family)
            F.AddFounder(SomeOne)


            strLastMan = SomeOne.ID.ToString
            JobDone = FunctionDone.Marriage
            btnDelete.Enabled = True
        Else
            ' ThisCouple with Silent True builds the parents' family through ConSang, which also
            ' stores each partner's ID negated.
            If Familykeys.IndexOf(":" & SomeOne.Father.ToString & "-" & SomeOne.Mother.ToString & ":") = -1 Then
                ThisCouple(SomeOne.Father.ToString, SomeOne.Mother.ToString, False, True)
                Familykeys &= ":" & SomeOne.Father.ToString & "-" & SomeOne.Mother.ToString & ":"
                Dim Dad As Person = CType(colPeople.Item(SomeOne.Father.ToString), Person)
                Dim Mum As Person = CType(colPeople.Item(SomeOne.Mother.ToString), Person)
                Dim ParentFamily As Family = CType(colFamily.Item(SomeOne.MyFamily), Family)
                Dim intloop As Integer
                ' After ConSang the partner entries are negated IDs, so -Mum.ID is searched. The
                ' parent further right minds the children: with Dad at 200 and Mum at 110, Dad
                ' gets ChildMinder True and SetHasChildren.
                For intloop = 0 To Dad.GetPartners.GetUpperBound(0)
                    If Dad.GetPartners(intloop) = -Mum.ID Then
                        If Dad.Left > Mum.Left Then
                            Dad.ChildMinder(intloop) = True
                            ParentFamily.SetHasChildren = Dad.ID
                        Else
                            Dad.ChildMinder(intloop) = False
                            ParentFamily.SetHasChildren = Mum.ID
                        End If
                        Exit For
                    End If
                Next
                ' Mum's flag for this couple is the opposite of Dad's.
                For intloop = 0 To Mum.GetPartners.GetUpperBound(0)
                    If Mum.GetPartners(intloop) = -Dad.ID Then
                        If Dad.Left > Mum.Left Then
                            Mum.ChildMinder(intloop) = False
                        Else
                            Mum.ChildMinder(intloop) = True
                        End If
                        Exit For
                    End If
                Next
            End If
            Father = SomeOne.Father
            Mother = SomeOne.Mother
            strLastFamily = SomeOne.MyFamily
            F = CType(colFamily.Item(SomeOne.MyFamily), Family)
            SomeOne = F.SetKid(SomeOne)
            SomeOne.AddAncestors = strLastFamily
            Dim P2 As Person = CType(colPeople.Item(Father.ToString), Person)
            Dim strAncestors() As String = P2.Ancestors
            Dim strFamily As String
            For Each strFamily In strAncestors
                SomeOne.AddAncestors = strFamily
            Next
            P2 = Nothing
            P2 = CType(colPeople.Item(Mother.ToString), Person)
            Dim strAncestors1() As String = P2.Ancestors
            For Each strFamily In strAncestors1
                SomeOne.AddAncestors = strFamily
            Next

            P2.Dispose()
            strLastMan = SomeOne.ID.ToString
            JobDone = FunctionDone.Child
            btnDelete.Enabled = True
        End If
        ' Added whatever the partner state, unlike ResetCombo, which lists only people with no
        ' first partner.
        If SomeOne.Gender = Person.PersonGender.Female Then
            cboFemale.Items.Add(SomeOne.ID.ToString)
        Else
            cboMale.Items.Add(SomeOne.ID.ToString)
        End If
        DrawFamilies(G, pPedigree.BackColor)
        Dim fmly1 As Family
        Dim fm As New Family
        Dim blnfound As Boolean = True
        If colFamily.Count > 1 Then
            Do While blnfound
                blnfound = False
                For Each fmly1 In colFamily
                    Dim L, T As Rectangle
                    For Each fm In colFamily
                        ' Same overlap test as the other overload, but only the right-edge
                        ' condition is checked.
                        If fm.Box.Top <> 0 And fmly1.Box.Top <> 0 Then
                            If fm.Box.Top = fmly1.Box.Top And fm.Key <> fmly1.Key Then
                                If fmly1.Box.Right >= fm.Box.Left And fmly1.Box.Right <= fm.Box.Right Then
                                    blnfound = True
                                    T = fmly1.Box
                                    L = fm.Box
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If blnfound Then Exit For
                Next
                If blnfound Then
                    ReOrganise(fmly1, fm)
                    btm = Nothing
                    G = Nothing
                    btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    G = Graphics.FromImage(btm)
                    DrawFamilies(G, pPedigree.BackColor)
                    ' intTries goes from 0 to 10, so ReOrganise runs at most 11 times here as
                    ' well.
                    If intTries = 10 Then Exit Do
                    intTries = intTries + 1
                End If
            Loop
        End If
        pPedigree.Image = btm

        SomeOne.Dispose()
        If Not P Is Nothing Then P.Dispose()
    End Sub

    ''' <summary>
    ''' Records a marriage between two people already in the chart: it adds a consanguineous family
    ''' keyed by the couple and stores each partner as the other's negated ID. ChildMinder and
    ''' SetHasChildren go to the partner further right, or further down when both share one Left,
    ''' and the wife wins ties. It then redraws, spreads overlapping families and refreshes
    ''' cboParents.
    ''' </summary>
    Private Sub ConSang(ByVal Husband As Integer, ByVal Wife As Integer)
        Dim intTries As Integer
        Dim Husb As Person = CType(colPeople.Item(Husband.ToString), Person)
        Dim Wif As Person = CType(colPeople.Item(Wife.ToString), Person)
        Dim intLoop As Integer
        Dim HLeft As Integer = Husb.Left
        Dim WLeft As Integer = Wif.Left
        Dim HTop As Integer = Husb.Top
        Dim WTop As Integer = Wif.Top
        Dim fm As Family
        Try
            fm = New Family(pPedigree.BackColor, colPeople, Husband, Wife)
            fm.Consanguineous = True
            ' Collection.Add throws on a key already present, for example the same couple joined
            ' twice. The method then stops here without drawing or recording the partners.
            colFamily.Add(fm, fm.Key)
        Catch ex As Exception
            Exit Sub
        End Try
        Husb.AddPartner = -Wife
        Wif.AddPartner = -Husband
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(btm)
        ' Example: husband Left 300 and wife Left 120 gives the husband the children; 100 and 190
        ' gives the wife; equal Left with husband Top 400 against wife Top 250 gives the husband.
        If Husb.Left > Wif.Left Then
            ' Each loop stops at the partner slot holding the other's negated ID, and that index
            ' takes the ChildMinder flag.
            For intLoop = 0 To Wif.GetPartners.GetUpperBound(0)
                If Wif.GetPartners(intLoop) = -Husb.ID Then Exit For
            Next
            Wif.ChildMinder(intLoop) = False
            For intLoop = 0 To Husb.GetPartners.GetUpperBound(0)
                If Husb.GetPartners(intLoop) = -Wif.ID Then Exit For
            Next
            Husb.ChildMinder(intLoop) = True
            fm.SetHasChildren = Husband
        ElseIf HLeft < WLeft Then
            For intLoop = 0 To Wif.GetPartners.GetUpperBound(0)
                If Wif.GetPartners(intLoop) = -Husb.ID Then Exit For
            Next
            Wif.ChildMinder(intLoop) = True
            For intLoop = 0 To Husb.GetPartners.GetUpperBound(0)
                If Husb.GetPartners(intLoop) = -Wif.ID Then Exit For
            Next
            Husb.ChildMinder(intLoop) = False
            fm.SetHasChildren = Wife
        ElseIf HTop > WTop Then
            For intLoop = 0 To Wif.GetPartners.GetUpperBound(0)
                If Wif.GetPartners(intLoop) = -Husb.ID Then Exit For
            Next
            Wif.ChildMinder(intLoop) = False
            For intLoop = 0 To Husb.GetPartners.GetUpperBound(0)
                If Husb.GetPartners(intLoop) = -Wif.ID Then Exit For
            Next
            Husb.ChildMinder(intLoop) = True
            fm.SetHasChildren = Husband
        Else
            For intLoop = 0 To Wif.GetPartners.GetUpperBound(0)
                If Wif.GetPartners(intLoop) = -Husb.ID Then Exit For
            Next
            Wif.ChildMinder(intLoop) = True
            For intLoop = 0 To Husb.GetPartners.GetUpperBound(0)
                If Husb.GetPartners(intLoop) = -Wif.ID Then Exit For
            Next
            Husb.ChildMinder(intLoop) = False
            fm.SetHasChildren = Wife
        End If
        fm.DrawFamily(G)
        strLastMan = Husband.ToString
        strLastFamily = fm.Key
        JobDone = FunctionDone.ConMarriage
        btnDelete.Enabled = True
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        G = Graphics.FromImage(btm)
        DrawFamilies(G, pPedigree.BackColor)
        pPedigree.Image = btm
        ' Unlike the ADDPerson loops, intTries counts every pass, so after the 21st pass the
        ' message appears and the search ends, whether or not that pass found an overlap.
        Dim fmlyother As New Family
        Dim fmly As New Family
        Dim blnsearch As Boolean = True
        If colFamily.Count > 1 Then
            Do While blnsearch
                blnsearch = False
                For Each fmly In colFamily
                    Dim L, T As Rectangle
                    For Each fmlyother In colFamily
                        If fmlyother.Box.Top <> 0 And fmly.Box.Top <> 0 Then
                            If fmlyother.Box.Top = fmly.Box.Top And fmlyother.Key <> fmly.Key Then
                                If fmly.Box.Right >= fmlyother.Box.Left And fmly.Box.Right <= fmlyother.Box.Right Then
                                    blnsearch = True
                                    T = fmly.Box
                                    L = fmlyother.Box
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If blnsearch Then Exit For
                Next
                If blnsearch Then
                    ReOrganise(fmly, fmlyother)
                    btm = Nothing
                    G = Nothing
                    btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    G = Graphics.FromImage(btm)
                    DrawFamilies(G, pPedigree.BackColor)
                End If
                intTries = intTries + 1
                If intTries = 21 Then
                    MsgBox("Problem spacing families so stopped before falling over", MsgBoxStyle.Information, "Hummm.")
                    Exit Do
                End If
            Loop
        End If
        pPedigree.Image = btm
        ResetFamily()
        G.Dispose()
        Wif.Dispose()
        Husb.Dispose()
    End Sub
    ''' <summary>
    ''' Given two overlapping families in one row, picks where to add space. The branches are tried
    ''' in order: a shared partner in a second marriage, and a shared partner whose child-holding
    ''' parents live in one family. Next come a shared partner who holds the children (ghost on that
    ''' person), non-consanguineous second marriages (Boxes), and facing parents from one birth
    ''' family. Last are other non-consanguineous pairs (Boxes), and otherwise a ghost in a birth
    ''' family.
    ''' </summary>
    Private Sub ReOrganise(ByVal ThisFamily As Family, ByVal Thatfamily As Family)
        Dim P As Person
        Dim strFamily As String
        Dim Fmly As Family
        Dim blnOne As Boolean
        Dim strName() As String
        Dim strOther() As String
        ' A shared husband: space is opened between the two wives inside his birth family.
        If ThisFamily.Husband = Thatfamily.Husband And (ThisFamily.SecoudMarraiage Or Thatfamily.SecoudMarraiage) Then
            P = CType(colPeople.Item(ThisFamily.Husband.ToString), Person)
            Fmly = CType(colFamily.Item(P.LivingWith), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.Wife, Thatfamily.Wife)
        ElseIf ThisFamily.Wife = Thatfamily.Wife And (ThisFamily.SecoudMarraiage Or Thatfamily.SecoudMarraiage) Then
            P = CType(colPeople.Item(ThisFamily.Wife.ToString), Person)
            Fmly = CType(colFamily.Item(P.LivingWith), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.Husband, Thatfamily.Husband)
        ElseIf ThisFamily.Wife = Thatfamily.Wife And ThisFamily.GetHasChildren.LivingWith = Thatfamily.GetHasChildren.LivingWith Then
            P = CType(colPeople.Item(ThisFamily.Wife.ToString), Person)
            Fmly = CType(colFamily.Item(P.LivingWith), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.Husband, Thatfamily.Husband)
        ElseIf ThisFamily.Husband = Thatfamily.Husband And ThisFamily.GetHasChildren.LivingWith = Thatfamily.GetHasChildren.LivingWith Then
            P = CType(colPeople.Item(ThisFamily.Husband.ToString), Person)
            Fmly = CType(colFamily.Item(P.LivingWith), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.Wife, Thatfamily.Wife)
        ElseIf ThisFamily.Husband = Thatfamily.Husband And ThisFamily.GetHasChildren.ID = Thatfamily.Husband And ThisFamily.GetHasChildren.ID = ThisFamily.Husband Then
            P = CType(colPeople.Item(ThisFamily.Husband.ToString), Person)
            P.AddGhost(ThisFamily.Wife, Thatfamily.Wife)
        ElseIf ThisFamily.Wife = Thatfamily.Wife And ThisFamily.GetHasChildren.ID = Thatfamily.Wife And ThisFamily.GetHasChildren.ID = ThisFamily.Wife Then
            P = CType(colPeople.Item(ThisFamily.Wife.ToString), Person)
            P.AddGhost(ThisFamily.Husband, Thatfamily.Husband)
        ElseIf Not ThisFamily.Consanguineous And Not Thatfamily.Consanguineous And (ThisFamily.SecoudMarraiage Or Thatfamily.SecoudMarraiage) Then
            ' For each family the non-founder partner is used: the first key part, unless that
            ' person is a founder, in which case the second.
            strName = ThisFamily.Key.Split(CChar("-"))
            P = CType(colPeople.Item(strName(0)), Person)
            If P.Founder Then
                P = CType(colPeople.Item(strName(1)), Person)
            End If
            strOther = Thatfamily.Key.Split(CChar("-"))
            Dim BP As Person = CType(colPeople.Item(strOther(0)), Person)
            If BP.Founder Then
                BP = CType(colPeople.Item(strOther(1)), Person)
            End If
            Boxes(ThisFamily.Box, Thatfamily.Box, P.ID.ToString, BP.ID.ToString)
        ElseIf ThisFamily.RightMostParent.LivingWith = Thatfamily.LeftMostParent.LivingWith And ThisFamily.GetHasChildren Is ThisFamily.RightMostParent And Thatfamily.GetHasChildren Is Thatfamily.LeftMostParent Then
            strFamily = ThisFamily.RightMostParent.LivingWith
            Fmly = CType(colFamily.Item(strFamily), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.RightMostParent.ID, Thatfamily.LeftMostParent.ID)
        ElseIf ThisFamily.RightMostParent.LivingWith = Thatfamily.RightMostParent.LivingWith And ThisFamily.GetHasChildren Is ThisFamily.RightMostParent And Thatfamily.GetHasChildren Is Thatfamily.RightMostParent Then
            strFamily = ThisFamily.RightMostParent.LivingWith
            Fmly = CType(colFamily.Item(strFamily), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.RightMostParent.ID, Thatfamily.RightMostParent.ID)
        ElseIf ThisFamily.LeftMostParent.LivingWith = Thatfamily.LeftMostParent.LivingWith And ThisFamily.GetHasChildren Is ThisFamily.LeftMostParent And Thatfamily.GetHasChildren Is Thatfamily.LeftMostParent Then
            strFamily = ThisFamily.LeftMostParent.LivingWith
            Fmly = CType(colFamily.Item(strFamily), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.LeftMostParent.ID, Thatfamily.LeftMostParent.ID)
        ElseIf ThisFamily.LeftMostParent.LivingWith = Thatfamily.RightMostParent.LivingWith And ThisFamily.GetHasChildren Is ThisFamily.LeftMostParent And Thatfamily.GetHasChildren Is Thatfamily.RightMostParent Then
            strFamily = ThisFamily.LeftMostParent.LivingWith
            Fmly = CType(colFamily.Item(strFamily), Family)
            Fmly.AddSecondMarriageSpace(ThisFamily.LeftMostParent.ID, Thatfamily.RightMostParent.ID)
        ElseIf Not ThisFamily.Consanguineous And Not Thatfamily.Consanguineous Then
            strName = ThisFamily.Key.Split(CChar("-"))
            P = CType(colPeople.Item(strName(0)), Person)
            If P.Founder Then
                P = CType(colPeople.Item(strName(1)), Person)
            End If
            strOther = Thatfamily.Key.Split(CChar("-"))
            Dim BP As Person = CType(colPeople.Item(strOther(0)), Person)
            If BP.Founder Then
                BP = CType(colPeople.Item(strOther(1)), Person)
            End If
            Boxes(ThisFamily.Box, Thatfamily.Box, P.ID.ToString, BP.ID.ToString)
        Else
            ' Ghost space is added in the birth family of the left-hand family's non-founder
            ' parent. blnOne tells AddGhost whether that was the right-most parent (True) or the
            ' left-most.
            ' The left-hand family is the one whose box ends first, so a box inside another moves.
            If ThisFamily.Box.Right < Thatfamily.Box.Right Then
                P = ThisFamily.RightMostParent
                blnOne = True
                If P.Founder Then
                    P = ThisFamily.LeftMostParent
                    blnOne = False
                End If
                strFamily = P.LivingWith
                Fmly = CType(colFamily.Item(strFamily), Family)
                Fmly.AddGhost(P.ID, blnOne)
            Else
                blnOne = True
                P = Thatfamily.RightMostParent
                If P.Founder Then
                    P = Thatfamily.LeftMostParent
                    blnOne = False
                End If
                strFamily = P.LivingWith
                Fmly = CType(colFamily.Item(strFamily), Family)
                Fmly.AddGhost(P.ID, blnOne)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the family whose box spans the overlap of the two boxes and whose husband's
    ''' descendants include both people, then asks it for a ghost between the two children that lead
    ''' down to them. The scan range is the overlap: boxes 100 to 300 and 250 to 400 give 250 to
    ''' 300, and a family qualifies only if both ends lie strictly inside its box.
    ''' </summary>
    Private Sub Boxes(ByVal ThisBox As Rectangle, ByVal ThatBox As Rectangle, ByVal ThisPerson As String, ByVal ThatPerson As String)
        Dim Fmly As Family
        Dim blnLeaf As Integer
        Dim intloop As Integer
        Dim intScan As Integer = 0
        Dim aryKid(1) As Integer
        Dim strLeaf As String = ":"
        Dim strnewLeaf As String = ""
        Dim intScanLeft As Integer
        Dim intScanRight As Integer
        intScanLeft = ThisBox.Left
        If intScanLeft < ThatBox.Left Then intScanLeft = ThatBox.Left

        intScanRight = ThisBox.Right
        If intScanRight > ThatBox.Right Then intScanRight = ThatBox.Right
        Dim strFamily As String
        For Each Fmly In colFamily
            If intScanLeft > Fmly.Box.Left And intScanLeft < Fmly.Box.Right Then
                If intScanRight > Fmly.Box.Left And intScanRight < Fmly.Box.Right Then
                    strFamily = Descendants(Fmly.Husband) & ":"
                    If strFamily.IndexOf(":" & ThisPerson & ":") <> -1 AndAlso strFamily.IndexOf(":" & ThatPerson & ":") <> -1 Then
                        intScan = 0
                        ' The first two children whose descendant strings contain either person
                        ' are recorded by their index in Kids.
                        For intloop = 0 To Fmly.Kids.GetUpperBound(0)
                            If Fmly.Kids(intloop) <> -1 Then
                                strFamily = Descendants(Fmly.Kids(intloop)) & ":"
                                If strFamily.IndexOf(":" & ThisPerson & ":") <> -1 Or strFamily.IndexOf(":" & ThatPerson & ":") <> -1 Then
                                    aryKid(intScan) = intloop
                                    intScan = intScan + 1
                                    If intScan = 2 Then


                                        ' strLeaf is overwritten by each qualifying family, so the
                                        ' last one in colFamily order is the one used.
                                        If strLeaf.IndexOf(":" & Fmly.Key & ":") = -1 Then
                                            strLeaf = Fmly.Key & ":"
                                            strnewLeaf = aryKid(0).ToString & "-" & aryKid(1).ToString & ":"
                                            blnLeaf = blnLeaf + 1
                                        End If
                                        intScan = 0
                                        Exit For
                                    End If

                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next

        ' Example: children at index 0 and 2 give strnewLeaf "0-2:", so that family gets
        ' AddGhost(0, 2, True).
        If blnLeaf >= 1 Then
            Dim strTemp As String = strnewLeaf.Replace(":", "")
            Dim strpartners() As String = strTemp.Split(CChar("-"))
            If strpartners(0) = "" Then strpartners(0) = "0"
            If strpartners(1) = "" Then strpartners(1) = "0"
            strTemp = strLeaf.Replace(":", "")
            Fmly = CType(colFamily.Item(strTemp), Family)
            Fmly.AddGhost(CInt(strpartners(0)), CInt(strpartners(1)), True)
        End If
    End Sub
    ''' <summary>
    ''' Returns intPerson and all their descendants as colon-joined IDs, following the father link
    ''' for a man and the mother link for a woman. Person 3 with children 5 and 6, where 6 is a
    ''' woman with child 9, gives ":3::5::6::9". Callers add a final colon so every ID sits between
    ''' colons.
    ''' </summary>
    Private Function Descendants(ByVal intPerson As Integer) As String
        Dim P As Person = CType(colPeople.Item(intPerson.ToString), Person)
        Dim PK As New Person
        Dim st As String = ""

        st &= ":" & intPerson.ToString
        If P.Gender = Person.PersonGender.Male Then
            For Each PK In colPeople
                If PK.Father = intPerson Then
                    st &= ":" & Descendants(PK.ID)
                End If
            Next
        ElseIf P.Gender = Person.PersonGender.Female Then
            For Each PK In colPeople
                If PK.Mother = intPerson Then
                    st &= ":" & Descendants(PK.ID)
                End If
            Next
        End If
        PK.Dispose()
        Return st
    End Function
    ''' <summary>
    ''' Redraws everything onto g. It clears to BackColour and draws each family, then, once loading
    ''' is over, the consanguinity lines. Each person is drawn last, over a shape filled with the
    ''' background (a square for men, a circle otherwise), so lines beneath are hidden.
    ''' </summary>
    Private Sub DrawFamilies(ByVal g As Graphics, ByVal BackColour As Color)
        Dim br As New SolidBrush(BackColour)
        Dim RC As New Rectangle(0, 0, pPedigree.Width, pPedigree.Height)

        g.FillRectangle(br, RC)
        Dim P As Person
        Dim Fmly As Family
        For Each Fmly In colFamily
            Fmly.BackColour = BackColour
            Fmly.DrawFamily(g)
            Fmly = Nothing
        Next
        ' During loading only the family drawing is done.
        If blnLoad Then Exit Sub
        For Each Fmly In colFamily
            If Fmly.Consanguineous Then
                Fmly.DrawConsag(g)
            End If
            Fmly = Nothing
        Next

        For Each P In colPeople
            If P.ID > 9999 Then
                P.JustDrawn = False
            End If
        Next
        For Each P In colPeople
            With P
                .LabelID = bID
                ' The root couple is drawn with nothing shown.
                If .ID = 10000 Or .ID = 20000 Then
                    .DrawP = Person.DrawWhat.None
                Else
                    .DrawP = ShowDraw
                End If

                .JustDrawn = False
                If .Gender = Person.PersonGender.Male Then

                    g.FillRectangle(br, .Left, .Top, .Size, .Size)
                    ' The second argument is True for everyone except founders.
                    .DrawMe(g, Not .Founder)
                Else

                    g.FillEllipse(br, .Left, .Top, .Size, .Size)
                    .DrawMe(g, Not .Founder)
                End If

            End With
        Next
        br.Dispose()
    End Sub
    ''' <summary>
    ''' Enables the right controls for the chosen gender: a founder picks a partner of the other
    ''' sex, and a child picks from cboParents.
    ''' </summary>
    Private Sub rbGender_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbfemale.CheckedChanged, rbMale.CheckedChanged
        If blnLoad Then Exit Sub
        If rboFounder.Checked Then
            If rbMale.Checked Then
                cboMale.Enabled = False
                cboFemale.Enabled = True
                btnAdd.Enabled = True
            Else
                cboMale.Enabled = True
                cboFemale.Enabled = False
                btnAdd.Enabled = True
            End If
        ElseIf rboChild.Checked Then
            If (rbMale.Checked Or rbfemale.Checked) Then
                cboMale.Enabled = False
                cboFemale.Enabled = False
                cboParents.Enabled = True
                btnAdd.Enabled = True
            End If
        End If
    End Sub
    Private Sub rboFounder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rboFounder.CheckedChanged
        If blnLoad Then Exit Sub
        If rboFounder.Checked Then
            ckCon.Enabled = True
            rbMale.Enabled = True
            rbfemale.Enabled = True
            rbMale.Checked = False
            rbfemale.Checked = False
            cboMale.Enabled = False
            cboFemale.Enabled = False
            cboParents.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Starts a new branch under the root couple: it adds a male child of the root family, then a
    ''' female founder married to the root family's last Kids entry, and records NewFamily so undo
    ''' removes both.
    ''' </summary>
    Private Sub rboNewFamily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rboNewFamily.Click
        If blnLoad Then Exit Sub
        If rboNewFamily.Checked Then
            ckCon.Enabled = False
            rbMale.Enabled = False
            rbfemale.Enabled = False
            rbMale.Checked = False
            rbfemale.Checked = False
            cboMale.Enabled = False
            cboFemale.Enabled = False
            cboParents.Enabled = False
            ADDPerson(Person.PersonGender.Male, False, RootFamily.Key, 0)
            ADDPerson(Person.PersonGender.Female, True, "", RootFamily.Kids(RootFamily.Kids.GetUpperBound(0)))
            rboNewFamily.Checked = False
            JobDone = FunctionDone.NewFamily
            ResetFamily()
        End If
    End Sub
    Private Sub rboChild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rboChild.CheckedChanged
        If blnLoad Then Exit Sub
        If rboChild.Checked Then
            rbMale.Enabled = True
            rbfemale.Enabled = True
            cboFemale.Enabled = False
            cboMale.Enabled = False
            ckCon.Enabled = False
            ckCon.Checked = False
            rbMale.Checked = False
            rbfemale.Checked = False
            cboParents.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Consanguinity needs both a husband and a wife, so both combos open; unchecking returns to
    ''' the one opposite the chosen gender.
    ''' </summary>
    Private Sub ckCon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckCon.CheckedChanged
        If blnLoad Then Exit Sub
        If ckCon.Checked Then
            cboFemale.Enabled = True
            cboMale.Enabled = True
            btnAdd.Enabled = True
        ElseIf rbMale.Checked Then
            cboMale.Enabled = False
            cboFemale.Enabled = True
        Else
            cboMale.Enabled = True
            cboFemale.Enabled = False
        End If
    End Sub

    Private Sub nudScale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudScale.ValueChanged
        If blnLoad Then Exit Sub
        Dim nud As NumericUpDown = CType(sender, NumericUpDown)
        ' Value 15 gives scale 1.5.
        sngScale = Convert.ToSingle(nud.Value / 10)
        ScaleIt(sngScale)
    End Sub
    ''' <summary>
    ''' Records the press point for the drag handled in MouseUp.
    ''' </summary>
    Private Sub pPedigree_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pPedigree.MouseDown
        intMouseDownX = e.X
        intMouseDownY = e.Y
    End Sub
    ''' <summary>
    ''' A left release on a person opens the update dialog and applies its edits; a release
    ''' elsewhere moves the root couple by the drag distance.
    ''' </summary>
    Private Sub pPedigree_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pPedigree.MouseUp
        Dim YShift As Integer
        Dim strFamily As String = ""
        Dim intX As Integer = e.X
        Dim P As New Person
        Dim bFound As Boolean = False
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(btm)
        ' Right-button releases do nothing.
        If e.Button = MouseButtons.Right Then Exit Sub
        For Each P In colPeople


            ' Hit test against each person's square of side Size, with the borders excluded.
            If P.Left < e.X And P.Left + P.Size > e.X Then
                If P.Top < e.Y AndAlso P.Top + P.Size > e.Y Then
                    bFound = True
                    Exit For
                End If
            End If
        Next
        If bFound Then
            With P
                Dim pUpdate As New frmUpdate(.FirstName, .LastName, .File1, .File2, .Alive, .Affected, _
                        .Marriages, .ConsangColor, .ConMarriages)
                If P.Carrier Then pUpdate.rboCarrier.Checked = True
                If pUpdate.ShowDialog() = DialogResult.Yes Then
                    If pUpdate.rboBlack.Checked Then
                        .ConsangColor = "Black."
                    ElseIf pUpdate.rboRed.Checked Then
                        .ConsangColor = "Red."
                    ElseIf pUpdate.rboBlue.Checked Then
                        .ConsangColor = "Blue."
                    ElseIf pUpdate.rboGreen.Checked Then
                        .ConsangColor = "Green."
                    End If

                    strFamily = pUpdate.cboConFamilies.Text
                    ' The vertical shift is scaled and stored negated on the chosen family. An
                    ' empty choice or "N/A." leaves families unchanged, and a key not in colFamily
                    ' is skipped by the empty Catch.
                    YShift = CInt(CType(pUpdate.nudYShift.Value, Single) * sngScale)
                    .LastName = pUpdate.txtLast.Text
                    .FirstName = pUpdate.txtFirst.Text
                    .File1 = pUpdate.strFile1
                    .File2 = pUpdate.strFile2
                    .Alive = pUpdate.chkAlive.Checked
                    ' P is 2 for affected, 1 for carrier and 0 for healthy; CalculateP then passes
                    ' half of it to each child.
                    If pUpdate.rboAffected.Checked Then
                        P.P = 2
                        .Affected = True
                        .Carrier = False
                    ElseIf pUpdate.rboCarrier.Checked Then
                        P.P = 1
                        .Affected = False
                        .Carrier = True
                    ElseIf pUpdate.rboHealth.Checked Then
                        P.P = 0
                        .Affected = False
                        .Carrier = False
                    End If
                    CalculateP(P)
                    RecalculateP()
                End If
                Try
                    If strFamily <> "" And strFamily <> "N/A." Then
                        Dim fm As Family
                        fm = CType(colFamily.Item(strFamily), Family)
                        fm.YShift = -YShift
                        fm.Dispose()
                    End If
                Catch ex As Exception
                End Try


                DrawFamilies(G, pPedigree.BackColor)
                pPedigree.Image = btm
                pUpdate.Dispose()
            End With
        Else
            Dim fmly As Family = RootFamily
            Dim Husb As Person = CType(colPeople.Item(fmly.Husband.ToString), Person)
            Dim Wif As Person = CType(colPeople.Item(fmly.Wife.ToString), Person)
            Dim intMovex As Integer = e.X - intMouseDownX
            ' Each axis is clamped to 89 times the scale (89 pixels at 1.0), and moves under 5
            ' pixels on both axes are ignored.
            If intMovex > CInt(89 * sngScale) Then intMovex = CInt(89 * sngScale)
            If intMovex < -CInt(89 * sngScale) Then intMovex = -CInt(89 * sngScale)
            Dim intMovey As Integer = e.Y - intMouseDownY
            If intMovey > CInt(89 * sngScale) Then intMovey = CInt(89 * sngScale)
            If intMovey < -CInt(89 * sngScale) Then intMovey = -CInt(89 * sngScale)
            If intMovex > -5 And intMovex < 5 Then
                If intMovey > -5 And intMovey < 5 Then
                    Exit Sub
                End If
            End If
            With Husb
                .Left += intMovex
                ' The wife is placed one Segment right of the husband.
                Wif.Left = .Left + fmly.Segment
                ' The couple may move only while its bottom stays above the top edge; otherwise it
                ' is put back at -(Size + 1).
                If Husb.Top + intMovey + Husb.Size < 0 Then
                    .Top += intMovey
                    Wif.Top += intMovey
                Else
                    Husb.Top = -(Husb.Size + 1)
                    Wif.Top = Husb.Top
                End If
                DrawFamilies(G, pPedigree.BackColor)
                pPedigree.Image = btm
                Husb.Dispose()
                Wif.Dispose()
                G.Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reruns CalculateP from the first person in colPeople while any person reports PChanged,
    ''' recursing until a full scan finds none.
    ''' </summary>
    Private Sub RecalculateP()
        Dim sng As Single
        Dim P As Person
        For Each P In colPeople
            With P
                sng = .P
            End With
        Next
        For Each P In colPeople
            With P
                If .PChanged Then
                    ' Item with an integer selects the first entry by position, not the key "1".
                    P = CType(colPeople.Item(1), Person)
                    CalculateP(P)
                    RecalculateP()
                    Exit Sub

                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' Walks down from Parent through each of its marriages. Each non-founder child with a positive
    ''' ID gets half of Parent.P, in P1 when Parent is a man and in P2 when a woman, and is then
    ''' processed the same way. A father with P 2 sets P1 to 1 on each of his children.
    ''' </summary>
    Private Sub CalculateP(ByVal Parent As Person)
        Dim Fmly As New Family
        Dim intKid As Integer
        Dim P As New Person
        Dim strFamily As String
        For Each strFamily In Parent.Marriages
            ' A "Not married." entry ends the walk for this parent.
            If strFamily = "Not married." Then Exit Sub
            ' A marriage key missing from colFamily is skipped by the empty Catch.
            Try
                Fmly = CType(colFamily.Item(strFamily), Family)
                For Each intKid In Fmly.Kids
                    If intKid > 0 Then
                        P = CType(colPeople.Item(intKid.ToString), Person)

                        ' Founders get no share from this parent.
                        If Not P.Founder Then
                            If Parent.Gender = Person.PersonGender.Male Then
                                P.P1 = Parent.P / 2
                            ElseIf Parent.Gender = Person.PersonGender.Female Then
                                P.P2 = Parent.P / 2
                            End If
                            CalculateP(P)
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
        Next

        If Not Fmly Is Nothing Then Fmly.Dispose()
        If Not P Is Nothing Then P.Dispose()
        If Not Parent Is Nothing Then Parent.Dispose()
    End Sub
    ''' <summary>
    ''' Undoes the single change recorded in JobDone and disables itself, so only one step can be
    ''' undone.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        btnDelete.Enabled = False

        Dim P As Person
        Dim strFamily() As String
        Dim Fmly As Family
        Dim g As Graphics
        Select Case JobDone
            Case FunctionDone.Child
                colPeople.Remove(strLastMan)
                Fmly = CType(colFamily.Item(strLastFamily), Family)
                Fmly.RemoveMe(strLastMan)
            Case FunctionDone.ConMarriage
                ' strLastFamily is "husband-wife"; each side drops the other from its partners
                ' before the family is removed.
                strFamily = strLastFamily.Split(CChar("-"))
                P = CType(colPeople.Item(strFamily(0)), Person)
                P.RemovePartner(CInt(strFamily(1)))
                P = CType(colPeople.Item(strFamily(1)), Person)
                P.RemovePartner(CInt(strFamily(0)))
                colFamily.Remove(strLastFamily)
                P.Dispose()
            Case FunctionDone.Marriage
                strFamily = strLastFamily.Split(CChar("-"))
                P = CType(colPeople.Item(strFamily(0)), Person)
                P.RemovePartner(CInt(strFamily(1)))
                ' A founder left with a single partner slot of 0 is removed from colPeople and
                ' from their place in the birth family.
                If P.Founder And P.GetPartners.GetUpperBound(0) = 0 And P.GetPartners(0) = 0 Then
                    Fmly = CType(colFamily.Item(P.LivingWith), Family)
                    Fmly.RemoveMe(strFamily(0))
                    colPeople.Remove(P.ID.ToString)
                End If
                P = CType(colPeople.Item(strFamily(1)), Person)
                P.RemovePartner(CInt(strFamily(0)))
                If P.Founder And P.GetPartners.GetUpperBound(0) = 0 And P.GetPartners(0) = 0 Then
                    Fmly = CType(colFamily.Item(P.LivingWith), Family)
                    Fmly.RemoveMe(strFamily(1))
                    colPeople.Remove(P.ID.ToString)
                End If
                colFamily.Remove(strLastFamily)
                P.Dispose()
            Case FunctionDone.NewFamily
                ' Both people of a new family were created for it, so both are removed without
                ' checks.
                strFamily = strLastFamily.Split(CChar("-"))
                P = CType(colPeople.Item(strFamily(0)), Person)
                P.RemovePartner(CInt(strFamily(1)))
                Fmly = CType(colFamily.Item(P.LivingWith), Family)
                Fmly.RemoveMe(strFamily(0))
                colPeople.Remove(P.ID.ToString)
                P = CType(colPeople.Item(strFamily(1)), Person)
                P.RemovePartner(CInt(strFamily(0)))
                Fmly = CType(colFamily.Item(P.LivingWith), Family)
                Fmly.RemoveMe(strFamily(1))
                colPeople.Remove(P.ID.ToString)
                colFamily.Remove(strLastFamily)
                P.Dispose()
        End Select
        ResetForm()
        ResetCombo()
        ResetFamily()
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)
        DrawFamilies(g, pPedigree.BackColor)
        pPedigree.Image = btm
    End Sub

    ''' <summary>
    ''' Yes raises frmpedclosing before the form closes, and Cancel keeps it open; the prompt is
    ''' skipped when a menu item has already chosen.
    ''' </summary>
    Private Sub Pedigree_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If bClose Then Exit Sub
        Select Case MsgBox("Do you want to save the family data?", MsgBoxStyle.YesNoCancel, "save Data?")
            Case MsgBoxResult.No
                Exit Sub
            Case MsgBoxResult.Yes
                RaiseEvent frmpedclosing(colPeople, iFamilyID)
            Case MsgBoxResult.Cancel
                e.Cancel = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Opens the remarriage dialog listing non-founders as first person and all men and women
    ''' except the root pair; its Couple event runs ThisCouple.
    ''' </summary>
    Private Sub rboReMarriage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rboReMarriage.CheckedChanged
        If Not rboReMarriage.Checked Then Exit Sub
        frmReMar = New frmReMarriage(True)
        Dim P As Person
        For Each P In colPeople
            With frmReMar
                If Not P.Founder Then .cboFirstPerson.Items.Add(P.ID)
                If P.Gender = Person.PersonGender.Male And P.ID <> 10000 Then
                    .cboHusband.Items.Add(P.ID)
                ElseIf P.Gender = Person.PersonGender.Female And P.ID <> 20000 Then
                    .cboWife.Items.Add(P.ID)
                End If
            End With
        Next
        AddHandler frmReMar.Couple, AddressOf Me.ThisCouple
        If frmReMar.ShowDialog() = DialogResult.Cancel Then
            bIgnore = True
        End If
        ResetForm()
    End Sub
    ''' <summary>
    ''' Handles a couple chosen in the remarriage dialog or during loading. An ID of "0" on one side
    ''' creates a new founder married to the other. Otherwise the pair is joined through ConSang,
    ''' unless P.Marriages already holds "husband-wife". Silent suppresses both the message and the
    ''' cboParents refresh, and a silent repeat still reaches ConSang.
    ''' </summary>
    Public Sub ThisCouple(ByVal Husband As String, ByVal Wife As String, ByVal Ignore As Boolean, ByVal Silent As Boolean)
        If Ignore Then Exit Sub
        If Husband = "0" Then
            ADDPerson(Person.PersonGender.Male, True, "", CInt(Wife))
        ElseIf Wife = "0" Then
            ADDPerson(Person.PersonGender.Female, True, "", CInt(Husband))
        Else
            Dim P As Person = CType(colPeople.Item(Husband), Person)
            Dim Str As String
            Dim Marriage As String
            For Each Marriage In P.Marriages
                Str = ":" & Marriage & ":"
                If Str = ":" & Husband & "-" & Wife & ":" Then
                    If Not Silent Then
                        MsgBox("These people are already married.", MsgBoxStyle.Information, "Married couple.")
                        Exit Sub
                    End If
                End If
            Next
            Me.ConSang(CInt(Husband), CInt(Wife))
        End If
        If Not Silent Then ResetFamily()


    End Sub

    ''' <summary>
    ''' Hands the people back and closes without the save prompt.
    ''' </summary>
    Private Sub mniSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniSave.Click
        bClose = True
        RaiseEvent frmpedclosing(colPeople, iFamilyID)
        Me.Close()
    End Sub

    Private Sub mniDiscard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDiscard.Click
        bClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared handler for the display menu: checks only the clicked item, picks ShowDraw by its
    ''' text and redraws; a text not listed leaves ShowDraw as it was.
    ''' </summary>
    Private Sub StatsDisply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCarrier.Click, mniAffectedAndCarrier.Click, mniAffected.Click, mniNeither.Click, mniBoth.Click
        Dim G As Graphics
        Dim myItem As MenuItem
        For Each myItem In CType(sender, MenuItem).Parent.MenuItems()
            myItem.Checked = False
        Next
        CType(sender, MenuItem).Checked = True
        Select Case CType(sender, MenuItem).Text
            Case "Affected"
                ShowDraw = Person.DrawWhat.Homo
            Case "Carrier"
                ShowDraw = Person.DrawWhat.Hetero
            Case "Affected or carrier"
                ShowDraw = Person.DrawWhat.HomoAndHetero
            Case "Affected and carrier"
                ShowDraw = Person.DrawWhat.HomoOrHetero
            Case "None"
                ShowDraw = Person.DrawWhat.None
        End Select
        btm = New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        G = Graphics.FromImage(btm)
        DrawFamilies(G, pPedigree.BackColor)
        pPedigree.Image = btm
    End Sub

    ''' <summary>
    ''' Saves the chart as an image drawn on a white 24-bit bitmap rather than the screen
    ''' background. A cancelled or empty file name returns early, and any failure while drawing or
    ''' saving is swallowed.
    ''' </summary>
    Private Sub muiImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muiImage.Click
        Dim strFileName As String = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save pedigree as?", "PNG file. (*.png)|*.png")
        Dim br As New SolidBrush(Color.White)
        Try
            If strFileName = "Cancel" Or strFileName = "" Then Exit Sub
            Dim bm As New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim g As Graphics = Graphics.FromImage(bm)
            g.FillRectangle(br, 0, 0, bm.Width, bm.Height)
            DrawFamilies(g, Color.White)
            bm.Save(strFileName)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Makes the two label items exclusive and redraws with the new bID.
    ''' </summary>
    Private Sub mniPatientLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniPatientID.Click, mniPatientNames.Click
        mniPatientNames.Checked = False
        mniPatientID.Checked = False
        CType(sender, MenuItem).Checked = True
        bID = mniPatientID.Checked
        Dim bm As New Bitmap(pPedigree.Width, pPedigree.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(bm)
        DrawFamilies(G, pPedigree.BackColor)
        pPedigree.Image = bm
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

    End Sub
End Class
