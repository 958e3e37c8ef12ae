' Draws one chromosome's markers for a sample of people into a bitmap, with one vertical strip per
' person and position running down the picture. Draw_BMP maps a window of positions, in the unit
' blnMegabase chooses, onto the bitmap's rows. It then draws size grid lines and the centromere,
' followed by SNP and microsatellite rows in three layered passes. While drawing it stores shared
' form state for later use: the visible window, each person's column bounds in strNames, and the
' row band and info text of each drawn microsatellite. The checked states of the designer's menu
' items steer what the drawing includes.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Partial Public Class frmChromosome
	Inherits System.Windows.Forms.Form
	#Region " Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbp1 As System.Windows.Forms.TabPage
    Friend WithEvents tbp2 As System.Windows.Forms.TabPage
    Friend WithEvents tbp3 As System.Windows.Forms.TabPage
    Friend WithEvents tbp4 As System.Windows.Forms.TabPage
    Friend WithEvents tbp5 As System.Windows.Forms.TabPage
    Friend WithEvents tbp6 As System.Windows.Forms.TabPage
    Friend WithEvents tbp7 As System.Windows.Forms.TabPage
    Friend WithEvents tbp8 As System.Windows.Forms.TabPage
    Friend WithEvents tbp9 As System.Windows.Forms.TabPage
    Friend WithEvents tbp10 As System.Windows.Forms.TabPage
    Friend WithEvents tbp11 As System.Windows.Forms.TabPage
    Friend WithEvents tbp12 As System.Windows.Forms.TabPage
    Friend WithEvents tbp13 As System.Windows.Forms.TabPage
    Friend WithEvents tbp14 As System.Windows.Forms.TabPage
    Friend WithEvents tbp15 As System.Windows.Forms.TabPage
    Friend WithEvents tbp16 As System.Windows.Forms.TabPage
    Friend WithEvents tbp17 As System.Windows.Forms.TabPage
    Friend WithEvents tbp18 As System.Windows.Forms.TabPage
    Friend WithEvents tbp19 As System.Windows.Forms.TabPage
    Friend WithEvents tbp20 As System.Windows.Forms.TabPage
    Friend WithEvents tbp21 As System.Windows.Forms.TabPage
    Friend WithEvents tbp22 As System.Windows.Forms.TabPage
    Friend WithEvents tbp23 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents p2 As System.Windows.Forms.PictureBox
    Friend WithEvents p3 As System.Windows.Forms.PictureBox
    Friend WithEvents p4 As System.Windows.Forms.PictureBox
    Friend WithEvents p5 As System.Windows.Forms.PictureBox
    Friend WithEvents p6 As System.Windows.Forms.PictureBox
    Friend WithEvents p7 As System.Windows.Forms.PictureBox
    Friend WithEvents p8 As System.Windows.Forms.PictureBox
    Friend WithEvents p9 As System.Windows.Forms.PictureBox
    Friend WithEvents p10 As System.Windows.Forms.PictureBox
    Friend WithEvents p11 As System.Windows.Forms.PictureBox
    Friend WithEvents p12 As System.Windows.Forms.PictureBox
    Friend WithEvents p13 As System.Windows.Forms.PictureBox
    Friend WithEvents p14 As System.Windows.Forms.PictureBox
    Friend WithEvents p15 As System.Windows.Forms.PictureBox
    Friend WithEvents miSLDD As System.Windows.Forms.MenuItem
    Friend WithEvents miSLDDD As System.Windows.Forms.MenuItem
    Friend WithEvents miELSolid As System.Windows.Forms.MenuItem
    Friend WithEvents miELDash As System.Windows.Forms.MenuItem
    Friend WithEvents miELDot As System.Windows.Forms.MenuItem
    Friend WithEvents miELDD As System.Windows.Forms.MenuItem
    Friend WithEvents miELDDD As System.Windows.Forms.MenuItem
    Friend WithEvents miEWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miERed As System.Windows.Forms.MenuItem
    Friend WithEvents miEYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miEGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miEBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miE As System.Windows.Forms.MenuItem
    Friend WithEvents miEBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miDraw As System.Windows.Forms.MenuItem
    Friend WithEvents miAdd As System.Windows.Forms.MenuItem
    Friend WithEvents miSelection As System.Windows.Forms.MenuItem
    Friend WithEvents miBG As System.Windows.Forms.MenuItem
    Friend WithEvents miBBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miBWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miBRed As System.Windows.Forms.MenuItem
    Friend WithEvents miBYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miBGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miBBlue As System.Windows.Forms.MenuItem
	Friend WithEvents mibWindows As System.Windows.Forms.MenuItem
	''' <summary>
	''' When checked, Draw_BMP draws no size grid lines.
	''' </summary>
	Friend WithEvents miSLNone As System.Windows.Forms.MenuItem
	Friend WithEvents miGraph As System.Windows.Forms.MenuItem
	Friend WithEvents miAnalysis As System.Windows.Forms.MenuItem
	
	Friend WithEvents miProb As System.Windows.Forms.MenuItem
	Friend WithEvents miQuota As System.Windows.Forms.MenuItem
	Friend WithEvents miHeterSNPs As System.Windows.Forms.MenuItem
	Friend WithEvents miHomoSNP As System.Windows.Forms.MenuItem
	Friend WithEvents miShowHomo As System.Windows.Forms.MenuItem
	Friend WithEvents miSetCutOff As System.Windows.Forms.MenuItem
	Friend WithEvents miCycle As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	''' <summary>
	''' Draw_BMP ticks this item and disables mnicM when the scale chromosome has no usable cM
	''' length, so physical distance is used from then on.
	''' </summary>
	Friend WithEvents mniMb As System.Windows.Forms.MenuItem
	Friend WithEvents mnicM As System.Windows.Forms.MenuItem
    Friend WithEvents mniExit As System.Windows.Forms.MenuItem
	Friend WithEvents mitextOutput As System.Windows.Forms.MenuItem
	Friend WithEvents miHomoBlocksNoIdentical As System.Windows.Forms.MenuItem
	Friend WithEvents miHomoGrouped As System.Windows.Forms.MenuItem
	Friend WithEvents miNoCallSNP As System.Windows.Forms.MenuItem
	Friend WithEvents miShowRuns As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miWriteFile As System.Windows.Forms.MenuItem
	Friend WithEvents miHighHetero As System.Windows.Forms.MenuItem
    Friend WithEvents ttChromosome As System.Windows.Forms.ToolTip
    Friend WithEvents miMicrosatellites As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderM As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoM As System.Windows.Forms.MenuItem
    Friend WithEvents miSNPs As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroM As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMRed As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miFounderMBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMred As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoMBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMRed As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miHeteroMBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miOrder As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderSNPMicro As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderMicorSNP As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderSNPsOnly As System.Windows.Forms.MenuItem
    Friend WithEvents miAverage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents miHomoRuns As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' When checked, Draw_BMP sizes every chromosome by chromosome 1's last marker, so different
    ''' chromosomes share one scale; otherwise each chromosome uses its own last marker.
    ''' </summary>
    Friend WithEvents miScaleChromosome1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents miShowSampleID As System.Windows.Forms.MenuItem
    Friend WithEvents miShowPosition As System.Windows.Forms.MenuItem
    Friend WithEvents miIgnore As System.Windows.Forms.MenuItem
#End Region
	Private UseError As Boolean 'True = Use Error Rate Calculation
	Private Uncalled As Boolean 'True = Show Uncalled SNPs
	'-- Global Variables detailing the Colour of Pens/Brushes --
	Private intPrecent As Integer
	Private pAA, pBB As Pen
	Private bNoCall As Boolean
	'====== Global Arrays and varibles =======
	''' <summary>
	''' No. Of people in sample
	''' </summary>
	''' <remarks></remarks>
	Private intPeople As Integer
	''' <summary>
	''' No. of affected people in list
	''' </summary>
	''' <remarks></remarks>
	Private intAffected As Integer
	''' <summary>
	'''  No. Of unaffected people in the list
	''' </summary>
	''' <remarks></remarks>
	Private intUnaffected As Integer
	''' <summary>
	''' The ID of  the affected people in sample
	''' </summary>
	''' <remarks></remarks>
	Private AffectedIDs() As Integer
	''' <summary>
	''' The ID of the unaffected people in sample
	''' </summary>
	''' <remarks></remarks>
	Private UnAffectedIDs() As Integer
	''' <summary>
	''' The Array of SNP positions/Chromosome
	''' </summary>
	''' <remarks>SNPArray(Chromosome)(SNP ID)</remarks>
	Private CurrentSNPs() As SNP
	Private gMouse As Graphics
	Private intMouseDown As Integer
	Private intMouseup As Integer
	Private CurrentBmp As Bitmap
	''' <summary>
	''' Position in the current unit shown at the top row by the last Draw_BMP; StopMb is the one at
	''' the bottom row, and rows map linearly between them.
	''' </summary>
	Private StartMb As Single 'Secured Starting position of Chromosome
    Private StopMb As Single 'Secured End position
    ''' <summary>
    ''' Position of the scale chromosome's last marker, or 0 when that chromosome has no markers.
    ''' </summary>
    Private sngChr_Len As Double 'True Length of Chromosome
    ''' <summary>
    ''' Span of the visible window, StopMb - StartMb; when it is zero or negative Draw_BMP draws
    ''' only the background.
    ''' </summary>
    Private sngChr_Frag As Single 'True Length of Centromere
    ''' <summary>
    ''' Bitmap height in pixels from the last draw, used to turn rows into positions and back.
    ''' </summary>
    Private sngHeight As Single
    ''' <summary>
    ''' StartMb and StopMb converted to Integer; Option Strict Off lets the Single values be rounded
    ''' implicitly.
    ''' </summary>
    Private intExTop, intExBottom As Integer
    Private dP As Double
    Private intFounder As Integer
	Private blnCycle As Boolean
	''' <summary>
	''' Indexed by person; columns 1 and 2 hold, as text, the left and right x pixel of that
	''' person's strip, filled by Draw_BMP.
	''' </summary>
	Private strNames(,) As String
	Private OPNames As String
	Private intMouseX As Integer
	Private intCounter As Integer
    Private StartPoint As Double
    Private ChromosomeLength As Double
    Private WindowSize As Integer
    Private MeSize, OldWindowSate As Integer
    ''' <summary>
    ''' One entry per drawn microsatellite, with X and Y holding the top and bottom rows of a band 5
    ''' pixels either side of its marker; the array always ends with one unused slot.
    ''' </summary>
    Private Micros() As Point
    ''' <summary>
    ''' Info text of the microsatellite at the same index in Micros.
    ''' </summary>
    Private MicroInfo() As String

    Public Event PassSelection As PassSelectionEventHandler

    ''' <summary>
    ''' Draws the whole chromosome: the view below from the top to the bottom pixel row.
    ''' </summary>
    Private Function Draw_BMP(ByVal bmp As Bitmap, ByVal chromosome As Integer) As Bitmap
        ' Start row 0 and end row bmp.Height, with Pixel True, map the view to the full length of
        ' the scale chromosome.
        Return Draw_BMP(bmp, chromosome, 0, bmp.Height, True)
    End Function

    ''' <summary>
    ''' Draws chromosome (X as 25) from Start to Length: the top and bottom pixel rows of the full
    ''' view when Pixel, else positions in the current unit. Fills the scale, strNames and Micros
    ''' that the mouse, tooltip and Selection > Add read. Unusable cM data goes back to Mb
    ''' and draws the whole chromosome.
    ''' </summary>
    Private Function Draw_BMP(ByVal bmp As Bitmap, ByVal chromosome As Integer, ByVal Start As Integer, ByVal Length As Integer, ByVal Pixel As Boolean) As Bitmap
        Dim i, n, turn As Integer, y As Single, m As Microsatellite
        ' Width left after 60 pixels of margins (20 left, 20 between the groups, 20 right), shared
        ' by integer division; Max guards an empty sample. For example, a 660-pixel bitmap with 20
        ' people gives 600 \ 20 = 30 pixels each.
        Dim Average As Integer = (bmp.Width - 60) \ Math.Max(intPeople, 1)
        ' Pass number for SNPs. When microsatellites go first, SNPs use pass 1 and microsatellites
        ' pass 0, so SNPs land on top; otherwise the order is reversed.
        Dim SnpTurn As Integer = If(ShowSatellites = Order.First, 1, 0)
        ' Chromosome 25 reads the data stored under index 23.
        CurrentSNPs = SNPArray(If(chromosome = 25, 23, chromosome))
        ' Ends only sets the length scale; the markers drawn still come from CurrentSNPs.
        Dim Ends() As SNP = If(miScaleChromosome1.Checked, SNPArray(1), CurrentSNPs)
        sngHeight = bmp.Height
        sngChr_Len = 0
        If Ends.Length > 0 Then
            ' The last marker's position is taken as the chromosome length, which relies on the
            ' array being in position order.
            sngChr_Len = If(blnMegabase, Ends(Ends.Length - 1).Mb_Distance, Ends(Ends.Length - 1).cM_Distance)
            ' Only the cM case falls back; a zero Mb length carries on and, in the full view,
            ' draws the background only.
            If sngChr_Len <= 0 And Not blnMegabase Then
                MsgBox("CCould not find centimorgan size data, SNPs shown by physical distance.", MsgBoxStyle.Information, "No size data.")
                mniMb.Checked = True : mnicM.Checked = False
                mnicM.Enabled = False
                blnMegabase = True
                ' The recursion redraws the full view in Mb and drops the requested Start and
                ' Length; it cannot loop, because blnMegabase is now True.
                Return Draw_BMP(bmp, chromosome)
            End If
        End If
        If Pixel Then
            ' Rows scale by sngChr_Len / sngHeight: with height 500 and length 250,000,000, row
            ' 100 maps to 50,000,000. Length is the end row, not a count.
            StartMb = Start * sngChr_Len / sngHeight : StopMb = Length * sngChr_Len / sngHeight
        Else
            ' Start and Length are taken as positions directly, in whole units because they are
            ' Integer.
            StartMb = Start : StopMb = Length
        End If
        ' sngChr_Frag is the divisor in every row calculation below.
        sngChr_Frag = StopMb - StartMb : intExTop = StartMb : intExBottom = StopMb
        ' Each person's columns as DrawLine lays them out: affected from x = 20, a 20-pixel gap,
        ' then unaffected.
        For i = 0 To intPeople - 1
            ' With Average 30 and 3 affected, person 2 spans 80 to 110, and person 3, the first
            ' unaffected, starts at 40 + 90 = 130, leaving the 20-pixel gap.
            strNames(i, 1) = (If(i < intAffected, 20, 40) + i * Average).ToString
            strNames(i, 2) = (CInt(strNames(i, 1)) + Average).ToString
        Next
        ' Resets the per-draw microsatellite list to a single empty slot; n counts the filled
        ' entries.
        ReDim Micros(0), MicroInfo(0)
        ' The Graphics object is disposed at End Using, including on the early Return below.
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(cBack)
            ' No markers and no scale: the background only.
            If sngChr_Frag <= 0 Then Return bmp
            ' Size markers every 5 Mb or 5 cM, none for line style None.
            If Not miSLNone.Checked Then
                ' The grid counts from position 0 and skips lines above the view, while lines past
                ' the bottom fall outside the bitmap. Mb mode steps by 5,000,000, so its positions
                ' are in base units.
                For p As Double = 0 To StopMb Step If(blnMegabase, 5000000, 5)
                    ' With StartMb 50,000,000, a span of 100,000,000 and height 500, the line at
                    ' 60,000,000 falls on row 50.
                    y = (p - StartMb) * sngHeight / sngChr_Frag
                    If y >= 0 Then g.DrawLine(pSize, 0, y, bmp.Width, y)
                Next
            End If
            ' The centromere line is drawn only when it falls inside the view.
            y = (Centromere(chromosome) - StartMb) * sngHeight / sngChr_Frag
            If y >= 0 And y <= sngHeight Then g.DrawLine(pCentromere, 0, y, bmp.Width, y)
            ' SNPs and microsatellites in the order ShowSatellites gives, then heterozygous calls on top.
            For turn = 0 To 2
                ' Each pass walks all markers and recomputes their rows; the marker's kind and the
                ' pass number decide what is drawn.
                For i = 0 To CurrentSNPs.GetUpperBound(0)
                    y = (If(blnMegabase, CurrentSNPs(i).Mb_Distance, CurrentSNPs(i).cM_Distance) - StartMb) * sngHeight / sngChr_Frag
                    ' Markers outside the visible window are skipped in every pass.
                    If y < 0 Or y > sngHeight Then Continue For
                    ' The last marker lies at y = sngHeight, one row below the picture: draw it on the bottom row.
                    y = Math.Min(y, sngHeight - 1)
                    If CurrentSNPs(i).Type = frmMapMaker.MarkerType.SNP Then
                        ' SNPs are drawn only while DrawSnp is set, each person getting Average
                        ' pixels of width.
                        If DrawSnp And turn = SnpTurn Then CurrentSNPs(i).DrawLine(g, y, blnMegabase, Average, pCommon, pRare, pHetero, pNoCall, bNoCall)
                        ' Pass 2 redraws only the heterozygous calls over everything else, and
                        ' only when bHeterolast is set.
                        If DrawSnp And turn = 2 And bHeterolast Then CurrentSNPs(i).DrawHeteroLine(g, y, blnMegabase, Average, pHetero)
                    ElseIf ShowSatellites <> Order.Donot Then
                        m = CType(CurrentSNPs(i), Microsatellite)
                        If turn = 1 - SnpTurn Then
                            m.DrawLine(g, y, blnMegabase, Average, bCommon, bHomo, bHetero, pNoCall, bNoCall)
                            ' Records a band from 5 pixels above to 5 below the row, with the
                            ' marker's info at the same index, then grows both arrays by one so a
                            ' free slot stays at the end.
                            Micros(n) = New Point(y - 5, y + 5) : MicroInfo(n) = m.Info : n += 1
                            ReDim Preserve Micros(n), MicroInfo(n)
                        ElseIf turn = 2 And bHeterolast Then
                            m.DrawHeteroLine(g, y, blnMegabase, Average, bHetero)
                        End If
                    End If
                Next
            Next
        End Using
        ' Returns the same bitmap that was passed in, drawn on in place.
        Return bmp
    End Function
End Class
