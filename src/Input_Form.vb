Public Class Input_Form

    Public Enum Value_Type
        tSingle
        tInteger
        tString
        email
        tDouble
    End Enum

#Region " Variables "
    Dim sPrompt As String
    Dim sTitle As String
    Dim sValue As String
    ''' <summary>
    ''' Selects which branch of OK_Button_Click checks the entry.
    ''' </summary>
    Dim VT As Value_Type
    ''' <summary>
    ''' Bounds are inclusive: a numeric range for the number types and the allowed trimmed length
    ''' for text; the e-mail branch ignores them.
    ''' </summary>
    Dim dmax As Double
    Dim dmin As Double

#End Region

#Region " Properties "
    ''' <summary>
    ''' Each conversion property parses sValue on every read, so it throws if sValue is not numeric,
    ''' for example after Cancel with a non-numeric default; CInt rounds halves to even, so "2.5"
    ''' gives 2.
    ''' </summary>
    Public ReadOnly Property ToInteger() As Integer
        Get
            Return CInt(sValue)
        End Get
    End Property

    Public ReadOnly Property ToSingle() As Single
        Get
            Return CSng(sValue)
        End Get

    End Property

    Public ReadOnly Property ToDouble() As Double
        Get
            Return CDbl(sValue)
        End Get

    End Property

    Public ReadOnly Property TextToString() As String
        Get
            Return sValue
        End Get

    End Property
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The type check below looks at Maximum and throws before the form is shown, e.g. for tInteger
    ''' with Maximum 3e9, which exceeds Int32.MaxValue (2147483647).
    ''' </summary>
    Public Sub New(ByVal Prompt As String, ByVal Value As String, ByVal Title As String, ByVal Maximum As Double, ByVal Minimum As Double, ByVal Data_Type As Value_Type)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Data_Type
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        dmax = Maximum
        dmin = Minimum
        Select Case VT
            Case Value_Type.tInteger
                If dmax > Int32.MaxValue Or dmax < Int32.MinValue Then
                    Throw New Exception("Out of range of a integer")
                End If
            Case Value_Type.tSingle
                If dmax > Single.MaxValue Or dmax < Single.MinValue Then
                    Throw New Exception("Out of range of a single")
                End If
            Case Value_Type.tDouble
                If dmax > Double.MaxValue Or dmax < Double.MinValue Then
                    Throw New Exception("Out of range of a double")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Text constructor: fixes VT to tString and reuses dmin/dmax as the allowed length of the
    ''' trimmed text, so Minimum_length 1 rejects blank input.
    ''' </summary>
    Public Sub New(ByVal Prompt As String, ByVal Value As String, ByVal Maximum_length As Integer, ByVal Minimum_length As Integer, ByVal Title As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Value_Type.tString
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        dmax = Maximum_length
        dmin = Minimum_length
    End Sub

#End Region

#Region " Event methods "
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Select Case VT
            Case Value_Type.tInteger
                Try
                    ' A non-numeric entry makes CInt throw as well, so it reaches the same Catch
                    ' and gets the range message.
                    Dim i As Integer = CInt(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    Else
                        sValue = txtInput.Text.Trim
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Catch ep As Exception
                    MsgBox("You entered a number out of the required range" & vbNewLine & "(" & CInt(dmin) & " - " & CInt(dmax) & ")", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Input Error")
                End Try

            Case Value_Type.tSingle
                Try
                    Dim i As Single = CSng(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    Else
                        ' Stores the parsed value re-formatted rather than the typed text, so "
                        ' 1.50 " is saved as "1.5".
                        sValue = i.ToString
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Catch ep As Exception
                    MsgBox("You entered a number out of the required range" & vbNewLine & "(" & CSng(dmin) & " - " & CSng(dmax) & ")", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Input Error")
                End Try

            Case Value_Type.tDouble
                Try
                    Dim i As Double = CDbl(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    Else
                        sValue = txtInput.Text.Trim
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Catch ep As Exception
                    MsgBox("You entered a number out of the required range" & vbNewLine & "(" & dmin & " - " & dmax & ")", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Input Error")
                End Try

            Case Value_Type.tString
                Try
                    Dim i As Integer = txtInput.Text.Trim.Length
                    ' sValue takes the trimmed text before the length check, so a rejected entry
                    ' is still what TextToString returns if the dialog is then cancelled.
                    sValue = txtInput.Text.Trim
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Catch ep As Exception
                    MsgBox("The text is not the expected length" & vbNewLine & "(" & CInt(dmin) & " - " & CInt(dmax) & ")", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Input Error")
                End Try

            Case Value_Type.email
                Try
                    ' MailAddress throws on text that is not an e-mail address.
                    sValue = New Net.Mail.MailAddress(txtInput.Text.Trim).Address
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Catch ep As Exception
                    MsgBox("You entered an invalid e-mail address.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Input Error")
                End Try
        End Select
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves sValue unchanged, so it still holds the constructor's value or the last
        ' stored text.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Input_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = sTitle
        lblText.Text = sPrompt
        txtInput.Text = sValue
        ' Selecting the default text and focusing the box lets the first keystroke replace it.
        txtInput.SelectAll()
        txtInput.Focus()
    End Sub
#End Region

End Class
