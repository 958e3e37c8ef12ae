' Lays out and draws one couple and its row of children on a pedigree chart with GDI+, using a
' person collection held by reference and keyed by ID string. SetKid, the AddGhost overloads,
' AddSecondMarriageSpace and AddFounder build up the kid-slot array, where -1 marks a reserved
' gap, and DrawFamily turns slot positions into coordinates. For a consanguineous couple,
' DrawFamily also places the minder's pseudo-kid. DrawConsag then reads that position to draw the
' stub and the linking line, routing around other boxes with FindRouteUP, FindRouteDown or
' FindRouteBack and the NoOneH row checks. YShift offsets the consanguinity strokes vertically,
' within 15 px either way.
Imports System.Drawing.Graphics
Imports System.Drawing

Public Class Family
    Implements IDisposable

    ''' <summary>
    ''' Holds the husband and wife IDs joined by a dash, e.g. "12-40", built by the constructor; Key
    ''' can overwrite it without changing Husband or Wife.
    ''' </summary>
    Dim strKey As String
    Dim iHusband As Integer
    Dim iWife As Integer
    Dim bConsanguineous As Boolean
    Dim bSecoudMarraiage As Boolean
    ''' <summary>
    ''' Child slots in drawing order: a positive value is a person ID, -1 is a reserved empty slot
    ''' and 0 is a slot not yet filled. DrawFamily places only positive entries, but every slot
    ''' still takes one Segment of width.
    ''' </summary>
    Dim iKids(0) As Integer
    Dim cBack As Color
    ''' <summary>
    ''' False until SetKid stores the first child in slot 0; RemoveMe sets it back when a single
    ''' remaining slot is removed.
    ''' </summary>
    Dim bKids As Boolean = False
    ''' <summary>
    ''' Collection of Person objects, looked up by ID.ToString throughout; the parameterless
    ''' constructor leaves it unset, so drawing and lookups need the other constructor.
    ''' </summary>
    Dim colPerson As Collection
    Dim iGeneration As Integer
    ''' <summary>
    ''' Bounding box of the children row plus the descent point, rebuilt by each DrawFamily call.
    ''' </summary>
    Dim rBox As Rectangle
    ''' <summary>
    ''' Pixel distance between child slots, and the vertical gap from the lower parent to the
    ''' children row.
    ''' </summary>
    Dim intSegment As Integer = 90
    Dim sngScale As Single = 1
    ''' <summary>
    ''' ID of the partner who carries the pseudo-kid, set through SetHasChildren.
    ''' </summary>
    Dim iHasChildren As Integer
    ''' <summary>
    ''' Vertical offset added to the consanguinity strokes, kept between -15 and 15 by YShift.
    ''' </summary>
    Dim iY As Integer
    Dim iYShift As Integer

    Public Sub Dispose() _
    Implements IDisposable.Dispose
        ' Releases nothing; it only tells the garbage collector not to finalize this object.
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub DrawFamily(ByVal g As Graphics)
        ' Places the children row, Segment apart and centred under the couple, one Segment below
        ' the lower parent, then draws the marriage, descent and sibship lines. People are drawn
        ' later by DrawMe, and the root family only lays out and boxes its children.
        Dim Husband As Person = colPerson.Item(iHusband.ToString)
        Dim Wife As Person = colPerson.Item(iWife.ToString)
        Dim boxsize As Integer = Husband.Size
        ' Worked: husband Left 100, wife Left 190, three slots, Segment 90 give iLeft = 145 - 90 =
        ' 55, so slots fall at 55, 145 and 235 and the middle slot lines up with the mean of the
        ' parents' Lefts.
        Dim iLeft As Integer = (Husband.Left + Wife.Left) \ 2 - (iKids.GetUpperBound(0) * intSegment) \ 2
        Dim iTop As Integer = Math.Max(Husband.Top, Wife.Top) + intSegment
        ' Midpoint between the parents' facing edges whichever side each stands: with Lefts 100
        ' and 190 and box 40, (100 + 190 + 40) \ 2 = 165, halfway between 140 and 190.
        Dim iLineX As Integer = (Husband.Left + Wife.Left + boxsize) \ 2
        ' Mid-height of the husband's box; the marriage line is drawn at this Y.
        Dim iLineY As Integer = Husband.Top + CInt(boxsize / 2)
        ' Started inverted so that, if no child with a spur turns up, iFirst > iLast and the
        ' descent lines are skipped.
        Dim iFirst As Integer = Integer.MaxValue
        Dim iLast As Integer = Integer.MinValue
        Dim Kid As Person
        Dim iGap As Integer
        ' Reset so that a family with no real children reports an empty box.
        rBox = Rectangle.Empty
        For i As Integer = 0 To iKids.GetUpperBound(0)
            ' Slots holding -1 or 0 are skipped but i still advances, so the gap they leave is one
            ' Segment wide.
            If iKids(i) > 0 Then
                Kid = colPerson.Item(iKids(i).ToString)
                ' iGap counts stub slots kept by earlier children; the one this child may add
                ' shifts only later children. E.g. with a stub kept after slot 0, the child in
                ' slot 1 lands at iLeft + 2 * Segment.
                Kid.Left = iLeft + (i + iGap) * intSegment
                ' The child-minding partner of a related couple keeps the next slot for its stub.
                For j As Integer = 0 To Kid.GetPartners.GetUpperBound(0)
                    ' Only the first negative partner entry with the minder flag counts, so a
                    ' child adds at most one gap.
                    If Kid.GetPartners(j) < 0 And Kid.ChildMinder(j) Then iGap += 1 : Exit For
                Next
                Kid.Top = iTop
                ' Replaced, not grown, on each child; since Lefts rise with i, the last real child
                ' sets the right edge, and the height is one box.
                rBox = New Rectangle(iLeft, iTop, Kid.Left + Kid.Size - iLeft, Kid.Size)
                ' Married-in founders have no spur, so the sibship line spans only real children.
                If Not Kid.Founder Then
                    ' The leftmost and rightmost spur X of non-founder children bound the sibship
                    ' line.
                    iFirst = Math.Min(iFirst, Kid.SpurX1)
                    iLast = Math.Max(iLast, Kid.SpurX1)
                End If
            End If
        Next
        ' Leaves the children placed and rBox set but draws no lines.
        If strKey = "10000-20000" Then Exit Sub
        If bConsanguineous Then
            ' The child-minding partner's pseudo-kid sits one Segment to its right, and the
            ' descent line leaves from the middle of the stub DrawConsag draws up to it.
            Dim Minder As Person = GetHasChildren
            ' PseudoKid is keyed by the other partner's ID negated, the same form the partner list
            ' uses for a related partnership. The position set here is what DrawConsag reads, so
            ' DrawFamily has to run first.
            Dim Pseudo As ConSangParentLine = Minder.PseudoKid(-If(Minder.ID = iHusband, iWife, iHusband))
            Pseudo.Top = Minder.Top
            Pseudo.Left = Minder.Left + intSegment
            ' Worked: minder Left 200, box 40, Segment 90 give 265, the middle of the stub from
            ' the minder's right edge at 240 to the pseudo-kid at 290.
            iLineX = Minder.Left + (boxsize + intSegment) \ 2
            ' Mid-height plus 1 plus iY matches the lower stroke DrawConsag draws, so the descent
            ' line starts on it.
            iLineY = Minder.Top + CInt(boxsize / 2) + 1 + iY
        Else
            ' Marriage line from the left parent's right edge to the right parent's left edge, at
            ' the husband's mid-height.
            g.DrawLine(Pens.Black, Math.Min(Husband.Left, Wife.Left) + boxsize, iLineY, Math.Max(Husband.Left, Wife.Left), iLineY)
        End If
        ' No non-founder child was found, so there is no descent or sibship line to draw.
        If iFirst > iLast Then Exit Sub
        ' The box also covers the descent point, where the sibship line may run out to.
        rBox = Rectangle.Union(rBox, New Rectangle(iLineX, iTop, 1, boxsize))
        ' The descent line stops 10 px above the children's tops, where the sibship line runs.
        g.DrawLine(Pens.Black, iLineX, iLineY, iLineX, iTop - 10)
        ' The sibship line spans every spur and is stretched to reach the descent point when that
        ' lies outside them.
        g.DrawLine(Pens.Black, Math.Min(iFirst, iLineX), iTop - 10, Math.Max(iLast, iLineX), iTop - 10)
    End Sub

    ''' <summary>
    ''' Draws the consanguinity link for this couple: a stub from one partner to its pseudo-kid,
    ''' then a line from the stub to the other partner. That line is a straight run, a run bent over
    ''' the row, or a route from FindRouteDown, FindRouteUP or FindRouteBack, chosen by how the
    ''' partners' rows compare. When Related finds shared keys, runs are drawn twice, 2 px apart, as
    ''' a double line, and strokes are shifted down by iY.
    ''' </summary>
    Public Sub DrawConsag(ByVal g As Graphics)
        Dim iXP, iYP, iXC, iYC As Integer
        Dim Top, Bottum As Integer
        Dim c As Color
        Dim FirstLeg As Boolean
        Dim R As Point()


        ' Brush in the background colour; pen p, built from it, paints over the end of the stub
        ' before a detour.
        Dim bPen As New SolidBrush(cBack)
        Dim BorderPen As New SolidBrush(Color.Black)
        Dim boxPen As New SolidBrush(Color.White)
        Dim blackpen As Pen
        Dim f As Font
        Dim leftmD As Person
        Dim rightmD As Person

        Dim p As New Pen(bPen, 1)
        f = New Font(FontFamily.GenericSansSerif, 8)
        Dim Husband As Person = colPerson.Item(iHusband.ToString)
        Dim Wife As Person = colPerson.Item(iWife.ToString)
        Dim Coords As New LineCoords
        ReDim R(0)
        Dim boxsize As Integer = Husband.Size
        Dim shift As Boolean
        Dim bRelated As Boolean
        ' Orders the partners by screen position; equal Lefts put the wife on the left.
        If Wife.Left > Husband.Left Then
            leftmD = Husband
            rightmD = Wife
        Else
            leftmD = Wife
            rightmD = Husband
        End If
        Dim sColor As String
        ' Colour names carry a trailing period; the wife's colour wins when it is not black, then
        ' the husband's.
        If Wife.ConsangColor <> "Black." Then
            sColor = Wife.ConsangColor
        ElseIf Husband.ConsangColor <> "Black." Then
            sColor = Husband.ConsangColor
        Else
            sColor = "Black."
        End If
        Select Case sColor
            Case "Black."
                c = Color.Black
            Case "Red."
                c = Color.Red
            Case "Blue."
                c = Color.Blue
            Case "Green."
                c = Color.Green
        End Select
        blackpen = New Pen(c, 1)
        ' Related compares both directions, so swapping its arguments, as the role swap below
        ' does, gives the same result.
        bRelated = Related(rightmD, leftmD)
        Dim i As Integer
        ' Finds the index of leftmD's entry in rightmD's partner list, where a related partner is
        ' stored as its negated ID; ChildMinder is read at that index.
        For i = 0 To rightmD.GetPartners.GetUpperBound(0)
            If rightmD.GetPartners(i) = -leftmD.ID Then Exit For
        Next
        Dim consagchild As ConSangParentLine
        Dim chPoint As Point
        Dim pminder As Boolean = False
        ' When the right-hand partner does not mind the children of this partnership, the roles
        ' swap for distinct Lefts. rightmD then names the left-hand partner, whose pseudo-kid is
        ' used, and pminder selects the route that goes back across.
        If rightmD.ChildMinder(i) = False Then
            pminder = True
            If Wife.Left < Husband.Left Then
                leftmD = Husband
                rightmD = Wife
            Else
                leftmD = Wife
                rightmD = Husband
            End If
        End If
        With Coords

            ' Both branches draw the same stub, from TopX, the right edge of a box one Segment
            ' left of the pseudo-kid, to BottumX, one pixel left of the pseudo-kid. E.g.
            ' pseudo-kid Left 290, Segment 90 and box 40 give 240 to 289. The main stroke sits at
            ' +1 and the related one at -1; the branches differ only in which stroke starts 2 px
            ' in.
            If rightmD.Top >= leftmD.Top Then
                consagchild = rightmD.PseudoKid(-leftmD.ID)
                .TopX = consagchild.Left - intSegment + boxsize
                .TopY = consagchild.Top + CInt(boxsize / 2)

                .BottumX = consagchild.Left - 1
                .BottumY = .TopY

                g.DrawLine(blackpen, .TopX, .TopY + 1 + iY, .BottumX, .BottumY + 1 + iY)
                If bRelated Then
                    g.DrawLine(blackpen, .TopX + 2, .TopY - 1 + iY, .BottumX, .BottumY - 1 + iY)
                End If
            Else
                consagchild = rightmD.PseudoKid(-leftmD.ID)
                .TopX = consagchild.Left - intSegment + boxsize
                .TopY = consagchild.Top + CInt(boxsize / 2)

                .BottumX = consagchild.Left - 1
                .BottumY = .TopY
                If bRelated Then
                    g.DrawLine(blackpen, .TopX, .TopY - 1 + iY, .BottumX, .BottumY - 1 + iY)
                End If
                g.DrawLine(blackpen, .TopX + 2, .TopY + 1 + iY, .BottumX, .BottumY + 1 + iY)

            End If

            ' Extends the stub back to the middle of rightmD's box.
            If .TopX <> rightmD.Left Then

                If bRelated Then
                    g.DrawLine(blackpen, rightmD.Left + CInt(boxsize / 2), .TopY - 1 + iY, .BottumX, .BottumY - 1 + iY)

                End If
                g.DrawLine(blackpen, rightmD.Left + 2 + CInt(boxsize / 2), .TopY + 1 + iY, .BottumX, .BottumY + 1 + iY)
            End If
            'get second point
            If leftmD.Top = rightmD.Top Then
                If NoOneH(leftmD, rightmD) And Not pminder Then
                    iXP = .TopX : iXC = leftmD.Left + CInt(boxsize / 2)
                    iYP = .TopY : iYC = iYP
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC, iYC + 1 + iY)

                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC, iYC - 1 + iY)

                    End If
                Else
                    If Not pminder Then
                        iXP = .TopX : iXC = iXP
                        ' Rows are matched by equal Top, and Top - 14 puts the crossing above
                        ' every box on this row.
                        iYP = .TopY : iYC = rightmD.Top - 14

                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC + 1 + iY)
                        If bRelated Then
                            g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC - 1 + iY)
                        End If
                        'across
                        iXP = leftmD.Left + boxsize - 2
                        iYP = iYC
                        'up
                        g.DrawLine(blackpen, iXP + 1, iYP + 1 + iY, iXC - 1, iYC + 1 + iY)

                        If bRelated Then
                            g.DrawLine(blackpen, iXP - 1, iYP - 1 + iY, iXC + 1, iYC - 1 + iY)

                        End If
                        iXC = iXP : iYC = leftmD.Top + CInt(boxsize / 2)
                        g.DrawLine(blackpen, iXP + 1, iYP + 1 + iY, iXC + 1, iYC)
                        If bRelated Then
                            g.DrawLine(blackpen, iXP - 1, iYP - 1 + iY, iXC - 1, iYC)
                        End If
                    Else
                        iXP = .TopX : iXC = iXP
                        iYP = .TopY : iYC = rightmD.Top - 14
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC - 1 + iY)
                        If bRelated Then
                            g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC + 1 + iY)
                        End If

                        'across
                        iXP = leftmD.Left - 2
                        iYP = iYC
                        'up
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                        If bRelated Then
                            g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                        End If
                        iXC = iXP : iYC = leftmD.Top + CInt(boxsize / 2)
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC)
                        If bRelated Then
                            g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC)
                        End If

                    End If
                End If
            ElseIf leftmD.Top > rightmD.Top And Not pminder Then
                'right then back

                'out right
                R(0).X = .BottumX : R(0).Y = .BottumY - 1
                R = FindRouteDown(leftmD, R(0), R)

                For i = 0 To R.GetUpperBound(0) - 1
                    If bRelated Then
                        g.DrawLine(blackpen, R(i).X, R(i).Y + iY, R(i + 1).X, R(i + 1).Y + iY)
                    End If
                    g.DrawLine(blackpen, R(i).X + 2, R(i).Y + 2 + iY, R(i + 1).X + 2, R(i + 1).Y + 2 + iY)
                Next i
                If bRelated Then
                    g.DrawLine(blackpen, R(R.GetUpperBound(0)).X, R(R.GetUpperBound(0)).Y + iY, R(R.GetUpperBound(0)).X - CInt(rightmD.Size / 2), R(R.GetUpperBound(0)).Y + iY)
                End If
                g.DrawLine(blackpen, R(R.GetUpperBound(0)).X + 2, R(R.GetUpperBound(0)).Y + 2 + iY, R(R.GetUpperBound(0)).X - 2 - CInt(rightmD.Size / 2), R(R.GetUpperBound(0)).Y + 2 + iY)
                'across
                If NoOneH(.BottumX - 1, rightmD.Top, rightmD.Left) Then ' Bounce back is clear
                    iXP = .TopX : iXC = rightmD.Left + CInt(rightmD.Size / 2)
                    iYP = .TopY : iYC = iYP
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC, iYC + 1 + iY)

                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC, iYC - 1 + iY)
                    End If

                Else
                    g.DrawLine(p, .BottumX, .BottumY - 1 + iY, .BottumX - 11, .BottumY - 1 + iY)
                    If bRelated Then
                        g.DrawLine(p, .BottumX, .BottumY + 1 + iY, .BottumX - 9, .BottumY + 1 + iY)
                    End If
                    'down
                    iXP = .BottumX - 10 : iXC = iXP
                    iYP = .TopY
                    iYC = rightmD.Top - 14

                    g.DrawLine(blackpen, iXP + 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP - 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                    End If
                    'across
                    iXP = rightmD.Left + 2
                    iYP = iYC
                    'up
                    g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    End If
                    iXC = iXP : iYC = rightmD.Top + CInt(rightmD.Size / 2)
                    'down
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC)

                    End If

                End If
            ElseIf leftmD.Top < rightmD.Top And Not pminder Then
                'up then right to joint

                'out right
                R(0).X = .TopX : R(0).Y = .TopY + 1
                R = FindRouteUP(leftmD, R(0), R)

                For i = 0 To R.GetUpperBound(0) - 1
                    g.DrawLine(blackpen, R(i).X, R(i).Y + iY, R(i + 1).X, R(i + 1).Y + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, R(i).X + 2, R(i).Y - 2 + iY, R(i + 1).X + 2, R(i + 1).Y - 2 + iY)
                    End If
                Next i
                g.DrawLine(blackpen, R(R.GetUpperBound(0)).X, R(R.GetUpperBound(0)).Y + iY, R(R.GetUpperBound(0)).X - CInt(rightmD.Size / 2), R(R.GetUpperBound(0)).Y + iY)
                If bRelated Then
                    g.DrawLine(blackpen, R(R.GetUpperBound(0)).X + 2, R(R.GetUpperBound(0)).Y - 2 + iY, R(R.GetUpperBound(0)).X - 2 - CInt(rightmD.Size / 2), R(R.GetUpperBound(0)).Y - 2 + iY)
                End If
                'across
                If NoOneH(.BottumX - 1, rightmD.Top, rightmD.Left) Then ' Bounce back is clear
                    iXP = .TopX : iXC = rightmD.Left
                    iYP = .TopY : iYC = iYP
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC, iYC + 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC, iYC - 1 + iY)
                    End If

                Else
                    g.DrawLine(p, .BottumX, .BottumY - 1 + iY, .BottumX - 11, .BottumY - 1 + iY)
                    If bRelated Then
                        g.DrawLine(p, .BottumX, .BottumY + 1 + iY, .BottumX - 9, .BottumY + 1 + iY)
                    End If
                    'down
                    iXP = .BottumX - 10 : iXC = iXP
                    iYP = .TopY
                    iYC = rightmD.Top - 14
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    End If
                    g.DrawLine(blackpen, iXP - 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)

                    'across
                    iXP = rightmD.Left + 2
                    iYP = iYC
                    'up
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                    End If
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    iXC = iXP : iYC = rightmD.Top + CInt(boxsize / 2)
                    'down
                    If bRelated Then
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC)
                    End If
                    g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC)

                End If
            ElseIf pminder Then
                'back then down then left to joint


                'back verticaly th uniwanted block
                R(0).X = .TopX : R(0).Y = .TopY + 1
                R = FindRouteBack(leftmD, R(0), R)
                If bRelated Then
                    ' DrawLines draws the route shifted by iY, as the strokes beside it are.
                    g.TranslateTransform(0, iY) : g.DrawLines(blackpen, R) : g.TranslateTransform(0, -iY)
                End If
                For i = 0 To R.GetUpperBound(0) - 1
                    g.DrawLine(blackpen, R(i).X + 2, R(i).Y - 2 + iY, R(i + 1).X + 2, R(i + 1).Y - 2 + iY)
                Next
                g.DrawLine(blackpen, R(R.GetUpperBound(0)).X + 2, R(R.GetUpperBound(0)).Y - 2 + iY, R(R.GetUpperBound(0)).X - 2, R(R.GetUpperBound(0)).Y - 2 + iY)

                'across
                If NoOneH(.BottumX - 1, leftmD.Top, rightmD.Left) Then ' Bounce back is clear
                    iXP = .TopX : iXC = rightmD.Left
                    iYP = .TopY : iYC = iYP
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC, iYC + 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC, iYC - 1 + iY)
                    End If

                Else
                    g.DrawLine(p, .BottumX, .BottumY - 1 + iY, .BottumX - 11, .BottumY - 1 + iY)
                    If bRelated Then
                        g.DrawLine(p, .BottumX, .BottumY + 1 + iY, .BottumX - 9, .BottumY + 1 + iY)
                    End If
                    'down
                    iXP = .BottumX - 10 : iXC = iXP
                    iYP = .TopY
                    iYC = rightmD.Top - 14
                    g.DrawLine(blackpen, iXP + 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP - 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                    End If
                    'across
                    iXP = rightmD.Left + 2
                    iYP = iYC
                    'up
                    g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC - 1, iYC - 1 + iY)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC + 1, iYC + 1 + iY)
                    End If
                    iXC = iXP : iYC = rightmD.Top + CInt(boxsize / 2)
                    'down
                    g.DrawLine(blackpen, iXP - 1, iYP + 1 + iY, iXC - 1, iYC)
                    If bRelated Then
                        g.DrawLine(blackpen, iXP + 1, iYP - 1 + iY, iXC + 1, iYC)

                    End If

                End If
            End If
        End With
        ' Frees the brushes, pens and font created at the top of this call.
        bPen.Dispose() : BorderPen.Dispose() : boxPen.Dispose() : p.Dispose() : blackpen.Dispose() : f.Dispose()
    End Sub

    ''' <summary>
    ''' True when an ancestor key of one person equals an ancestor key of the other, or an ancestor
    ''' key of one equals a marriage key of the other, in either direction. The two Marriages lists
    ''' are never compared with each other, and the keys "0-0" and "10000-20000" never count as a
    ''' match. E.g. ancestors {"5-6"} on one side and marriages {"5-6"} on the other give True.
    ''' </summary>
    Private Function Related(ByVal RightMan As Person, ByVal LeftMan As Person) As Boolean
        Dim s As String
        Dim t As String
        Dim i As Integer
        Dim j As Integer

        For Each s In RightMan.Ancestors
            For Each t In LeftMan.Ancestors
                If s = t And Not (s = "0-0" Or t = "0-0" Or s = "10000-20000" Or t = "10000-20000") Then
                    Related = True
                    Exit Function
                End If
            Next
        Next
        For Each s In RightMan.Ancestors
            For Each t In LeftMan.Marriages
                If s = t And Not (s = "0-0" Or t = "0-0" Or s = "10000-20000" Or t = "10000-20000") Then
                    Related = True
                    Exit Function
                End If
            Next
        Next
        For Each s In RightMan.Marriages
            For Each t In LeftMan.Ancestors
                If s = t And Not (s = "0-0" Or t = "0-0" Or s = "10000-20000" Or t = "10000-20000") Then
                    Related = True
                    Exit Function
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Appends two or three points to sofar, which already holds the start point. If no one on
    ''' Targetman's row has Left strictly between StartPoint.X and Targetman.Left, it adds a
    ''' vertical to the target's mid-height, then a horizontal to its centre. Otherwise it adds a
    ''' vertical to 15 px above the target, a horizontal to Targetman.Left + 1, and a drop to
    ''' mid-height. E.g. start X 240, target Left 330, Top 100, size 40, clear row: (240,120) then
    ''' (349,120).
    ''' </summary>
    Private Function FindRouteBack(ByVal Targetman As Person, ByVal StartPoint As Point, ByVal sofar() As Point) As Point()
        Dim i As Integer
        Dim T As Person

        If NoOneH(StartPoint.X, Targetman.Top, Targetman.Left) Then
            ' sofar.Length is the next free index, since each ReDim Preserve grows the array by
            ' one.
            i = sofar.Length
            ReDim Preserve sofar(0 To i)
            sofar(i).X = StartPoint.X

            sofar(i).Y = Targetman.Top + CInt(Targetman.Size / 2)
            i = i + 1
            ReDim Preserve sofar(0 To i)
            sofar(i).X = Targetman.Left - 1 + CInt(Targetman.Size / 2)
            sofar(i).Y = sofar(i - 1).Y


        Else
            i = sofar.Length
            ReDim Preserve sofar(0 To i)
            sofar(i).X = StartPoint.X

            sofar(i).Y = Targetman.Top - 15
            i = i + 1
            ReDim Preserve sofar(0 To i)
            sofar(i).X = Targetman.Left + 1
            sofar(i).Y = sofar(i - 1).Y
            i = i + 1
            ReDim Preserve sofar(0 To i)
            sofar(i).X = sofar(i - 1).X
            sofar(i).Y = Targetman.Top + CInt(Targetman.Size / 2)

        End If

        FindRouteBack = sofar

    End Function
    ''' <summary>
    ''' Builds an orthogonal route toward TargetMan by appending a horizontal step and then a
    ''' vertical step, each stopped by the nearest person in the way, then calling itself with the
    ''' last point as the new start. Calls end only when the target itself is the nearest box, when
    ''' the first vertical can drop straight to the target, or once the route holds more than 101
    ''' points. Each call appends at least one point, so the recursion depth stays bounded.
    ''' </summary>
    Private Function FindRouteUP(ByVal TargetMan As Person, ByVal StartPoint As Point, ByVal SoFar() As Point) As Point()
        Dim i As Integer
        Dim P As Person = New Person
        ' Placeholder with ID -10 stands for no blocker found; later tests on ID -10 tell whether
        ' any real person replaced it.
        Dim Blocker As Person = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)

        ' Target to the right: the route first goes vertical, stopped by the person with the
        ' greatest Top among those whose box strictly spans StartPoint.X. If the target's Top is
        ' greater still, the route drops to the target's mid-height and ends at its left edge.
        ' Otherwise it stops 1.25 boxes below that person's top and carries on from there.
        If TargetMan.Left > StartPoint.X Then

            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).X = SoFar(i - 1).X
            Blocker = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)
            For Each P In colPerson
                If P.Left < StartPoint.X And P.Left + P.Size > StartPoint.X Then
                    If Blocker.Top < P.Top Then
                        Blocker = P
                    End If
                End If
            Next
            If TargetMan.Top > Blocker.Top Then
                SoFar(i).Y = TargetMan.Top + CInt(TargetMan.Size / 2)
                i = SoFar.GetUpperBound(0) + 1
                ReDim Preserve SoFar(0 To i)
                SoFar(i).Y = SoFar(i - 1).Y
                SoFar(i).X = TargetMan.Left
                Return SoFar

            Else
                SoFar(i).Y = Blocker.Top + CInt(Blocker.Size * 1.25)
                SoFar(i).X = SoFar(i - 1).X
                StartPoint = SoFar(i)
            End If
        End If
        ' A Left of -100000 lets any real person left of the start replace the placeholder in the
        ' scan below.
        Blocker = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)
        Blocker.Left = -100000
        i = SoFar.GetUpperBound(0)
        ' Two equal last points mean the previous step made no progress, so the last point is
        ' pushed to 1.1 boxes right of the target's Left.
        If i > 0 Then
            If SoFar(i).X = SoFar(i - 1).X And SoFar(i).Y = SoFar(i - 1).Y Then
                P = WhosUp(TargetMan, SoFar(i))
                SoFar(i).X = TargetMan.Left + CInt(TargetMan.Size * 1.1)

            End If
        End If
        'foudn WLMB get bottem point
        For Each P In colPerson
            ' Among people whose box straddles StartPoint.Y, keeps the one with the greatest Left
            ' still left of StartPoint.X: the first box the horizontal step would meet going left.
            If P.Top < StartPoint.Y And P.Top + P.Size > StartPoint.Y Then
                If Blocker.Left < P.Left And P.Left < StartPoint.X Then Blocker = P
            End If
        Next
        ' With nothing in the way, or the nearest box beyond the target, the step goes to 1.1
        ' boxes past the target's Left: e.g. target Left 100 and size 40 give X = 144.
        If Blocker.ID = -10 Or Blocker.Left < TargetMan.Left Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = StartPoint.Y
            SoFar(i).X = TargetMan.Left + CInt(TargetMan.Size * 1.1)
        Else
            ' Blocked: if the previous point's X falls inside the blocker's span, the step stops
            ' half a box left of it; otherwise it stops 1.1 boxes past its Left.
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = StartPoint.Y
            'lets work out around wich side to go 
            'if the end point is locatedalongaside
            If SoFar(i - 1).X > Blocker.Left And SoFar(i - 1).X < Blocker.Left + Blocker.Size Then
                'the last run would, if followed, travale alongaside the obsticle
                SoFar(i).X = Blocker.Left - CInt(TargetMan.Size * 0.5)
            Else
                SoFar(i).X = Blocker.Left + CInt(TargetMan.Size * 1.1)
            End If
        End If
        ' The nearest box is the target itself, so the route ends at its right edge on the current
        ' Y.
        If TargetMan Is Blocker Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = StartPoint.Y
            SoFar(i).X = TargetMan.Left + Blocker.Size

            Return SoFar
        End If
        'ok theres nothing to thge right worrying us the vertical gap is CLEAR'
        'displa rightup'
        StartPoint = SoFar(i)
        Blocker = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)
        ' Vertical step: among people whose box spans the current X and whose Top is at most the
        ' larger of the start's Y and the target's Top, the one with the greatest Top stops the
        ' climb.
        For Each P In colPerson
            If P.Left < StartPoint.X And P.Left + P.Size > StartPoint.X And P.Top <= Math.Max(StartPoint.Y, TargetMan.Top) Then
                If Blocker.Top < P.Top Then Blocker = P
            End If
        Next
        ' With nothing in the way, or the stopper above the target, the route climbs to the
        ' target's mid-height if NoOneH finds its row clear up to this X, else to 1.25 boxes below
        ' its top. Otherwise it stops 1.25 boxes below the stopper's top.
        If Blocker.ID = -10 Or Blocker.Top < TargetMan.Top Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).X = StartPoint.X
            If NoOneH(TargetMan, StartPoint.X) Then
                SoFar(i).Y = TargetMan.Top + CInt(TargetMan.Size / 2)
            Else
                SoFar(i).Y = TargetMan.Top + CInt(TargetMan.Size * 1.25)
            End If
        Else
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = Blocker.Top + CInt(TargetMan.Size * 1.25)

            SoFar(i).X = StartPoint.X
        End If
        ' Length bound; the recursion below relies on it to stop.
        If SoFar.GetUpperBound(0) > 100 Then Return SoFar
        If TargetMan Is Blocker Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = StartPoint.Y
            SoFar(i).X = TargetMan.Left + Blocker.Size
            Return SoFar
        End If
        ' A step that added no movement is pushed 1.2 boxes right of the stopper's Left before the
        ' next call.
        If SoFar(i).X = SoFar(i - 1).X And SoFar(i).Y = SoFar(i - 1).Y Then
            SoFar(i).X = Blocker.Left + CInt(TargetMan.Size * 1.2)
            Return FindRouteUP(TargetMan, SoFar(SoFar.GetUpperBound(0)), SoFar)
        End If
        If SoFar.GetUpperBound(0) > 100 Then Return SoFar
        Return FindRouteUP(TargetMan, SoFar(SoFar.GetUpperBound(0)), SoFar)
    End Function

    ''' <summary>
    ''' Takes the same horizontal step as FindRouteUP, then a vertical step stopped by the
    ''' smallest-Top person whose box spans the current X. If there is none, or that person is below
    ''' the target, the route goes to the target's mid-height when its row is clear, else 0.2 boxes
    ''' above its top. Further steps continue through FindRouteUP, which carries the length bound.
    ''' </summary>
    Private Function FindRouteDown(ByVal TargetMan As Person, ByVal startpoint As Point, ByVal SoFar() As Point) As Point()
        Dim i As Integer
        Dim P As Person = New Person
        Dim Blocker As Person = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)

        'got to get round anything that lies betwwen the top of me and the joint'
        'first get to the right point but heres a lower floor crewed by the BottomMost
        'GENIOUS so long as boxsize is as needed'

        'displace the starting point to ensere that for ever after the blocking persin won't be the bottommost'
        Blocker.Left = -10000
        i = SoFar.GetUpperBound(0)
        If i > 0 Then
            If SoFar(i).X = SoFar(i - 1).X And SoFar(i).Y = SoFar(i - 1).Y Then
                P = WhosUp(TargetMan, SoFar(i))
                SoFar(i).X = TargetMan.Left + CInt(TargetMan.Size * 1.1)
            End If
        End If
        'foudn WLMB get bottem point
        For Each P In colPerson
            If P.Top < startpoint.Y And P.Top + P.Size > startpoint.Y Then
                If Blocker.Left < P.Left And P.Left < startpoint.X Then Blocker = P
            End If
        Next
        If Blocker.ID = -10 Or Blocker.Left < TargetMan.Left Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = startpoint.Y
            SoFar(i).X = TargetMan.Left + CInt(TargetMan.Size * 1.1)
        Else
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = startpoint.Y
            'lets work out around wich side to go 
            'if the end point is locatedalongaside
            If SoFar(i - 1).X > Blocker.Left And SoFar(i - 1).X < Blocker.Left + Blocker.Size Then
                'the last run would, if followed, travale alongaside the obsticle
                SoFar(i).X = Blocker.Left - CInt(TargetMan.Size * 0.5)
            Else
                SoFar(i).X = Blocker.Left + CInt(TargetMan.Size * 1.1)
            End If
        End If
        If TargetMan Is Blocker Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = startpoint.Y
            SoFar(i).X = TargetMan.Left + Blocker.Size

            Return SoFar
        End If
        'ok theres nothing to thge right worrying us the vertical gap is CLEAR'
        'displa rightup'
        startpoint = SoFar(i)
        Blocker = New Person(-10, True, True, 0, 0, 0, Person.PersonGender.ghost, TargetMan.Size)
        For Each P In colPerson
            ' Unlike FindRouteUP, this scan has no Top limit and keeps the smallest Top.
            If P.Left < startpoint.X And P.Left + P.Size > startpoint.X Then
                If Blocker.Top > P.Top Then Blocker = P
            End If
        Next
        If Blocker.ID = -10 Or Blocker.Top > TargetMan.Top Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).X = startpoint.X
            If NoOneH(TargetMan, startpoint.X) Then
                SoFar(i).Y = TargetMan.Top + CInt(TargetMan.Size / 2)
            Else
                SoFar(i).Y = TargetMan.Top - CInt(TargetMan.Size * 0.2)
            End If
        Else
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = Blocker.Top + CInt(TargetMan.Size * 1.25)

            SoFar(i).X = startpoint.X
        End If
        If SoFar.GetUpperBound(0) > 100 Then Return SoFar
        If TargetMan Is Blocker Then
            i = SoFar.GetUpperBound(0) + 1
            ReDim Preserve SoFar(0 To i)
            SoFar(i).Y = startpoint.Y
            SoFar(i).X = TargetMan.Left + Blocker.Size
            Return SoFar
        End If
        If SoFar(i).X = SoFar(i - 1).X And SoFar(i).Y = SoFar(i - 1).Y Then
            SoFar(i).X = Blocker.Left + CInt(TargetMan.Size * 1.2)
            Return FindRouteUP(TargetMan, SoFar(SoFar.GetUpperBound(0)), SoFar)
        End If
        If SoFar.GetUpperBound(0) > 100 Then Return SoFar
        Return FindRouteUP(TargetMan, SoFar(SoFar.GetUpperBound(0)), SoFar)
    End Function

    ''' <summary>
    ''' Scans for people whose box, widened by 2 px each side, contains BottomMost.X and whose Top
    ''' lies from Target.Top to BottomMost.Y. Each match other than the current Target replaces it,
    ''' so later matches must sit at or below the last one accepted. The result is the last accepted
    ''' person, or Target if none matched.
    ''' </summary>
    Private Function WhosUp(ByVal Target As Person, ByVal BottomMost As Point) As Person
        Dim PinQuestion As New Person
        Dim P As Person

        Try
            For Each PinQuestion In colPerson
                If BottomMost.X >= PinQuestion.Left - 2 And BottomMost.X <= PinQuestion.Left + PinQuestion.Size + 2 Then
                    If PinQuestion.Top >= Target.Top And PinQuestion.Top <= BottomMost.Y Then
                        If PinQuestion.ID <> Target.ID Then
                            Target = PinQuestion
                        End If

                    End If
                End If
            Next
            WhosUp = Target
        Finally
            Target.Dispose()
            PinQuestion.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Mirror of WhosUp along a row: people whose box, widened by 2 px, contains BottomMost.Y and
    ''' whose Left is strictly between Target.Left and BottomMost.X. Each match becomes the new
    ''' Target, so the result moves rightward toward BottomMost.X.
    ''' </summary>
    Private Function WhosAcross(ByVal Target As Person, ByVal BottomMost As Point) As Person
        Dim PinQuestion As New Person
        Dim P As Person

        Try
            For Each PinQuestion In colPerson
                If BottomMost.Y >= PinQuestion.Top - 2 And BottomMost.Y <= PinQuestion.Top + PinQuestion.Size + 2 Then
                    If PinQuestion.Left > Target.Left And PinQuestion.Left < BottomMost.X Then Target = PinQuestion
                End If
            Next
            WhosAcross = Target
        Finally
            Target.Dispose()
            PinQuestion.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' True when no person with Top exactly LeftMostTop has Left strictly between the two X values;
    ''' if LeftMost &gt;= Rightmost the range is empty and the result is True.
    ''' </summary>
    Private Function NoOneH(ByVal LeftMost As Integer, ByVal LeftMostTop As Integer, ByVal Rightmost As Integer) As Boolean
        Dim PinQuestion As Person
        For Each PinQuestion In colPerson
            If PinQuestion.Top = LeftMostTop And PinQuestion.Left > LeftMost And PinQuestion.Left < Rightmost Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same row test on LeftMost's row, from LeftMost.Left to Rightmost, ignoring LeftMost itself.
    ''' </summary>
    Private Function NoOneH(ByVal LeftMost As Person, ByVal Rightmost As Integer) As Boolean
        Dim PinQuestion As Person
        For Each PinQuestion In colPerson
            If PinQuestion.Top = LeftMost.Top And PinQuestion.ID <> LeftMost.ID And PinQuestion.Left > LeftMost.Left And PinQuestion.Left < Rightmost Then
                Return False
            End If
        Next
        LeftMost.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Row test between two people on LeftMost's row, ignoring both; DrawConsag uses it to decide
    ''' whether a same-row couple can be joined by a straight run.
    ''' </summary>
    Private Function NoOneH(ByVal LeftMost As Person, ByVal Rightmost As Person) As Boolean
        Dim PinQuestion As Person = New Person
        For Each PinQuestion In colPerson
            If PinQuestion.Top = LeftMost.Top And PinQuestion.ID <> LeftMost.ID And PinQuestion.ID <> Rightmost.ID And PinQuestion.Left > LeftMost.Left And PinQuestion.Left < Rightmost.Left Then
                Return False
            End If
        Next

        LeftMost.Dispose()
        PinQuestion.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Clamped setter: 20 stores 15 and -40 stores -15. DrawConsag's strokes and the descent start
    ''' in DrawFamily add this value to Y.
    ''' </summary>
    Public Property YShift() As Integer
        Get
            YShift = iY
        End Get
        Set(ByVal Value As Integer)
            If Value > 15 Then
                iY = 15
            ElseIf Value < -15 Then
                iY = -15
            Else
                iY = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes the child whose ID string equals LastMan and shifts later slots down one: {3, 7, 9}
    ''' with "7" becomes {3, 9}. With a single slot, it resets the family to no children whatever
    ''' that slot holds.
    ''' </summary>
    Public Sub RemoveMe(ByVal LastMan As String)
        Dim i As Integer
        Dim Missing As Integer
        If iKids.GetUpperBound(0) = 0 Then
            bKids = False
            iKids(0) = 0
        Else
            Dim Siblings(0 To iKids.GetUpperBound(0) - 1) As Integer
            For i = 0 To iKids.GetUpperBound(0)
                If iKids(i).ToString = LastMan Then
                    Missing = 1
                Else
                    Siblings(i - Missing) = iKids(i)
                End If
            Next
            iKids = Siblings
        End If

    End Sub

    Enum Direction
        First
        Last
    End Enum
    
    ''' <summary>
    ''' The first call uses slot 0 and gives the child this family's Scale. Later calls fill the
    ''' first of any trailing -1 slots, or grow the array by one. E.g. {4, -1, -1} has CutOff 2, so
    ''' the new ID goes to index 2 - 1 = 1, giving {4, n, -1}. Returns NewKid.
    ''' </summary>
    Public Function SetKid(ByVal NewKid As Person) As Person
        If bKids = False Then
            Dim test As Integer = 1
            bKids = True
            iKids(0) = NewKid.ID
            NewKid.Scale = sngScale
        Else
            'Check last item
            If iKids(iKids.Length - 1) = -1 Then
                iKids(iKids.GetUpperBound(0) - (CutOff - 1)) = NewKid.ID
            Else
                ReDim Preserve iKids(iKids.Length)
                iKids(iKids.GetUpperBound(0)) = NewKid.ID
                Dim ids As Integer
                ids = iKids.GetUpperBound(0)
            End If

        End If
        SetKid = NewKid
    End Function

    ''' <summary>
    ''' Number of -1 slots at the end of iKids: {4, -1, -1} gives 2, and an array of only -1 gives
    ''' its length.
    ''' </summary>
    ReadOnly Property CutOff() As Integer
        Get
            Dim i As Integer
            Dim iCutOff As Integer
            For i = iKids.GetUpperBound(0) To 0 Step -1
                If iKids(i) <> -1 Then
                    Exit For
                End If
                iCutOff = iCutOff + 1
            Next
            CutOff = iCutOff
        End Get
    End Property


    ''' <summary>
    ''' Number of -1 slots at the start of iKids, counted the same way from the front.
    ''' </summary>
    ReadOnly Property CutStart() As Integer
        Get
            Dim i As Integer
            Dim iCutOff As Integer
            For i = 0 To iKids.GetUpperBound(0)
                If iKids(i) <> -1 Then
                    Exit For
                End If
                iCutOff = iCutOff + 1
            Next
            CutStart = iCutOff
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Keeps a reference to colP, so people added to it later are visible here. The key is built
    ''' from the two IDs: 12 and 40 give "12-40".
    ''' </summary>
    Public Sub New(ByVal BackColor As Color, ByRef colP As Collection, ByVal Husband As Integer, ByVal Wife As Integer)
        MyBase.New()
        cBack = BackColor
        colPerson = colP
        iHusband = Husband
        iWife = Wife
        strKey = Husband.ToString & "-" & Wife.ToString
    End Sub

    ''' <summary>
    ''' Inserts one -1 after the first slot holding N or N2, growing iKids by one: {3, 7, 9} with N
    ''' = 7 gives {3, 7, -1, 9}. If neither ID is present, the new last slot stays 0.
    ''' </summary>
    Public Sub AddSecondMarriageSpace(ByVal N As Integer, ByVal N2 As Integer)

        'for each kid
        'If it is equal to N.
        '   Add -1 to the following element
        '   increment offset
        'End If
        Dim i As Integer
        Dim Offset As Integer
        Dim TempI() As Integer
        ReDim TempI(0 To iKids.GetUpperBound(0) + 1)
        For i = 0 To iKids.GetUpperBound(0)
            TempI(Offset + i) = iKids(i)
            If (iKids(i) = N Or iKids(i) = N2) And Offset = 0 Then
                TempI(i + 1) = -1
                Offset = Offset + 1
            End If
        Next i
        iKids = TempI
    End Sub

    ''' <summary>
    ''' N and N2 are person IDs; a -1 goes after the slot holding the smaller of the two. {3, 7, 9}
    ''' with N = 9 and N2 = 7 gives {3, 7, -1, 9}.
    ''' </summary>
    Public Sub AddGhost(ByVal N As Integer, ByVal N2 As Integer)

        'for each kid
        'If it is equal to N.
        '   Add -1 to the following element
        '   increment offset
        'End If
        Dim i As Integer
        Dim Offset As Integer
        Dim TempI() As Integer
        ReDim TempI(0 To iKids.GetUpperBound(0) + 1)
        Offset = 0
        If N > N2 Then
            For i = 0 To iKids.GetUpperBound(0)
                TempI(Offset + i) = iKids(i)
                If iKids(i) = N2 Then
                    TempI(i + 1) = -1
                    Offset = Offset + 1
                End If
            Next i
        Else
            For i = 0 To iKids.GetUpperBound(0)
                TempI(Offset + i) = iKids(i)
                If iKids(i) = N Then
                    TempI(i + 1) = -1
                    Offset = Offset + 1
                End If
            Next i
        End If
        iKids = TempI
    End Sub


    ''' <summary>
    ''' Here N and N2 are slot indexes, not IDs, and old only selects this overload. The -1 goes
    ''' after the smaller index, or one slot further right when the child there is male. {3, 7, 9}
    ''' with indexes 1 and 2 gives {3, 7, -1, 9}, or {3, 7, 9, -1} if 7 is male.
    ''' </summary>
    Public Sub AddGhost(ByVal N As Integer, ByVal N2 As Integer, ByVal old As Boolean)

        'for each kid
        'If it is equal to N.
        '   Add -1 to the following element
        '   increment offset
        'End If
        Dim i As Integer
        Dim Offset As Integer
        Dim TempI() As Integer
        ReDim TempI(0 To iKids.GetUpperBound(0) + 1)
        Offset = 0
        If N > N2 Then
            If CType(colPerson.Item(iKids(N2).ToString), Person).Gender = Person.PersonGender.Male Then
                N2 = N2 + 1
            End If
            For i = 0 To iKids.GetUpperBound(0)
                TempI(Offset + i) = iKids(i)
                If i = N2 Then
                    TempI(i + 1) = -1
                    Offset = Offset + 1
                End If
            Next i
        Else
            If CType(colPerson.Item(iKids(N).ToString), Person).Gender = Person.PersonGender.Male Then
                N = N + 1
            End If
            For i = 0 To iKids.GetUpperBound(0)
                TempI(Offset + i) = iKids(i)
                If i = N Then
                    TempI(i + 1) = -1
                    Offset = Offset + 1
                End If
            Next i
        End If
        iKids = TempI
    End Sub


    Public Sub AddFounder(ByVal NewPerson As Person)
        Dim iMe As Integer = NewPerson.ID
        Dim i As Integer
        Dim Offset As Integer
        Dim TempI() As Integer
        ' The spouse is taken as the last entry in NewPerson's partner list and must already be in
        ' iKids for an insertion to happen.
        Dim iMarriedFounder As Integer = NewPerson.GetPartners(NewPerson.GetPartners.GetUpperBound(0))

        ReDim TempI(0 To iKids.GetUpperBound(0) + 1)
        Offset = 0
        ' A male founder goes before his spouse and a female founder after. With {3, 7, 9}, spouse
        ' 7 and new ID 10, this gives {3, 10, 7, 9} or {3, 7, 10, 9}. Where the spouse already has
        ' a partner on that side, the new one goes on the other side. Any other gender leaves only
        ' a trailing 0 slot.
        i = Array.IndexOf(iKids, iMarriedFounder) + If(NewPerson.Gender = Person.PersonGender.Male, -1, 1)
        ' Worked: {3, 7, 9}, spouse 7 whose partners include 3, new male 10. The slot before 7
        ' holds 3, a partner of 7, so bOther is True and 10 goes after the spouse: {3, 7, 10, 9}.
        Dim bOther As Boolean = i >= 0 AndAlso i <= iKids.GetUpperBound(0) AndAlso iKids(i) > 0 AndAlso Array.IndexOf(CType(colPerson.Item(iMarriedFounder.ToString), Person).GetPartners, iKids(i)) >= 0
        If NewPerson.Gender = If(bOther, Person.PersonGender.Female, Person.PersonGender.Male) Then
            For i = 0 To iKids.GetUpperBound(0)
                If iKids(i) = iMarriedFounder Then
                    TempI(i) = iMe
                    Offset = Offset + 1
                End If
                TempI(Offset + i) = iKids(i)
            Next i
        ElseIf NewPerson.Gender <> Person.PersonGender.ghost Then
            For i = 0 To iKids.GetUpperBound(0)
                TempI(Offset + i) = iKids(i)
                If iKids(i) = iMarriedFounder Then
                    TempI(i + 1) = iMe
                    Offset = Offset + 1
                End If
            Next i
        End If
        iKids = TempI
    End Sub


    ''' <summary>
    ''' Left False puts a -1 just before the slot holding N, and Left True just after it: {3, 7, 9}
    ''' with N = 7 gives {3, -1, 7, 9} or {3, 7, -1, 9}. If N is absent, the extra slot is a 0 at
    ''' the end, or at the front when Left is True.
    ''' </summary>
    Public Sub AddGhost(ByVal N As Integer, ByVal Left As Boolean)

        'for each kid
        'If it is equal to N.
        '   Add -1 to the element before if left is true
        '   increment offset
        'End If
        Dim i As Integer
        Dim Offset As Integer
        Dim TempI() As Integer
        ReDim TempI(0 To iKids.GetUpperBound(0) + 1)
        Offset = 0
        If Left = False Then
            For i = 0 To iKids.GetUpperBound(0)
                If iKids(i) = N Then
                    TempI(i) = -1
                    Offset = 1
                End If
                TempI(Offset + i) = iKids(i)
            Next i
        Else
            Offset = 1
            ' Walking backwards with Offset 1 shifts the slots after N right by one; at N, Offset
            ' drops to 0, so N and earlier slots keep their indexes.
            For i = iKids.GetUpperBound(0) To 0 Step -1
                If iKids(i) = N Then
                    TempI(Offset + i) = -1
                    Offset = 0
                End If
                TempI(Offset + i) = iKids(i)
            Next i
        End If
        iKids = TempI
    End Sub

    ''' <summary>
    ''' Sets the colour of pen p in DrawConsag, which paints over the stub's end.
    ''' </summary>
    Public WriteOnly Property BackColour() As Color
        Set(ByVal Value As Color)
            cBack = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the array itself, not a copy, so a caller's edits change this family's slots; the
    ''' Add methods replace it with a new array.
    ''' </summary>
    ReadOnly Property Kids() As Integer()
        Get
            Kids = iKids
        End Get
    End Property

    Public Property SecoudMarraiage() As Boolean
        Get
            SecoudMarraiage = bSecoudMarraiage
        End Get
        Set(ByVal Value As Boolean)
            bSecoudMarraiage = Value
        End Set
    End Property

    Public Property Consanguineous() As Boolean
        Get
            Consanguineous = bConsanguineous
        End Get
        Set(ByVal Value As Boolean)
            bConsanguineous = Value
        End Set
    End Property

    Public Property Wife() As Integer
        Get
            Wife = iWife
        End Get
        Set(ByVal Value As Integer)
            iWife = Value
        End Set
    End Property

    Public Property Husband() As Integer
        Get
            Husband = iHusband
        End Get
        Set(ByVal Value As Integer)
            iHusband = Value
        End Set
    End Property

    Public Property Scale() As Single
        Get
            Scale = sngScale
        End Get
        Set(ByVal Value As Single)
            sngScale = Value
        End Set
    End Property

    ''' <summary>
    ''' Spacing used both for child slots in DrawFamily and for the stub length in DrawConsag.
    ''' </summary>
    Public Property Segment() As Integer
        Get
            Segment = intSegment
        End Get
        Set(ByVal Value As Integer)
            intSegment = Value
        End Set
    End Property

    ''' <summary>
    ''' Written by each DrawFamily call.
    ''' </summary>
    Public Property Box() As Rectangle
        Get
            Box = rBox
        End Get
        Set(ByVal Value As Rectangle)
            rBox = Value
        End Set
    End Property

    Public Property Key() As String
        Get
            Key = strKey
        End Get
        Set(ByVal Value As String)
            strKey = Value
        End Set
    End Property

    ''' <summary>
    ''' ID looked up later in colPerson by GetHasChildren.
    ''' </summary>
    WriteOnly Property SetHasChildren() As Integer
        Set(ByVal Value As Integer)
            iHasChildren = Value
        End Set
    End Property

    ''' <summary>
    ''' DrawFamily uses this person as the partner whose pseudo-kid it places.
    ''' </summary>
    ReadOnly Property GetHasChildren() As Person
        Get
            GetHasChildren = colPerson.Item(iHasChildren.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Compares the partners' Lefts; on a tie the wife is returned.
    ''' </summary>
    ReadOnly Property RightMostParent() As Person
        Get
            Dim W As Person = colPerson.Item(iWife.ToString)
            Dim H As Person = colPerson.Item(iHusband.ToString)

            If H.Left > W.Left Then
                RightMostParent = H
            Else
                RightMostParent = W
            End If
            W.Dispose()
            H.Dispose()
        End Get
    End Property

    ''' <summary>
    ''' Compares the partners' Lefts; on a tie the wife is returned here too.
    ''' </summary>
    ReadOnly Property LeftMostParent() As Person
        Get
            Dim W As Person = colPerson.Item(iWife.ToString)
            Dim H As Person = colPerson.Item(iHusband.ToString)

            If H.Left < W.Left Then
                LeftMostParent = H
            Else
                LeftMostParent = W
            End If
            W.Dispose()
            H.Dispose()

        End Get
    End Property

    ReadOnly Property ConDraw() As Boolean
        Get

        End Get
    End Property
End Class
