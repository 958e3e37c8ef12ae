Imports System.Data.OleDb


Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

#Region " Veriables "
    ''' <summary>
    ''' Unsized, so this is Nothing until it is assigned or ReDim'd. UBound or For Each on it before
    ''' then throws.
    ''' </summary>
    Private strDataArray() As String
    Private blnSNPDataBase As Byte
    ''' <summary>
    ''' Starts as AllData, which applies until another eSNPData value is assigned.
    ''' </summary>
    Private SNPData As eSNPData = eSNPData.AllData
    Private strDataBase As String
    ''' <summary>
    ''' WithEvents lets Handles clauses catch this form's events. Assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Private WithEvents frmChromo As frmChromosome
    ''' <summary>
    ''' Starts False, meaning no chromosome form is open yet.
    ''' </summary>
    Private blnfrmChromo As Boolean = False
    ''' <summary>
    ''' Starts True, so the first patient can be told apart from later ones.
    ''' </summary>
    Private blnFirstPatient As Boolean = True
    Private xmlFile As Boolean = False
    Private dbFileError As Boolean = False
    Private gGenotype, gChromo As Integer
    ''' <summary>
    ''' Declared with bound 0, so it already holds one element, which is Nothing. It is not an empty
    ''' array, and UBound returns 0 here.
    ''' </summary>
    Private sRegions(0) As String
    Private NoSNPs As Boolean

    Private FileNos As Integer

    ''' <summary>
    ''' These three start as the literal "Not set." rather than Nothing, so string handling before a
    ''' family is entered does not meet Nothing.
    ''' </summary>
    Private FamilyID As String = "Not set."
    Private DiseaseID As String = "Not set."
    Private DiseaseInfo As String = "Not set."

    'The two Collections used to store the data.
    'The Kids collection is the family member list.
    'The cSNP collection is a chromosome collection.
    'The Kids Collection is acessed with the family ID
    '(eg 1356) and returns a SNP Collection which contains all the SNP data for the individual.
    '(cSNP(22)(peADD) => 22nd Chromosome, ADD).
    'cSNP now is an array of colections, one chromo (array cell) has a collection of all chromo sample, quite elegant.
    'cSNP(x) = Chromosome X (penADD) - where penADD is the penentrance.

    'This is a collection of chromosome collections. Each collection contains SNP info.
    'No need to arrange SNPs as they are dealt with in document type instances.
    Private ColKids As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' A VB bound of 23 gives 24 slots, indexes 0 to 23. Each slot starts as Nothing, so a
    ''' Collection must be created in a slot before anything is added to it.
    ''' </summary>
    Private cSNP(23) As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Jagged array with 24 outer slots, indexes 0 to 23. Each inner array stays Nothing until it
    ''' is assigned, so it needs a check before UBound or a loop over it.
    ''' </summary>
    Private SNPArray(23)() As SNP
    ''' <summary>
    ''' Same 24-slot jagged shape as SNPArray, so one index addresses the same chromosome in both.
    ''' </summary>
    Private EmptySNP(23)() As SNP

    ''' <summary>
    ''' Also Nothing until it is assigned. Code that reads it first has to check for Nothing.
    ''' </summary>
    Private Microsatellites() As String

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base Form must be constructed before InitializeComponent adds controls to it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container exists only if the designer created one. When disposing is
        ' False, managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, so the base Form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
#End Region

#Region " Global vars "
    Private intFam As Integer
#End Region

End Class
