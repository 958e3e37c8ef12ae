' Holds the form's default drawing state (brushes, pens, display flags and 24 SNP arrays), plus a
' constructor and a Dispose override that releases designer components.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

    Private ShowSatellites As Order = Order.Last
    Private DrawSnp As Boolean = False
    Private blnDrawing As Boolean = False
    Private bCommon As New SolidBrush(Color.Red)
    Private bHomo As New SolidBrush(Color.Blue)
    Private bHetero As New SolidBrush(Color.Yellow)
    Private pCommon As New Pen(Color.Black, 1)
    Private pRare As New Pen(Color.Yellow, 1)
    Private pHetero As New Pen(Color.Yellow, 1)
    Private pNoCall As New Pen(Color.White, 1)
    Private pSize As New Pen(Color.Black, 1)
    Private pCentromere As New Pen(Color.Black, 2)
    Private pMouse As New Pen(Color.Red, 2)
    ''' <summary>
    ''' Field initializers run before the constructor body, so this captures the back colour before
    ''' InitializeComponent can change it.
    ''' </summary>
    Private cBack As Color = Me.BackColor
    ''' <summary>
    ''' Jagged array with 24 slots, indices 0 through 23, each holding its own SNP array.
    ''' </summary>
    Private SNPArray(23)() As SNP
    Private SelectRegion As Int32 = 1000000
    Private blnChange As Boolean = False
    Private blnExpand As Boolean = False
    Private blnShowBlocks As Boolean = True
    Private blnShowRun As Boolean = True
    Private intCutOff As Int32 = 5
    Private blnMegabase As Boolean = True
    Private bHeterolast As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whether or not disposing is true.
        MyBase.Dispose(disposing)
    End Sub

End Class
