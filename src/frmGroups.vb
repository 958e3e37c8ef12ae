''' <summary>
''' A dialog that assigns each patient record to a numbered group and hands the result back as
''' strings. The constructor parses a record ID from each name into Patient_Groups, whose column 1
''' holds the group number (0 for ungrouped); Link and Unlink change that number, and View lists the
''' numbers. Make_Groups runs when the Done button is entered or clicked. It gathers the IDs group
''' by group into Groups, which Names exposes, and then closes with DialogResult.OK.
''' </summary>
Public Class frmGroups
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Variables "
    ''' <summary>
    ''' After Make_Groups, holds one ":id:"-joined string per non-empty group, followed by an empty
    ''' last slot.
    ''' </summary>
    Private Groups(0) As String
    Private Patient_Groups(,) As Integer

#End Region

#Region " Properties "

    Public ReadOnly Property Names() As String()
        Get
            Return Groups
        End Get
    End Property
#End Region

#Region " Constructors "

    Sub New(ByVal Names() As String)
        Me.New()

        'Fill columns 
        '   0 with the record Id
        '   1 with the Group ID of the patient (0, 1, 2, 3 ....) and initialise to zero
        Me.cboID.Items.Clear()
        Me.cboID.Items.AddRange(Names)
        Me.cboGroupID.Items.Add("Group 1")
        ' One row per name; column 1 stays at the Integer default 0, meaning ungrouped.
        ReDim Patient_Groups(Names.GetUpperBound(0), 1)
        For i As Integer = 0 To Names.GetUpperBound(0)
            ' The ID is the text before the first colon, so "12:abc" gives 12; a name without a
            ' colon must be numeric as a whole, or CInt throws.
            If Names(i).IndexOf(":") = -1 Then
                Patient_Groups(i, 0) = CInt(Names(i))
            Else
                Patient_Groups(i, 0) = CInt(Names(i).Substring(0, Names(i).IndexOf(":"c)))
            End If
        Next
        ' Needs at least one name, because setting index 0 on an empty list throws.
        Me.cboID.SelectedIndex = 0
        Me.cboGroupID.SelectedIndex = 0
    End Sub

#End Region

#Region " Event methods "

    Private Sub btnUnlink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlink.Click
        Dim i As Integer = Me.cboID.SelectedIndex
        Patient_Groups(i, 1) = 0
    End Sub

    Private Sub btnLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLink.Click
        Dim i As Integer = Me.cboID.SelectedIndex
        ' Group numbers are the combo index plus one, which keeps 0 free to mean ungrouped.
        Patient_Groups(i, 1) = Me.cboGroupID.SelectedIndex + 1
        ' Linking to the last listed group adds the next one, so an unused group is always
        ' offered; linking to "Group 1" adds "Group 2".
        If Me.cboGroupID.SelectedIndex = Me.cboGroupID.Items.Count - 1 Then
            Me.cboGroupID.Items.Add("Group " & (Me.cboGroupID.Items.Count + 1).ToString)
        End If
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Dim Message As String = ""
        ' Relies on cboID items staying in the same order as the Patient_Groups rows.
        For i As Integer = 0 To Me.cboID.Items.Count - 1
            If Patient_Groups(i, 1) = 0 Then
                Message += vbTab & "Patient " & Me.cboID.Items(i) & " is in ungrouped " & vbTab & vbCrLf
            Else
                Message += vbTab & "Patient " & Me.cboID.Items(i) & " is in group " & Patient_Groups(i, 1).ToString & vbTab & vbCrLf
            End If
        Next
        MsgBox(Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Patient groupings")
    End Sub

    ''' <summary>
    ''' Make_Groups runs as soon as focus reaches Done, as well as on a click.
    ''' </summary>
    Private Sub btnDone_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDone.Enter
        Make_Groups()
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Make_Groups()
    End Sub
#End Region

#Region " Methods "
    Private Sub Make_Groups()
        ' Put record Ids into groups 
        For i As Integer = 0 To Me.cboGroupID.Items.Count - 1
            For j As Integer = 0 To Me.cboID.Items.Count - 1
                If Patient_Groups(j, 1) = i + 1 Then
                    ' Appends to the current last slot; VB treats its initial Nothing as an empty
                    ' string, so patients 5 and 7 in group 1 give ":5::7:".
                    Groups(Groups.GetUpperBound(0)) += ":" & Patient_Groups(j, 0) & ":"
                End If
            Next
            ' Only a filled slot makes the array grow, so groups with no patients leave no entry.
            If Groups(Groups.GetUpperBound(0)) <> "" Then
                ReDim Preserve Groups(Groups.GetUpperBound(0) + 1)
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


#End Region

    Private Sub frmGroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
