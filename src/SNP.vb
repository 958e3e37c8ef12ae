''' <summary>
''' Keeps the genotype calls for one genetic marker across patients and turns them into family
''' summaries, tab-separated text and coloured line segments. Small holder classes sit beside it for
''' line endpoints, a point path and a keyed position. Each SNP stores a code from 0 to 4 per
''' patient in a Collection keyed by the patient ID as text: 0 and 4 are no calls, 1 and 2 are the
''' two homozygous calls and 3 is heterozygous. It also keeps a tally per code for affected and for
''' unaffected patients, updated as patients are added, changed or deleted. Only SetStatus and
''' PushStatus fill the ordered family arrays, so one of them must run before DrawLine,
''' DrawHeteroLine, Runlength or the array properties. SetStatus and Runlength carry counters from
''' one marker to the next in arrays the caller owns, so the order in which markers are passed sets
''' the run lengths.
''' </summary>
Public Class LineCoords

    ''' <summary>
    ''' pMiddle is only scratch space, rewritten by each read of MiddleX or MiddleY.
    ''' </summary>
    Private pTop As Point
    Private pBottum As Point
    Private pMiddle As Point

    Public Property TopX() As Integer
        Get
            Return pTop.X
        End Get
        Set(ByVal Value As Integer)
            pTop.X = Value
        End Set
    End Property

    Public Property TopY() As Integer
        Get
            Return pTop.Y
        End Get
        Set(ByVal Value As Integer)
            pTop.Y = Value
        End Set
    End Property

    Public ReadOnly Property MiddleY() As Integer
        Get
            ' Recomputed on every read from the current endpoints. The half is a Double rounded
            ' back to Integer with banker's rounding, so top 10 and bottom 3 give 10 - 3.5 = 6.5,
            ' stored as 6.
            pMiddle.Y = pTop.Y - ((pTop.Y - pBottum.Y) / 2)
            Return pMiddle.Y
        End Get
    End Property

    Public ReadOnly Property MiddleX() As Integer
        Get
            ' Same rule on the X axis, so the value follows any later change to TopX or BottumX.
            pMiddle.X = pTop.X - ((pTop.X - pBottum.X) / 2)
            Return pMiddle.X
        End Get
    End Property

    Public Property BottumX() As Integer
        Get
            Return pBottum.X
        End Get
        Set(ByVal Value As Integer)
            pBottum.X = Value
        End Set
    End Property


    Public Property BottumY() As Integer
        Get
            Return pBottum.Y
        End Get
        Set(ByVal Value As Integer)
            pBottum.Y = Value
        End Set
    End Property

End Class

Public Class DrawPoints
    '/ A group is selected and drop down, and this 
    '/ class is used for displaying the line between 
    '/ the selected group marker and the common group ancestor

    Private intXY(0) As Point

    Private blnSolved As Boolean

    Private pTarget As Person

    Private pGoal As Point

    Public ReadOnly Property LastP() As Point
        Get
            ' Needs at least one element; a new instance starts with one default point at index 0.
            Return intXY(intXY.GetUpperBound(0))
        End Get
    End Property

    Public Property P() As Point()
        Get
            Return intXY
        End Get
        Set(ByVal Value As Point())
            ' Arrays are reference types, so the caller's array itself is held and later edits to
            ' it show through here.
            intXY = Value
        End Set
    End Property

    Public Property Target() As Person
        Get
            Return pTarget
        End Get
        Set(ByVal Value As Person)
            pTarget = Value
        End Set
    End Property

    Public Property Solved() As Boolean
        Get
            Return blnSolved
        End Get
        Set(ByVal Value As Boolean)
            blnSolved = Value
        End Set
    End Property

    Public Function Test() As Boolean
        Dim I As Integer
        I = intXY.GetUpperBound(0)

        ' Only compares once there are three or more points (upper bound 2 or more). It returns
        ' False when the last two points are equal, e.g. (0,0),(5,5),(5,5), and True otherwise,
        ' including for paths of one or two points.
        If I > 1 Then
            If intXY(I).X = intXY(I - 1).X And intXY(I).Y = intXY(I - 1).Y Then
                Return False
            Else : Return True
            End If
        Else : Return True
        End If
    End Function

End Class

Public Class ConSangParentLine
    Private strKey As String
    Private iTop, iLeft As Integer

    Public Property Key() As String
        Get
            Return strKey
        End Get
        Set(ByVal Value As String)
            strKey = Value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return iLeft
        End Get
        Set(ByVal Value As Integer)
            iLeft = Value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return iTop
        End Get
        Set(ByVal Value As Integer)
            iTop = Value
        End Set
    End Property

End Class

Public Class SNP
    ''' <summary>
    ''' Aberrant is set when a patient arrives with a different position; Missing is set whenever a
    ''' no call is added and no method in this class clears it; HomoC and HomoAny are recomputed by
    ''' SetStatus.
    ''' </summary>
    Private Aberrant, Missing, HomoC, HomoAny, bAffected As Boolean

    Private RS, SNP_A As String

    Private aGenotypes, uGenotypes As String

    ''' <summary>
    ''' Genotype codes in family order (0 where a patient had no entry), filled by SetStatus or
    ''' PushStatus and read by index in DrawLine and Runlength.
    ''' </summary>
    Private AffResult(), UnAffResult() As Integer

    ''' <summary>
    ''' Copies of LastCount(0) and LastCount(1) after the last SetStatus, exposed as CommonRun and
    ''' HomozygousRun.
    ''' </summary>
    Private BlueCount, RedCount As Integer

    Private iPlace As Integer

    Private cM_Dist As Double

    Private Stats As Single

    ''' <summary>
    ''' Values are Byte codes keyed by patient ID text; Collection.Add throws on a key that already
    ''' exists, which is why several methods test Contains first.
    ''' </summary>
    Private result As New Collection

    ''' <summary>
    ''' Either 1 or 2: the homozygous code DrawLine paints with the common pen, and the other code
    ''' with the rare pen.
    ''' </summary>
    Private Common, Rare As Integer

    ''' <summary>
    ''' XLS writes chromosome 23 as "X".
    ''' </summary>
    Private Chr_Name, Mb_Dist As Integer

    'for the genotype counts
    Private AffNosGenotype(4), UnAffNosGenotype(4) As Integer

    Private _Type As frmMapMaker.MarkerType

    ''' <summary>
    ''' Snapshot of each patient's run length from the last Runlength call, affected patients first
    ''' and unaffected after them.
    ''' </summary>
    Private SNP_Run() As Integer

    ''' <summary>
    ''' Builds a marker with no genotypes: type Microsatellite, empty SNP_A, and all tallies at
    ''' zero.
    ''' </summary>
    Sub New(ByVal RS_Name As String, ByVal Chromosome As Integer, ByVal MBDist As Integer, ByVal cMDist As Double)
        'for supposed marker with no info for any patient i.e. "--"

        'and at beginning..
        'when no info polymorphic present in file
        'sets type of marker
        RS = RS_Name.ToUpper
        SNP_A = ""

        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist
        _Type = frmMapMaker.MarkerType.Microsatellite
    End Sub

    Sub New(ByVal RS_Name As String, ByVal SNP_A_Name As String, ByVal PatientID As Integer, ByVal Genotype As Byte, ByVal Chromosome As Integer, ByVal MBDist As Integer, ByVal cMDist As Double, ByVal Affected As Boolean)
        'when given single patient
        'sets SNP etc
        'sets type of marker

        If Genotype > 4 Then Genotype = 0
        ' Codes above 4 were already changed to 0, since the tally arrays only have indexes 0 to
        ' 4.
        RS = RS_Name.ToUpper
        SNP_A = SNP_A_Name.ToUpper
        _Type = frmMapMaker.MarkerType.SNP
        result.Add(Genotype, PatientID.ToString)
        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist
        If Affected = True Then
            AffNosGenotype(Genotype) += 1
        Else : UnAffNosGenotype(Genotype) += 1
        End If

        ' Both no-call codes set Missing.
        If Genotype = 4 Or Genotype = 0 Then 'nocall
            Missing = True
        End If
    End Sub

    ''' <summary>
    ''' The String arguments are converted implicitly when assigned, so non-numeric text throws at
    ''' that assignment.
    ''' </summary>
    Sub New(ByVal RS_Name As String, ByVal Chromosome As String, ByVal MBDist As String, ByVal cMDist As String)
        'for supposed marker with no info for any patient i.e. "--"

        'and at beginning..
        'when no info polymorphic present in file
        'sets type of marker
        RS = RS_Name.ToUpper
        SNP_A = ""

        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist
        _Type = frmMapMaker.MarkerType.Microsatellite
    End Sub

    Sub New(ByVal RS_Name As String, ByVal SNP_A_Name As String, ByVal PatientID() As String, ByVal Genotype() As String, ByVal Chromosome As String, ByVal MBDist As String, ByVal cMDist As String, ByVal Affected() As Boolean)
        'when given single patient
        'sets SNP etc
        'sets type of marker

        Dim I As Integer
        ' Genotype and Affected must be at least as long as PatientID, and the IDs must be
        ' distinct or Collection.Add throws partway through.
        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist
        RS = RS_Name.ToUpper
        SNP_A = SNP_A_Name.ToUpper
        _Type = frmMapMaker.MarkerType.SNP
        For I = 0 To PatientID.GetUpperBound(0)
            ' Unlike the Byte overloads, nothing clamps here: each genotype string is used
            ' directly as a tally index, so it must be "0" to "4".
            result.Add(CByte(Genotype(I)), PatientID(I))
            If Affected(I) = True Then
                AffNosGenotype(Genotype(I)) += 1
            Else : UnAffNosGenotype(Genotype(I)) += 1
            End If

            If Genotype(I) = "4" Or Genotype(I) = "0" Then 'nocall
                Missing = True
            End If
        Next I
    End Sub

    ''' <summary>
    ''' A new patient has been found, update the information appropriately
    ''' </summary>
    ''' <param name="Genotype"></param>
    ''' <param name="PatientID"></param>
    ''' <param name="Affected"></param>
    ''' <remarks>No checks on chromosome,Mb and cM distances</remarks>
    Public Sub NewPatient(ByVal Genotype As Byte, ByVal PatientID As Integer, ByVal Affected As Boolean)
        If Genotype > 4 Then Genotype = 0
        ' There is no duplicate check, so an ID already present throws from Collection.Add before
        ' any tally changes.
        result.Add(Genotype, PatientID.ToString)
        If Affected = True Then
            AffNosGenotype(Genotype) += 1
        Else : UnAffNosGenotype(Genotype) += 1
        End If
        If Genotype = 4 OrElse Genotype = 0 Then 'nocall
            Missing = True
        End If
    End Sub

    ''' <summary>
    ''' A new patient has been found, update the information appropriately
    ''' </summary>
    ''' <param name="Genotype"></param>
    ''' <param name="PatientID"></param>
    ''' <param name="Affected"></param>
    ''' <remarks>Checks all chromosome,Mb and cM distances to ensure they are aligned</remarks>
    Public Sub NewPatient(ByVal Genotype As Byte, ByVal Chromosome As Integer, ByVal PatientID As Integer, ByVal MBDist As Integer, ByVal cMDist As Double, ByVal Affected As Boolean)
        If Genotype > 4 Then Genotype = 0
        ' A duplicate ID is skipped and keeps its first code and tallies, but the no-call check
        ' below still runs for it.
        If Not result.Contains(PatientID.ToString) Then
            result.Add(Genotype, PatientID.ToString)
            If Affected = True Then
                AffNosGenotype(Genotype) += 1
            Else : UnAffNosGenotype(Genotype) += 1
            End If
            ' Any difference in chromosome, Mb or cM from the values given at construction marks
            ' the marker Aberrant, though the patient is still stored.
            If Chromosome <> Chr_Name Or MBDist <> Mb_Dist Or cMDist <> cM_Dist Then
                Aberrant = True
            End If
        End If
        If Genotype = 4 OrElse Genotype = 0 Then 'nocall
            Missing = True
        End If
    End Sub

    Public Sub Added(ByVal PatientID As Integer, ByVal Affected As Boolean)
        '/ sets brand new patient

        If Not result.Contains(PatientID.ToString) Then
            ' The placeholder code 0 is counted as a no call, both in the tally and in Missing.
            result.Add(0, PatientID.ToString)
            If Affected Then
                AffNosGenotype(0) += 1
            Else : UnAffNosGenotype(0) += 1
            End If
            Missing = True
        End If
    End Sub

    Public Sub Added(ByVal PatientID As Integer, ByVal Genotype As Byte, ByVal Affected As Boolean)
        '/ sets brand new patient

        If Genotype > 4 Then Genotype = 0
        If Not result.Contains(PatientID.ToString) Then
            result.Add(Genotype, PatientID.ToString)
            If Affected Then
                AffNosGenotype(Genotype) += 1
            Else : UnAffNosGenotype(Genotype) += 1
            End If
            If Genotype = 4 OrElse Genotype = 0 Then 'nocall
                Missing = True
            End If
        End If

    End Sub

    Public Sub UpdateGenotype(ByVal PatientID As Integer, ByVal Genotype As Byte, ByVal OldAffected As Boolean, ByVal NowAffected As Boolean)
        If Genotype > 4 Then Genotype = 0
        ' The old code's tally is lowered in the group given by OldAffected, then the entry is
        ' replaced. An absent patient is simply added. Missing is not updated here.
        If result.Contains(PatientID.ToString) Then

            'Updates a patients genotype
            If OldAffected = True Then
                AffNosGenotype(result.Item(PatientID.ToString)) -= 1
            Else : UnAffNosGenotype(result.Item(PatientID.ToString)) -= 1
            End If
            result.Remove(PatientID.ToString)
        End If
        result.Add(Genotype, PatientID.ToString)
        If NowAffected = True Then
            AffNosGenotype(Genotype) += 1
        Else : UnAffNosGenotype(Genotype) += 1
        End If

    End Sub

    Public Sub DeleteGenotype(ByVal PatientID As Integer, ByVal Affected As Boolean)
        If result.Contains(PatientID.ToString) = True Then
            If Affected = True Then
                ' Affected must match the group the patient was counted under, otherwise the other
                ' group's tally drops and can go below zero.
                AffNosGenotype(result.Item(PatientID.ToString)) -= 1
            Else : UnAffNosGenotype(result.Item(PatientID.ToString)) -= 1
            End If
            result.Remove(PatientID.ToString)
        End If
    End Sub

    Public Function SetStatus(ByVal Nos_Affected As Integer, ByVal Nos_UnAffected As Integer, ByVal Affecteds() As Integer, ByVal UnAffecteds() As Integer, ByVal LastCount() As Integer) As Integer()
        '/ gets the whole family genotypes, and need to 
        '/ export them in the correct order

        ReDim AffResult(Nos_Affected - 1)
        ' Both arrays are freshly sized with every slot at 0, so a patient without an entry stays
        ' 0. A count of 0 gives an empty array with upper bound -1.
        ReDim UnAffResult(Nos_UnAffected - 1)

        Dim I, Blues, Reds As Integer

        ' Both strings are rebuilt on each call, with a tab before every entry.
        aGenotypes = ""
        uGenotypes = ""

        ' HomoAny starts True and only a heterozygous affected patient clears it; codes 0 and 4
        ' leave it as it is.
        HomoAny = True
        HomoC = False

        For I = 0 To Nos_Affected - 1
            'populates both the Affeced and Unaffected arrays
            If result.Contains(Affecteds(I).ToString) = True Then
                AffResult(I) = result.Item(Affecteds(I).ToString)
                aGenotypes = aGenotypes & vbTab & AffResult(I)
                If AffResult(I) = 1 Then
                    Blues += 1
                ElseIf AffResult(I) = 2 Then
                    Reds += 1
                ElseIf AffResult(I) = 3 Then
                    HomoAny = False
                End If
            Else : aGenotypes &= vbTab & "--"
                ' Absent affected patients are given code 0 so later lookups by Homozygous, NoCall
                ' or HomozygousGroups find an entry.
                result.Add(0, Affecteds(I).ToString)
            End If
        Next I

        If HomoAny = True Then
            ' All affected calls share one homozygous code, so both runs grow. For example,
            ' affected 1,1,0 gives Blues 2, Reds 0, and LastCount {3,5} becomes {4,6}. With no
            ' homozygous calls at all, both counts are zero and this branch is also taken.
            If Blues = 0 OrElse Reds = 0 Then
                'Include the HomoC result in the Homo any result
                HomoC = True
                LastCount(1) += 1
                LastCount(0) += 1
                ' Jumps past the next block, which would otherwise reset LastCount(0) to zero.
                GoTo Unaffect
            End If
        End If

        ' With both homozygous codes present, only the any-genotype run grows: affected 1,2 turns
        ' {3,5} into {0,6}. A heterozygous patient resets both runs to {0,0}.
        If HomoAny = True Then
            LastCount(1) += 1
            LastCount(0) = 0
        Else
            LastCount(1) = 0
            LastCount(0) = 0
        End If

Unaffect:

        'sets common and rare genotypes for the family
        If Blues >= Reds Then
            Common = 1
            Rare = 2
        Else
            Common = 2
            Rare = 1
        End If

        For I = 0 To Nos_UnAffected - 1
            If result.Contains(UnAffecteds(I).ToString) = True Then
                UnAffResult(I) = result.Item(UnAffecteds(I).ToString)
                uGenotypes &= vbTab & UnAffResult(I)
            Else : result.Add(0, UnAffecteds(I).ToString)
                uGenotypes &= vbTab & "--"
            End If
        Next I

        'turns all the ints into genotypes ready to copy into excel etc
        If aGenotypes <> "" Then aGenotypes = aGenotypes.Replace("0", "--").Replace("1", "AA").Replace("2", "BB").Replace("3", "ab").Replace("4", "NC")
        If uGenotypes <> "" Then uGenotypes = uGenotypes.Replace("0", "--").Replace("1", "AA").Replace("2", "BB").Replace("3", "ab").Replace("4", "NC")

        BlueCount = LastCount(0)
        RedCount = LastCount(1)

        ' Returns the caller's own array, already changed in place.
        Return LastCount

    End Function

    Public Sub PushStatus(ByVal mResult As Collection, ByVal MAffresult() As Integer, ByVal MUnAffresult() As Integer, ByVal MaGenotypes As String, ByVal MuGenotypes As String, ByVal mHomoC As Boolean, ByVal mHomoAny As Boolean, ByVal mBlueCount As Integer, ByVal mRedCount As Integer)

        ' The caller's collection and arrays are held as they are, not copied. Common is fixed at
        ' 1 because no counts are available to choose it.
        result = mResult
        AffResult = MAffresult
        UnAffResult = MUnAffresult
        aGenotypes = MaGenotypes
        uGenotypes = MuGenotypes
        HomoAny = mHomoAny
        HomoC = mHomoC
        BlueCount = mBlueCount
        RedCount = mRedCount
        Common = 1
        Rare = 2

    End Sub

    Public Function Quota(ByVal Info(,) As Integer) As Integer(,)
        '/ returns the nos that can be evaluated as heterozygous, nocall, common homo, 
        '/ unevaludateable for being part of a family

        'Heterozygous = 0, NC = 1, non-evaludateable = 3

        Dim I As Integer
        ' Each row holds a patient ID in column 2 and counters in columns 0, 1 and 3. Info is
        ' changed in place and also returned.
        For I = 0 To Info.GetUpperBound(0)
            If result.Contains(Info(I, 2).ToString) Then
                ' Codes 1 and 2 add to no counter; code 0 and absent patients both count as not
                ' evaluable.
                Select Case CInt(result.Item(Info(I, 2).ToString))
                    Case 0
                        Info(I, 3) += 1
                    Case 3
                        Info(I, 0) += 1
                    Case 4
                        Info(I, 1) += 1
                    Case 1, 2
                End Select
            Else : Info(I, 3) += 1
            End If
        Next I

        Return Info
    End Function

    Public Overridable Function Export(ByVal IDs() As String) As String
        '/ creates the string/tsv line for exporting the information 
        '/ for this SNP for each patient (family members only)

        Dim I As Integer
        Dim strReturn As String

        ' The line starts with "#" and the marker's name, SNP name, chromosome, Mb and cM, then
        ' one code per requested ID.
        strReturn = "#" & RS & vbTab & SNP_A & vbTab & Chr_Name.ToString & vbTab & Mb_Dist.ToString & vbTab & cM_Dist.ToString

        For I = 0 To IDs.GetUpperBound(0)
            If result.Contains(IDs(I)) = True Then
                ' Absent IDs are written as "0", the same as a stored no-call code 0.
                strReturn &= vbTab & CInt(result.Item(IDs(I))).ToString
            Else
                strReturn &= vbTab & "0"
            End If
        Next I


        Return strReturn

    End Function

    Public Function Heterozygous(ByVal PatientID As String) As Boolean
        '/ returns if a patient is heterozygous

        If result.Contains(PatientID) Then
            ' An absent patient gives False instead of throwing.
            If CInt(result.Item(PatientID)) = 3 Then
                Return True
            Else : Return False
            End If
        Else : Return False
        End If

    End Function

    ''' <summary>
    ''' Only code 4 returns True, so a stored 0 gives False. The ID must be present, because
    ''' Collection.Item throws for an unknown key.
    ''' </summary>
    Public Function NoCall(ByVal PatientID As String) As Boolean
        '/ returns if the patient is a no call

        If CInt(result.Item(PatientID)) = 4 Then
            Return True
        Else : Return False
        End If
    End Function

    ''' <summary>
    ''' True only for codes 1 and 2. As in NoCall, the ID must be present in result.
    ''' </summary>
    Public Function Homozygous(ByVal PatientID As String) As Boolean
        '/ returns if the patient is homozygous

        Select Case CInt(result.Item(PatientID))
            Case 1, 2
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub SetToNOCall(ByVal patientID As String)
        '/ sets the genotype to notcall (used in kinship testing)

        result.Remove(patientID)
        ' Stores 0 rather than 4, so NoCall then returns False. The tallies are not changed.
        ' Remove throws if the ID is absent.
        result.Add(0, patientID)
    End Sub

    Public Function HomozygousGroups(ByVal GroupIDs() As String) As Boolean
        '/ returns if each family group is homozygous within themselves

        Dim J, K, Blues, Reds As Integer
        Dim strReturns() As String
        Dim strHomoCAny As String

        strHomoCAny = aGenotypes & " " & Mb_Dist.ToString

        For J = 0 To GroupIDs.GetUpperBound(0)
            ' Each group is a colon-separated list of IDs, and every ID must be in result, because
            ' Item is called without a Contains check.
            strReturns = GroupIDs(J).Split(":")
            For K = 0 To strReturns.GetUpperBound(0)
                Select Case CInt(result.Item(strReturns(K)))
                    Case 1
                        Blues += 1
                    Case 2
                        Reds += 1
                    Case 3
                        ' Any heterozygous member in any group fails the whole test at once.
                        Return False
                End Select
            Next K

            'if both blue & red then it isn't 
            If Blues > 0 AndAlso Reds > 0 Then
                Return False
            End If

            'if all individuals are nocall
            If Blues = 0 And Reds = 0 Then
                Blues = 1
            End If

            ' The counts are reset so each group is judged only on its own members.
            Blues = 0
            Reds = 0
        Next J

        'for an markers HOMOC/ANY

        If Not strHomoCAny.IndexOf("ab") = -1 Then
            J = 1
        End If

        Return True

    End Function

    Public Function HomozygousIndividuals(ByVal Group As String) As String
        '/ return the patients ID of those patients who are homozygous in a group

        Dim strReturn As String
        Dim strReturns() As String
        Dim patID As String

        ' The first character is dropped before splitting, so ":12:15:20" yields 12, 15 and 20.
        ' The result keeps the same leading-colon form, e.g. ":12:20" if 15 is heterozygous.
        strReturns = Group.Substring(1).Split(":")

        strReturn = ""

        For Each patID In strReturns
            '/ is the patient homozygous?

            If result.Contains(patID) Then
                ' Only code 3 is excluded, so no-call codes 0 and 4 are returned as well; IDs
                ' missing from result are left out.
                If Not CInt(result.Item(patID)) = 3 Then
                    strReturn &= ":" & patID
                End If
            End If

        Next patID

        Return strReturn

    End Function

    Public ReadOnly Property HomozygousCommon() As Boolean
        '/ Are the group homozygous together all for the COMMON genotype?

        Get
            'unable to return true if all nocall genotype
            Return HomoC
        End Get
    End Property

    Public ReadOnly Property CommonRun() As Integer
        Get
            Return BlueCount
        End Get
    End Property

    Public ReadOnly Property HomozygousAny() As Boolean
        '/ are the group homozygous together for any genotype

        Get
            Return HomoAny
        End Get
    End Property

    Public ReadOnly Property HomozygousRun() As Integer
        Get
            Return RedCount
        End Get
    End Property

    Public ReadOnly Property AffectedGenotype() As String
        '/ used to raise error messages

        Get
            Return aGenotypes
        End Get
    End Property

    Public ReadOnly Property UnAffectedGenotype() As String
        '/ used to raise error messages

        Get
            Return uGenotypes
        End Get
    End Property

    Public Sub DrawLine(ByVal g As Graphics, ByVal intPixel As Integer, ByVal Mb As Boolean, ByVal Average As Integer, ByVal pCommon As Pen, ByVal pRare As Pen, ByVal pHetero As Pen, ByVal pNoCall As Pen, ByVal IncludeNoCall As Boolean)
        '/ creates the coloured line for this SNP

        Dim I, intStart As Integer

        ' Each patient gets a horizontal segment Average pixels wide at height intPixel, starting
        ' at x 20. With Average 5 and three affected patients, they cover 20 to 35 and the
        ' unaffected block starts at 55.
        intStart = 20

        '/ affected region first

        For I = 0 To AffResult.GetUpperBound(0)
            ' Code 0 draws nothing and code 4 draws only with IncludeNoCall, but intStart still
            ' advances, so every patient keeps their column.
            Select Case AffResult(I)
                Case 1
                    If Common = 1 Then
                        g.DrawLine(pCommon, intStart, intPixel, intStart + Average, intPixel)
                    Else
                        g.DrawLine(pRare, intStart, intPixel, intStart + Average, intPixel)
                    End If
                Case 2
                    If Common = 1 Then
                        g.DrawLine(pRare, intStart, intPixel, intStart + Average, intPixel)
                    Else
                        g.DrawLine(pCommon, intStart, intPixel, intStart + Average, intPixel)
                    End If
                Case 3
                    g.DrawLine(pHetero, intStart, intPixel, intStart + Average, intPixel)
                Case 4
                    If IncludeNoCall Then
                        g.DrawLine(pNoCall, intStart, intPixel, intStart + Average, intPixel)
                    End If
            End Select
            intStart = intStart + Average
        Next I

        ' A 20-pixel gap separates the affected block from the unaffected block.
        intStart += 20

        '/ unaffected next

        For I = 0 To UnAffResult.GetUpperBound(0)
            Select Case UnAffResult(I)
                Case 1
                    If Common = 1 Then
                        g.DrawLine(pCommon, intStart, intPixel, intStart + Average, intPixel)
                    Else
                        g.DrawLine(pRare, intStart, intPixel, intStart + Average, intPixel)
                    End If
                Case 2
                    If Common = 1 Then
                        g.DrawLine(pRare, intStart, intPixel, intStart + Average, intPixel)
                    Else
                        g.DrawLine(pCommon, intStart, intPixel, intStart + Average, intPixel)
                    End If
                Case 3
                    g.DrawLine(pHetero, intStart, intPixel, intStart + Average, intPixel)
                Case 4
                    If IncludeNoCall Then
                        g.DrawLine(pNoCall, intStart, intPixel, intStart + Average, intPixel)
                    End If
            End Select
            intStart = intStart + Average
        Next I


    End Sub

    ReadOnly Property GetAffectedGenotypes() As Integer()
        Get
            Return AffResult
        End Get
    End Property

    ReadOnly Property GetUnAffectedGenotypes() As Integer()
        Get
            Return UnAffResult
        End Get
    End Property

    Public Sub DrawHeteroLine(ByVal g As Graphics, ByVal intPixel As Integer, ByVal Mb As Boolean, ByVal Average As Integer, ByVal pHetero As Pen)
        '/ used to draw heterozygous marker lines only - only a slight                      'problem (if at 0.1mb interval)
        '/ for kinship sorting

        Dim I, intStart As Integer

        intStart = 20

        '/ affected region first

        For I = 0 To AffResult.GetUpperBound(0)
            ' Uses the same column layout as DrawLine, so these segments line up with the full
            ' coloured lines.
            If AffResult(I) = 3 Then
                g.DrawLine(pHetero, intStart, intPixel, intStart + Average, intPixel)
            End If
            intStart = intStart + Average
        Next I

        intStart += 20

        '/ unaffected next

        For I = 0 To UnAffResult.GetUpperBound(0)
            If UnAffResult(I) = 3 Then
                g.DrawLine(pHetero, intStart, intPixel, intStart + Average, intPixel)
            End If
            intStart = intStart + Average
        Next I

    End Sub

    Public ReadOnly Property RS_Name() As String
        Get
            Return RS
        End Get
    End Property

    Public ReadOnly Property Mb_Distance() As Integer
        Get
            Return Mb_Dist
        End Get
    End Property

    Public ReadOnly Property cM_Distance() As Double
        Get
            Return cM_Dist
        End Get
    End Property

    Public ReadOnly Property UnAffectedGenotypeCounts() As Integer()
        '/ used to calculate the poly status of SNPs

        Get
            ' Returns the array itself, so a caller's changes alter the stored tallies.
            Return UnAffNosGenotype
        End Get
    End Property

    Public ReadOnly Property AffectedGenotypeCounts() As Integer()
        '/ used to calculate the poly status of SNPs

        Get
            Return AffNosGenotype
        End Get
    End Property

    'For Allegro & GenHunter exporting
    Public Property Place() As Integer
        Get
            Return iPlace
        End Get
        Set(ByVal Value As Integer)
            iPlace = Value
        End Set
    End Property

    Public ReadOnly Property AberrantSNP() As Boolean
        Get
            Return Missing
        End Get
    End Property

    Public Overridable Function XLS(ByVal PatientID As String) As String
        '/ returns the geontypes for this SNP in VB. format for pasting
        '/ into Excel

        Dim strReturn As String
        Dim strArray() As String
        strReturn = ""

        If result.Contains(PatientID) Then
            Select Case CInt(result.Item(PatientID))
                Case 1
                    strReturn = "AA"
                Case 2
                    strReturn = "BB"
                Case 3
                    strReturn = "AB"
                Case 0, 4
                    strReturn &= "NoCall"
                Case Else
            End Select
        Else : strReturn = "NoCall"
        End If

        ' Chromosome 23 is written as "X"; the fields come out in the order place, marker name,
        ' SNP name, chromosome, Mb, cM, genotype.
        If Chr_Name = 23 Then
            strArray = {iPlace.ToString, vbTab, RS, vbTab, SNP_A, vbTab, "X", vbTab, Mb_Dist, vbTab, cM_Dist, vbTab, strReturn}
        Else
            strArray = {iPlace.ToString, vbTab, RS, vbTab, SNP_A, vbTab, Chr_Name.ToString, vbTab, Mb_Dist, vbTab, cM_Dist, vbTab, strReturn}
        End If
        strReturn = String.Concat(strArray)
        Return strReturn

    End Function

    ReadOnly Property Type() As frmMapMaker.MarkerType
        Get
            Return _Type
        End Get
    End Property

    Public Sub UpdatePlace(ByVal Chromosome As String, ByVal Mb As String, ByVal cM As String)
        '/ new for SOLAR maps

        Try
            Chr_Name = Chromosome
            ' A failed conversion is caught and ignored, so fields assigned before it keep their
            ' new values and those after keep their old ones.
            Mb_Dist = Mb
            cM_Dist = cM
        Catch ex As Exception

        End Try

    End Sub

    ReadOnly Property NumberOfGenotypes() As Integer
        Get
            ' The count includes the code-0 placeholders added by SetStatus and Added.
            Return If(result Is Nothing, 0, result.Count)
        End Get
    End Property

    'this SNP is a component for report 0A
    Public Function Runlength(ByVal CurrentRun() As Integer) As Integer()
        Dim I, N, K As Integer

        ' CurrentRun must have a slot for each affected patient followed by each unaffected
        ' patient, since unaffected slots are offset by the affected count.
        ReDim SNP_Run(CurrentRun.GetUpperBound(0))

        For I = 0 To AffResult.GetUpperBound(0)
            Select Case AffResult(I)
                'missing - nocall
                Case 0
                    ' Anything but a heterozygous call extends the run, e.g. slot 0 at 4 becomes 5
                    ' on a code 1 or 0, and drops to 0 on a code 3.
                    CurrentRun(I) += 1
                    SNP_Run(I) = CurrentRun(I)
                Case 3
                    CurrentRun(I) = 0
                    SNP_Run(I) = 0
                Case Else
                    CurrentRun(I) += 1
                    SNP_Run(I) = CurrentRun(I)
            End Select
        Next I

        N = AffResult.GetUpperBound(0) + 1
        For I = 0 To UnAffResult.GetUpperBound(0)
            Select Case UnAffResult(I)
                Case 0
                    ' For unaffected patients, code 0 copies the current run without adding to it.
                    SNP_Run(I + N) = CurrentRun(I + N)
                Case 3
                    CurrentRun(I + N) = 0
                    SNP_Run(I + N) = 0
                Case Else
                    CurrentRun(I + N) += 1
                    SNP_Run(I + N) = CurrentRun(I + N)
            End Select
        Next I

        ' Returns the caller's array, changed in place, ready to pass to the next marker.
        Runlength = CurrentRun

    End Function

    ReadOnly Property SNP_Runs() As Integer()
        Get
            Return SNP_Run
        End Get
    End Property

    ReadOnly Property Position() As Double
        Get
            ' Values above 200 are divided by one million, so 45000000 gives 45. Smaller values
            ' fall back to the cM distance.
            If Mb_Dist > 200 Then
                Return Mb_Dist / 1000000
            Else
                Return cM_Dist
            End If
        End Get
    End Property
End Class
