' Collects a remarriage choice for the person in cboFirstPerson and reports it as a husband-wife
' pair when the form closes. The two radio handlers check the husband list to decide whether that
' person is the man, kept in bMan, and which partner combo the user may use. The Closing handler
' turns that state into the pair, using "0" for an absent partner. It then raises Couple with an
' ignore flag set by the buttons or by an incomplete pair. Both radio handlers do nothing unless
' the form was built with the Boolean constructor passing True.
Option Strict On
Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Public Class frmReMarriage

    ''' <summary>
    ''' Gates both radio handlers, and only the Loading constructor sets it. A form built with New()
    ''' leaves bMan False, so the first person is treated as the wife.
    ''' </summary>
    Private bLoading As Boolean = False
    Private strMen() As String
    Private strWomen() As String
    ''' <summary>
    ''' True when the first person's name appears among the cboHusband items, and it decides which
    ''' slot Closing puts that person in.
    ''' </summary>
    Private bMan As Boolean = False
    ''' <summary>
    ''' Passed as Couple's Ignore argument. Accept or Cancel sets it before Close, and Closing may
    ''' force it True.
    ''' </summary>
    Private bIgnore As Boolean

    Public Event Couple(ByVal Husband As String, ByVal Wife As String, ByVal Ignore As Boolean, ByVal Silent As Boolean)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal Loading As Boolean)
        Me.New()
        bLoading = Loading
    End Sub

    ''' <summary>
    ''' A new partner needs no selection, so both combos are disabled and only the person's sex is
    ''' worked out. The Checked test skips the event raised for the button being cleared.
    ''' </summary>
    Private Sub rboNew_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rboNew.CheckedChanged
        If Not bLoading Then Exit Sub
        If Not (CType(sender, RadioButton).Checked) Then Return

        Dim objData As Object
        Dim strName As String = cboFirstPerson.Text

        Try

            cboHusband.Enabled = False
            cboWife.Enabled = False
            bMan = False

            For Each objData In cboHusband.Items
                If CType(objData, String) = strName Then
                    bMan = True
                    Exit Sub
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The first person's own list is locked and the opposite one enabled, so a name found among
    ''' the husbands enables cboWife. If the lookup throws, both combos end up disabled.
    ''' </summary>
    Private Sub rboExisting_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rboExisting.CheckedChanged
        If Not bLoading Then Exit Sub
        If Not (CType(sender, RadioButton).Checked) Then Return

        Dim objData As Object
        Dim strName As String

        Try

            strName = cboFirstPerson.Text

            For Each objData In cboHusband.Items
                If CType(objData, String) = strName Then
                    cboWife.Enabled = True
                    cboHusband.Enabled = False
                    bMan = True
                    Exit Sub
                End If
            Next
            cboWife.Enabled = False
            cboHusband.Enabled = True
            bMan = False

        Catch ex As Exception

            cboWife.Enabled = False
            cboHusband.Enabled = False

        End Try

    End Sub

    Private Sub frmReMarriage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strHus As String, strWife As String
        Try

            ' Example: with rboExisting checked, a first person not in the cboHusband items and
            ' cboHusband.Text "0", strHus becomes "0", so bIgnore is set True below.
            If rboNew.Checked Then

                If bMan Then
                    strHus = cboFirstPerson.Text
                    strWife = "0"
                Else
                    strHus = "0"
                    strWife = cboFirstPerson.Text
                End If

            Else
                If bMan Then
                    strHus = cboFirstPerson.Text
                    strWife = cboWife.Text
                Else
                    strHus = cboHusband.Text
                    strWife = cboFirstPerson.Text
                End If
            End If

            ' An invalid couple sets bIgnore. Otherwise it keeps what Accept or Cancel set, and
            ' stays False if the form is closed another way.
            If (strHus = "0") And (strWife = "0") And rboNew.Checked Then
                bIgnore = True
            ElseIf ((strHus = "0") Or (strWife = "0")) And rboExisting.Checked Then
                bIgnore = True
            End If


            ' Silent is always False from this form.
            RaiseEvent Couple(strHus, strWife, bIgnore, False)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAccept.Click
        bIgnore = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        bIgnore = True
        Me.Close()
    End Sub

End Class
