''' <summary>
''' Models one person in a pedigree chart: parent IDs, a signed list of partner IDs, gender,
''' affected and carrier status, screen position, and names or linked file paths. Callers set Size
''' or Scale first and then Left and Top, which also fix the ends of the short vertical spur above
''' the symbol. DrawMe then paints the square or circle once, and does nothing more until JustDrawn
''' is cleared. Partners live in iPartner, with a parallel bChildminder flag array and a Collection
''' of ConSangParentLine objects keyed by the signed partner ID as text; AddPartner, RemovePartner
''' and AddGhost keep these in step. P1 and P2 feed P, PHetero, PHomo and PHomoOrHetero, and DrawP
''' chooses which of those DrawMe prints under the symbol.
''' </summary>
Public Class Person
    Implements System.IDisposable

    ''' <summary>
    ''' When True, DrawMe writes the numeric ID inside the symbol; when False it writes FirstName
    ''' and LastName on two lines.
    ''' </summary>
    Dim bId As Boolean = True
    Dim bFounder As Boolean = True
    Dim iMother As Integer
    Dim strLivingWith As String
    Dim iFather As Integer
    ''' <summary>
    ''' Partner IDs, one per union; 0 marks an empty slot, and a negative ID marks a consanguineous
    ''' union. A person with no partners still has one slot holding 0.
    ''' </summary>
    Dim iPartner(0) As Integer
    Dim iGender As PersonGender = PersonGender.Male
    Dim bAffected As Boolean = False
    Dim bCarrier As Boolean = False
    ''' <summary>
    ''' Top-left corner of the symbol in drawing units; the Left and Top setters also derive the
    ''' spur coordinates.
    ''' </summary>
    Dim iLeft As Integer = 1
    Dim iTop As Integer = 1
    Dim iSize As Integer
    Dim bAlive As Boolean = True
    Dim iID As Integer
    Dim bJustDrawn As Boolean
    ''' <summary>
    ''' End points of the spur line DrawMe draws for non-founders, set only by the Left and Top
    ''' setters.
    ''' </summary>
    Dim X1Spur As Integer
    Dim X2Spur As Integer
    Dim Y1Spur As Integer
    Dim Y2Spur As Integer
    Dim sngScale As Single = 1
    Dim strFirst As String
    Dim strLast As String
    Dim strFile1 As String
    Dim strFile2 As String
    Dim strFamilies(0) As String
    Dim strMarriages(0) As String
    ''' <summary>
    ''' One flag per iPartner slot, kept at the same length by RemovePartner, AddGhost, AddPartner
    ''' and ChildCare.
    ''' </summary>
    Dim bChildminder(0) As Boolean
    Dim bUpdated As Boolean
    ''' <summary>
    ''' ConSangParentLine objects keyed by the signed partner ID as text, filled by AddPartner and
    ''' read by PseudoKid.
    ''' </summary>
    Dim colF As New Collection
    Dim DrawColor As String = "Black."
    ''' <summary>
    ''' sngP is the last value computed by P; sngP1 and sngP2 are the inputs set through P1 and P2.
    ''' </summary>
    Dim sngP As Single
    Dim sngP1 As Single
    Dim sngP2 As Single
    Dim bPChange As Boolean

    ''' <summary>
    ''' DrawMe draws a circle for Female and a square for Male. For ghost it draws only the spur and
    ''' any phase background.
    ''' </summary>
    Public Enum PersonGender
        Male = 2
        Female = 1
        ghost = 0
    End Enum
    ''' <summary>
    ''' Chooses which probability text DrawMe prints under the symbol.
    ''' </summary>
    Public Enum DrawWhat
        None = 0
        Hetero = 1
        Homo = 2
        HomoOrHetero = 3
        HomoAndHetero = 4
    End Enum

    Dim iDrawP As DrawWhat = DrawWhat.None

    ''' <summary>
    ''' Holds nothing to release; it only tells the garbage collector to skip finalization.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        System.GC.SuppressFinalize(Me)
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds a non-founder. The first ancestor entry is "father-mother", and both name fields
    ''' start as the ID text, which FullName and DrawMe read as "no real name set".
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Alive As Boolean, ByVal Affected As Boolean, ByVal Father As Integer, ByVal Mother As Integer, ByVal Partner As Integer, ByVal Gender As PersonGender, ByVal Size As Integer)
        bFounder = False
        iID = ID
        iMother = Mother
        iFather = Father
        bFounder = False
        iPartner(0) = Partner
        iGender = Gender
        bAffected = Affected
        iLeft = 1
        iTop = 1
        bAlive = Alive
        iSize = Size
        strFamilies(0) = iFather.ToString & "-" & iMother.ToString
        strFirst = ID.ToString
        strLast = ID.ToString
    End Sub
    ''' <summary>
    ''' Builds a founder: both parents are -1 and the first ancestor entry is "0-0". The Founder
    ''' argument is ignored and the flag is always set True.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Alive As Boolean, ByVal Affected As Boolean, ByVal Founder As Boolean, ByVal Partner As Integer, ByVal Gender As PersonGender, ByVal Size As Integer)
        bFounder = True
        iID = ID
        iMother = -1
        iFather = -1
        bFounder = True
        iPartner(0) = Partner
        iGender = Gender
        bAffected = Affected
        iLeft = 1
        iTop = 1
        bAlive = Alive
        iSize = Size
        strFamilies(0) = "0-0"
        strFirst = ID.ToString
        strLast = ID.ToString
    End Sub
    ''' <summary>
    ''' Compares only the first partner slot, as text, and clears it to 0 on a match; later partners
    ''' are left untouched.
    ''' </summary>
    Public Sub DeleteThem(ByVal strMan As String)
        If iPartner(0).ToString = strMan Then iPartner(0) = 0
    End Sub
    ''' <summary>
    ''' The first partner, kept signed: a negative value marks a consanguineous union.
    ''' </summary>
    ReadOnly Property Family() As Integer
        Get
            Family = iPartner(0)
        End Get
    End Property
    ReadOnly Property SpurX1() As Integer
        Get
            SpurX1 = X1Spur
        End Get
    End Property
    ReadOnly Property SpurX2() As Integer
        Get
            SpurX2 = X2Spur
        End Get
    End Property
    ReadOnly Property SpurY1() As Integer
        Get
            SpurY1 = Y1Spur
        End Get
    End Property
    ReadOnly Property SpurY2() As Integer
        Get
            SpurY2 = Y2Spur
        End Get
    End Property
    ''' <summary>
    ''' Setting Scale resizes the symbol from a 30-unit base, for example Scale 1.5 gives Size 45.
    ''' Spur coordinates are not refreshed, so Left must be set again afterwards.
    ''' </summary>
    Property Scale() As Single
        Get
            Scale = sngScale
        End Get
        Set(ByVal value As Single)
            sngScale = value
            iSize = 30 * sngScale
        End Set
    End Property
    Property Size() As Integer
        Get
            Size = iSize
        End Get
        Set(ByVal value As Integer)
            iSize = value
        End Set
    End Property
    ''' <summary>
    ''' The spur X sits at the horizontal centre of the symbol, so Size must already be final. For
    ''' example Left 100 and Size 30 give X1Spur = X2Spur = 115.
    ''' </summary>
    Property Left() As Integer
        Get
            Left = iLeft
        End Get
        Set(ByVal value As Integer)
            iLeft = value
            X1Spur = value + CInt(iSize / 2)
            X2Spur = X1Spur
        End Set
    End Property
    ''' <summary>
    ''' The spur runs from the top edge up 10 units; for example Top 200 gives Y1Spur 200 and Y2Spur
    ''' 190.
    ''' </summary>
    Property Top() As Integer
        Get
            Top = iTop
        End Get
        Set(ByVal value As Integer)
            iTop = value
            Y1Spur = value
            Y2Spur = value - 10
        End Set
    End Property
    ''' <summary>
    ''' Guard flag for DrawMe. Once it is True, later DrawMe calls return at once, so callers must
    ''' reset it to False before each full redraw.
    ''' </summary>
    Property JustDrawn() As Boolean
        Get
            JustDrawn = bJustDrawn
        End Get
        Set(ByVal value As Boolean)
            bJustDrawn = value
        End Set
    End Property
    Property ConsangColor() As String
        Get
            ConsangColor = DrawColor
        End Get
        Set(ByVal value As String)
            DrawColor = value
        End Set
    End Property
    Property LabelID() As Boolean
        Get
            LabelID = bId
        End Get
        Set(ByVal value As Boolean)
            bId = value
        End Set
    End Property
    Sub DrawMe(ByVal g As Graphics, ByVal Spur As Boolean)
        ' The single-line If sets the flag on the first call, so a person reached more than once
        ' while drawing is painted only once.
        If bJustDrawn Then Exit Sub Else : bJustDrawn = True
        ' Integer assignment rounds, so an odd Size such as 31 gives a half width of 16 under
        ' banker's rounding.
        Dim iHalfSize As Integer = iSize / 2
        Dim iPhaseSize As Integer
        Dim strFirstString As String = ""
        Dim strLastString As String = ""
        Dim strPhase As String = ""
        Dim strPhase2 As String = ""

        Dim MyBrush As New SolidBrush(Color.Black)
        Dim MyBrush2 As New SolidBrush(Color.White)
        Dim MyFont As New Font(FontFamily.GenericSansSerif, 8)
        ' Founders get no spur, and neither does anyone whose Father is 10000.
        If bFounder = False And iFather <> 10000 Then
            g.DrawLine(System.Drawing.Pens.Black, SpurX1, SpurY1, SpurX2, SpurY2)
        End If

        ' HomoAndHetero prints PHomoOrHetero, and HomoOrHetero prints PHomo and PHetero on two
        ' lines, so it clears a band 20 units high instead of 10. The white band is a fixed 30
        ' units wide whatever the Size.
        If iDrawP = DrawWhat.Hetero Then
            strPhase = Me.PHetero
            iPhaseSize = (10)
            g.FillRectangle(MyBrush2, iLeft, iTop + iSize + 1, 30, iPhaseSize)
        ElseIf iDrawP = DrawWhat.Homo Then
            strPhase = Me.PHomo
            iPhaseSize = (10)
            g.FillRectangle(MyBrush2, iLeft, iTop + iSize + 1, 30, iPhaseSize)
        ElseIf iDrawP = DrawWhat.HomoAndHetero Then
            strPhase = Me.PHomoOrHetero
            iPhaseSize = (10)
            g.FillRectangle(MyBrush2, iLeft, iTop + iSize + 1, 30, iPhaseSize)
        ElseIf iDrawP = DrawWhat.HomoOrHetero Then
            strPhase = Me.PHomo
            strPhase2 = Me.PHetero
            iPhaseSize = (20)
            g.FillRectangle(MyBrush2, iLeft, iTop + iSize + 1, 30, iPhaseSize)
        ElseIf iDrawP = DrawWhat.None Then
            strPhase = ""
            iPhaseSize = (0)
        End If

        ' Without ID labels, real names are shown only when they differ from the ID defaults and
        ' are not both empty. For example, ID 12 with names "12" and "12" shows just "12"; names
        ' "Ann" and "Lee" show two lines.
        If Not bId Then
            If Not (strFirst = iID.ToString And strLast = iID.ToString) And Not (strFirst = "" And strLast = "") Then
                strFirstString = strFirst
                strLastString = strLast
            Else
                strFirstString = iID.ToString
                strLastString = ""
            End If
        End If

        If iGender = PersonGender.Female Then
            If bAffected Then
                ' The text is drawn in black and then again in white, clipped to this rectangle,
                ' so it stays readable on the filled disk.
                Dim MyRect As New RectangleF(iLeft, iTop, iSize + 3, 15)
                g.FillEllipse(MyBrush, iLeft, iTop, iSize, iSize)
                If bId Then
                    MyRect.Y = iTop + (iSize / 3)
                    g.DrawString(iID.ToString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3))
                    g.DrawString(iID.ToString, MyFont, MyBrush2, MyRect)
                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) + 5)
                    MyRect.Y = iTop - 5 + (iSize / 3)
                    g.DrawString(strFirstString, MyFont, MyBrush2, MyRect)
                    MyRect.Y = iTop + 5 + (iSize / 3)
                    g.DrawString(strLastString, MyFont, MyBrush2, MyRect)
                End If
                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize / 1)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then

                    ' The deceased slash runs from just beyond the top-right corner to just beyond
                    ' the bottom-left. The inset white segment keeps it visible across the black
                    ' fill.
                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)
                    g.DrawLine(Pens.White, iLeft + iSize - 4, iTop + 4, iLeft + 4, iTop + iSize - 4)
                End If
            ElseIf bCarrier Then
                ' The clip rectangle covers only the filled left half, so the white copy of the
                ' text shows there while the black copy stays visible over the unfilled right
                ' half.
                Dim MyRect As New RectangleF(iLeft, iTop, iHalfSize + 5, 15)
                ' Starting at 90 degrees and sweeping 180 fills the left half of the circle; the
                ' arc from 270 degrees outlines the right half.
                g.FillPie(MyBrush, iLeft, iTop, iSize, iSize, 90, 180)
                g.DrawArc(Pens.Black, iLeft, iTop, iSize, iSize, 270, 180)
                If bId Then
                    g.DrawString(iID.ToString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3))
                    MyRect.Y = iTop + (iSize / 3)
                    g.DrawString(iID.ToString, MyFont, MyBrush2, MyRect)
                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3) + 5)
                    MyRect.Y = iTop - 5 + (iSize / 3)
                    g.DrawString(strFirstString, MyFont, MyBrush2, MyRect)
                    MyRect.Y = iTop + 5 + (iSize / 3)
                    g.DrawString(strLastString, MyFont, MyBrush2, MyRect)
                End If
                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize / 1)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then

                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)
                    ' The white part of the slash runs only from the centre to the lower left, the
                    ' part that crosses the filled half.
                    g.DrawLine(Pens.White, iLeft + iHalfSize, iTop + iHalfSize, iLeft + 4, iTop + iSize - 4)
                End If
            Else
                g.DrawEllipse(Pens.Black, iLeft, iTop, iSize, iSize)
                If bId Then
                    g.DrawString(iID.ToString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3))

                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) + 5)

                End If
                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize / 1)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then
                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)
                End If
            End If
        ElseIf iGender = PersonGender.Male Then
            If bAffected Then
                Dim MyRect As New RectangleF(iLeft, iTop, iSize + 5, 15)
                g.FillRectangle(MyBrush, iLeft, iTop, iSize, iSize)
                If bId Then

                    ' Both passes use the white brush, so on the filled square the ID appears only
                    ' in white.
                    g.DrawString(iID.ToString, MyFont, MyBrush2, iLeft, iTop + CInt(iSize / 3))
                    MyRect.Y = iTop + (iSize / 3)
                    g.DrawString(iID.ToString, MyFont, MyBrush2, MyRect)
                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) + 5)
                    MyRect.Y = iTop - 5 + (iSize / 3)
                    g.DrawString(strFirstString, MyFont, MyBrush2, MyRect)
                    MyRect.Y = iTop + 5 + (iSize / 3)
                    g.DrawString(strLastString, MyFont, MyBrush2, MyRect)
                End If
                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then
                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)
                    g.DrawLine(Pens.White, iLeft + iSize, iTop, iLeft, iTop + iSize)
                End If
            ElseIf bCarrier Then
                Dim MyRect As New RectangleF(iLeft, iTop, iHalfSize + 5, 15)
                ' The left half is filled one unit taller than the outline so it meets the bottom
                ' edge of the outlined right half.
                g.FillRectangle(MyBrush, iLeft, iTop, iHalfSize, iSize + 1)
                g.DrawRectangle(Pens.Black, iLeft + iHalfSize, iTop, iHalfSize, iSize)
                If bId Then
                    g.DrawString(iID.ToString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3))
                    MyRect.Y = iTop + (iSize / 3)
                    g.DrawString(iID.ToString, MyFont, MyBrush2, MyRect)
                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft + 1, iTop + CInt(iSize / 3) + 5)
                    MyRect.Y = iTop - 5 + (iSize / 3)
                    g.DrawString(strFirstString, MyFont, MyBrush2, MyRect)
                    MyRect.Y = iTop + 5 + (iSize / 3)
                    g.DrawString(strLastString, MyFont, MyBrush2, MyRect)
                End If
                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize / 1)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then
                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)
                    g.DrawLine(Pens.White, iLeft + iHalfSize, iTop + iHalfSize, iLeft, iTop + iSize)
                End If
            Else
                g.DrawRectangle(Pens.Black, iLeft, iTop, iSize, iSize)
                If bId Then
                    g.DrawString(iID.ToString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3))

                Else
                    g.DrawString(strFirstString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) - 5)
                    g.DrawString(strLastString, MyFont, MyBrush, iLeft, iTop + CInt(iSize / 3) + 5)

                End If

                g.DrawString(strPhase, MyFont, MyBrush, iLeft, iTop + iSize / 1)
                g.DrawString(strPhase2, MyFont, MyBrush, iLeft, iTop + iSize + 10)
                If Not bAlive Then
                    g.DrawLine(Pens.Black, iLeft + iSize + 2, iTop - 2, iLeft - 2, iTop + iSize + 2)

                End If
            End If
        End If
        ' Only the brushes and font created here are disposed; the Pens members are shared system
        ' objects.
        MyBrush.Dispose() : MyBrush2.Dispose() : MyFont.Dispose()
    End Sub
    ''' <summary>
    ''' With a single slot the partner is cleared whatever ExPartner is. Otherwise both arrays are
    ''' rebuilt one entry shorter, dropping the slot that holds ExPartner or its negative, so
    ''' exactly one such slot must exist.
    ''' </summary>
    Sub RemovePartner(ByVal ExPartner As Integer)
        If iPartner.GetUpperBound(0) = 0 Then
            iPartner(0) = 0
            bChildminder(0) = False
        Else
            Dim NewChildMinder(iPartner.GetUpperBound(0) - 1) As Boolean
            Dim NewPart(iPartner.GetUpperBound(0) - 1) As Integer
            Dim y As Integer
            For x As Integer = 0 To iPartner.GetUpperBound(0)
                If iPartner(x) = ExPartner Or iPartner(x) = 0 - ExPartner Then
                Else
                    NewPart(y) = iPartner(x)
                    NewChildMinder(y) = bChildminder(x)
                    y += 1
                End If
            Next
            iPartner = NewPart
            bChildminder = NewChildMinder
        End If
    End Sub
    ''' <summary>
    ''' Rebuilt on every read as "maleID-femaleID" pairs. Negative partners are shown as positive
    ''' and 0 slots are skipped; for example, female 7 with partners {3, -5} gives "3-7" and "5-7".
    ''' The internal array itself is returned.
    ''' </summary>
    ReadOnly Property Marriages() As String()
        Get
            ReDim strMarriages(0)
            If iGender = PersonGender.Female Then
                For x As Integer = 0 To iPartner.GetUpperBound(0)
                    If iPartner(x) > 0 Then
                        ' Slot 0 is filled first, and the array grows by one only when slot 0
                        ' already holds a pair.
                        If strMarriages(0) <> "" Then ReDim Preserve strMarriages(strMarriages.Length)
                        strMarriages(strMarriages.GetUpperBound(0)) = iPartner(x).ToString & "-" & iID.ToString
                    ElseIf iPartner(x) < 0 Then
                        If strMarriages(0) <> "" Then ReDim Preserve strMarriages(strMarriages.Length)
                        strMarriages(strMarriages.GetUpperBound(0)) = (0 - iPartner(x)).ToString & "-" & iID.ToString
                    End If
                Next
            ElseIf iGender = PersonGender.Male Then
                For x As Integer = 0 To iPartner.GetUpperBound(0)
                    If iPartner(x) > 0 Then
                        If strMarriages(0) <> "" Then ReDim Preserve strMarriages(strMarriages.Length)
                        strMarriages(strMarriages.GetUpperBound(0)) = iID.ToString & "-" & iPartner(x).ToString
                    ElseIf iPartner(x) < 0 Then
                        If strMarriages(0) <> "" Then ReDim Preserve strMarriages(strMarriages.Length)
                        strMarriages(strMarriages.GetUpperBound(0)) = iID.ToString & "-" & (0 - iPartner(x)).ToString
                    End If
                Next
            End If

            ' A person with no nonzero partner gets the single entry "Not married.".
            If strMarriages(0) = "" Then strMarriages(0) = "Not married."

            Marriages = strMarriages
        End Get
    End Property
    ''' <summary>
    ''' Same pairing as Marriages, but it lists only negative, that is consanguineous, partners and
    ''' returns "N/A." when there are none.
    ''' </summary>
    ReadOnly Property ConMarriages() As String()
        Get
            Dim StrConMarriages(0) As String
            If iGender = PersonGender.Female Then
                For x As Integer = 0 To iPartner.GetUpperBound(0)
                    If iPartner(x) < 0 Then
                        If StrConMarriages(0) <> "" Then ReDim Preserve StrConMarriages(StrConMarriages.Length)
                        StrConMarriages(StrConMarriages.GetUpperBound(0)) = (0 - iPartner(x)).ToString & "-" & iID.ToString
                    End If
                Next
            ElseIf iGender = PersonGender.Male Then
                For x As Integer = 0 To iPartner.GetUpperBound(0)
                    If iPartner(x) < 0 Then
                        If StrConMarriages(0) <> "" Then ReDim Preserve StrConMarriages(StrConMarriages.Length)
                        StrConMarriages(StrConMarriages.GetUpperBound(0)) = iID.ToString & "-" & (0 - iPartner(x)).ToString
                    End If
                Next
            End If

            If StrConMarriages(0) = "" Then StrConMarriages(0) = "N/A."

            ConMarriages = StrConMarriages
        End Get
    End Property
    ReadOnly Property ChildMinder() As Boolean()
        Get
            ChildMinder = bChildminder
        End Get
    End Property
    ''' <summary>
    ''' Resizes the flags to match iPartner and sets the flag of the last partner, so it belongs
    ''' right after AddPartner for that partner.
    ''' </summary>
    WriteOnly Property ChildCare() As Boolean
        Set(ByVal value As Boolean)
            ReDim Preserve bChildminder(iPartner.GetUpperBound(0))
            bChildminder(iPartner.GetUpperBound(0)) = value
        End Set
    End Property
    ''' <summary>
    ''' Adds a partner ID, where a negative ID marks consanguinity. An exact repeat does nothing.
    ''' </summary>
    WriteOnly Property AddPartner() As Integer
        Set(ByVal value As Integer)
            Dim NewPartner As New ConSangParentLine
            For x As Integer = 0 To iPartner.GetUpperBound(0)
                If iPartner(x) = value Then
                    Exit Property
                ElseIf iPartner(x) = 0 - value Then
                    If value < 0 Then iPartner(x) = value
                    NewPartner.Key = value.ToString
                    ' Keys are the signed value as text, so 5 and -5 get separate
                    ' ConSangParentLine entries. A key the Collection already holds is kept.
                    If Not colF.Contains(NewPartner.Key) Then colF.Add(NewPartner, NewPartner.Key)
                    Exit Property
                End If
            Next
            ' An empty first slot is reused. Otherwise iPartner grows by one and bChildminder
            ' grows with it to keep the two arrays parallel.
            If iPartner(0) = 0 Then
                iPartner(0) = value
            Else
                ReDim Preserve iPartner(iPartner.Length)
                iPartner(iPartner.GetUpperBound(0)) = value
                ReDim Preserve bChildminder(bChildminder.Length)
            End If
            NewPartner.Key = value.ToString
            ' Collection.Add throws on a key it already holds, which this path reaches only if
            ' colF has that key without a matching partner slot.
            colF.Add(NewPartner, NewPartner.Key)
        End Set
    End Property
    ''' <summary>
    ''' Looks up by the signed ID as text, so -5 and 5 find different entries. Collection.Item
    ''' throws when the key is absent.
    ''' </summary>
    Function PseudoKid(ByVal PKid As Integer) As ConSangParentLine
        PseudoKid = colF.Item(PKid.ToString)
    End Function
    ''' <summary>
    ''' Inserts an empty 0 slot, with a False flag, straight after the first partner equal to plus
    ''' or minus either argument. For example, {3, 8, 9} with Apartner 8 becomes {3, 8, 0, 9}. With
    ''' no match, the extra 0 slot ends up last.
    ''' </summary>
    Public Sub AddGhost(ByVal Apartner As Integer, ByVal Bpartner As Integer)
        Dim NewPId(iPartner.Length) As Integer
        Dim NewChildMinder(iPartner.Length) As Boolean
        Dim OffSet As Integer
        For x As Integer = 0 To iPartner.GetUpperBound(0)
            NewPId(x + OffSet) = iPartner(x)
            NewChildMinder(x + OffSet) = bChildminder(x)
            If OffSet = 0 And (iPartner(x) = Apartner Or iPartner(x) = Bpartner Or iPartner(x) = 0 - Apartner Or iPartner(x) = 0 - Bpartner) Then
                OffSet = 1
                NewPId(x + OffSet) = 0
                NewChildMinder(x + OffSet) = False
            End If
        Next
        iPartner = NewPId
        bChildminder = NewChildMinder
    End Sub
    ''' <summary>
    ''' Default indexer into the partner slots; an index outside 0 to the upper bound throws instead
    ''' of returning 0.
    ''' </summary>
    Default ReadOnly Property Partner(ByVal ThisPartner As Integer) As Integer
        Get
            If ThisPartner < 0 Or ThisPartner > iPartner.GetUpperBound(0) Then Throw New Exception("Partner item out of bounds")
            Partner = iPartner(ThisPartner)
        End Get
    End Property
    ''' <summary>
    ''' Returns the array itself, so changes a caller makes to it change this person's partners.
    ''' </summary>
    ReadOnly Property GetPartners() As Integer()
        Get
            GetPartners = iPartner
        End Get
    End Property
    ''' <summary>
    ''' If nothing has been set, the first read stores "father-mother" and keeps it from then on,
    ''' even if Father or Mother change later.
    ''' </summary>
    Property LivingWith() As String
        Get
            If strLivingWith = "" Then strLivingWith = iFather.ToString & "-" & iMother.ToString
            LivingWith = strLivingWith
        End Get
        Set(ByVal value As String)
            strLivingWith = value
        End Set
    End Property
    ''' <summary>
    ''' Always recomputed from the current parent IDs, unlike LivingWith.
    ''' </summary>
    ReadOnly Property MyFamily() As String
        Get
            MyFamily = iFather.ToString & "-" & iMother.ToString
        End Get
    End Property
    WriteOnly Property DrawP() As DrawWhat
        Set(ByVal value As DrawWhat)

            iDrawP = value
        End Set
    End Property
    ''' <summary>
    ''' Reading P recomputes it and has a side effect: it sets PChanged when the result differs from
    ''' the previous value, which came from the last read or from the setter. Affected gives 2 and
    ''' carrier gives 1. Otherwise it is P1(1-P2) + (1-P1)P2 + 2·P1·P2, which equals P1 + P2; for
    ''' example 0.5 and 0.25 give 0.375 + 0.125 + 0.25 = 0.75.
    ''' </summary>
    Property P() As Single
        Get
            Dim sngLastP As Single = sngP
            bPChange = False
            If bAffected Then
                sngP = 2
            ElseIf bCarrier Then
                sngP = 1
            Else
                Dim AF As Single = sngP1
                Dim aLowF As Single = 1 - sngP1
                Dim BF As Single = sngP2
                Dim bLowF As Single = 1 - sngP2
                sngP = (AF * bLowF) + (aLowF * BF) + (AF * BF * 2)
            End If
            If sngP <> sngLastP Then bPChange = True
            P = sngP
        End Get
        Set(ByVal value As Single)
            sngP = value
        End Set
    End Property
    ''' <summary>
    ''' Exactly one of the two inputs is the case: P1(1-P2) + (1-P1)P2. The text is cut to 5
    ''' characters, not rounded; for example 0.33333334 shows as "0.333". Affected gives "0" and
    ''' carrier gives "1".
    ''' </summary>
    ReadOnly Property PHetero() As String
        Get
            Dim AF As Single = sngP1
            Dim aLowF As Single = 1 - sngP1
            Dim BF As Single = sngP2
            Dim bLowF As Single = 1 - sngP2
            If bAffected Then
                PHetero = "0"
            ElseIf bCarrier Then
                PHetero = "1"
            Else
                If ((AF * bLowF) + (aLowF * BF)).ToString.Length > 5 Then
                    PHetero = ((AF * bLowF) + (aLowF * BF)).ToString.Substring(0, 5)
                Else
                    PHetero = ((AF * bLowF) + (aLowF * BF)).ToString
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Product of the two inputs, cut to 5 characters. Affected gives "1" and carrier gives "0".
    ''' </summary>
    ReadOnly Property PHomo() As String
        Get
            If bAffected Then
                PHomo = "1"
            ElseIf bCarrier Then
                PHomo = "0"
            Else
                If (sngP1 * sngP2).ToString.Length > 5 Then
                    PHomo = (sngP1 * sngP2).ToString.Substring(0, 5)
                Else
                    PHomo = (sngP1 * sngP2).ToString
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Sum of the hetero and homo cases, cut to 5 characters. Both affected and carrier give "1".
    ''' </summary>
    ReadOnly Property PHomoOrHetero() As String
        Get
            Dim AF As Single = sngP1
            Dim aLowF As Single = 1 - sngP1
            Dim BF As Single = sngP2
            Dim bLowF As Single = 1 - sngP2
            If bAffected Then
                PHomoOrHetero = "1"
            ElseIf bCarrier Then
                PHomoOrHetero = "1"
            Else
                If ((AF * bLowF) + (aLowF * BF) + (sngP1 * sngP2)).ToString.Length > 5 Then
                    PHomoOrHetero = ((AF * bLowF) + (aLowF * BF) + (sngP1 * sngP2)).ToString.Substring(0, 5)
                Else
                    PHomoOrHetero = ((AF * bLowF) + (aLowF * BF) + (sngP1 * sngP2)).ToString
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Stores an input only; P and the P-strings use it the next time they are read.
    ''' </summary>
    WriteOnly Property P1() As Single
        Set(ByVal value As Single)
            sngP1 = value
        End Set
    End Property
    WriteOnly Property P2() As Single
        Set(ByVal value As Single)
            sngP2 = value
        End Set
    End Property
    ''' <summary>
    ''' Reflects only the most recent read of P.
    ''' </summary>
    ReadOnly Property PChanged() As Boolean
        Get
            PChanged = bPChange
        End Get
    End Property
    Property Gender() As PersonGender
        Get
            Gender = iGender
        End Get
        Set(ByVal value As PersonGender)
            iGender = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the ID also resets both names to the ID text, so names must be assigned after the
    ''' ID.
    ''' </summary>
    Property ID() As Integer
        Get
            ID = iID
        End Get
        Set(ByVal value As Integer)
            iID = value
            strFirst = iID.ToString
            strLast = iID.ToString
        End Set
    End Property
    Property Father() As Integer
        Get
            Father = iFather
        End Get
        Set(ByVal value As Integer)
            iFather = value
        End Set
    End Property
    Property Mother() As Integer
        Get
            Mother = iMother
        End Get
        Set(ByVal value As Integer)
            iMother = value
        End Set
    End Property
    Property Founder() As Boolean
        Get
            Founder = bFounder
        End Get
        Set(ByVal value As Boolean)
            bFounder = value
        End Set
    End Property
    Property Affected() As Boolean
        Get
            Affected = bAffected
        End Get
        Set(ByVal value As Boolean)
            bAffected = value
        End Set
    End Property
    Property Carrier() As Boolean
        Get
            Carrier = bCarrier
        End Get
        Set(ByVal value As Boolean)
            bCarrier = value
        End Set
    End Property
    Property Alive() As Boolean
        Get
            Alive = bAlive
        End Get
        Set(ByVal value As Boolean)
            bAlive = value
        End Set
    End Property
    ''' <summary>
    ''' While either name still equals the ID text, a False argument makes it return the file name
    ''' after the last backslash of File1, or of File2 when File1 is empty; for example "a\b\c.txt"
    ''' gives "c.txt". With no file it returns FirstName. Otherwise it returns "First Last".
    ''' </summary>
    ReadOnly Property FullName(ByVal notFileName As Boolean) As String
        Get
            If strFirst = iID.ToString OrElse iID.ToString = strLast Then
                If Not notFileName Then
                    If Not String.IsNullOrEmpty(strFile1) OrElse Not String.IsNullOrEmpty(strFile2) Then

                        If Not String.IsNullOrEmpty(strFile1) Then
                            Return strFile1.Substring(strFile1.LastIndexOf("\") + 1)
                        Else
                            Return strFile2.Substring(strFile2.LastIndexOf("\") + 1)
                        End If
                    End If
                End If

                Return strFirst
            Else
                Return strFirst & " " & strLast
            End If
        End Get
    End Property
    Property FirstName() As String
        Get
            FirstName = strFirst
        End Get
        Set(ByVal value As String)
            strFirst = value
        End Set
    End Property
    Property LastName() As String
        Get
            LastName = strLast
        End Get
        Set(ByVal value As String)
            strLast = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the path without raising the UpdatedFile1 flag, unlike the File1 setter.
    ''' </summary>
    Sub File1Silent(ByVal Value As String)
        strFile1 = Value
    End Sub
    Sub File2Silent(ByVal Value As String)
        strFile2 = Value
    End Sub
    Property File1() As String
        Get
            File1 = strFile1
        End Get

        Set(ByVal value As String)
            ' Only an actual change raises the flag; callers read and clear it through
            ' UpdatedFile1.
            If value <> strFile1 Then NewFile1 = True
            strFile1 = value

        End Set
    End Property
    Property File2() As String
        Get

            File2 = strFile2


        End Get

        Set(ByVal value As String)
            ' Only an actual change raises the flag; callers read and clear it through
            ' UpdatedFile2.
            If value <> strFile2 Then NewFile2 = True
            strFile2 = value

        End Set
    End Property
    Property UpdatedFile1() As Boolean
        Get
            UpdatedFile1 = NewFile1
        End Get
        Set(ByVal value As Boolean)
            NewFile1 = value
        End Set
    End Property
    Property UpdatedFile2() As Boolean
        Get
            UpdatedFile2 = NewFile2
        End Get
        Set(ByVal value As Boolean)
            NewFile2 = value
        End Set
    End Property
    ReadOnly Property Ancestors() As String()
        Get
            Ancestors = strFamilies
        End Get
    End Property
    ''' <summary>
    ''' Appends a family key such as "father-mother" only if it is not already listed, so repeated
    ''' additions keep the list free of duplicates.
    ''' </summary>
    WriteOnly Property AddAncestors() As String
        Set(ByVal value As String)
            Dim length As Integer = strFamilies.GetUpperBound(0) + 1

            For x As Integer = 0 To length - 1
                If strFamilies(x) = value Then
                    Exit Property
                End If
            Next
            ReDim Preserve strFamilies(length)
            strFamilies(length) = value

        End Set
    End Property
    Property X() As Integer
        Get
            X = iX
        End Get
        Set(ByVal value As Integer)
            iX = value
        End Set
    End Property
    Dim iX As Integer
    Property NoCall() As Integer
        Get
            NoCall = iNocall
        End Get
        Set(ByVal value As Integer)
            iNocall = value
        End Set
    End Property
    Dim iNocall As Integer
    Dim NewFile1 As Boolean
    Dim NewFile2 As Boolean
End Class
