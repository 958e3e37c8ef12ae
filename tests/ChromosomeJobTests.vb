Public Class ChromosomeJobTests

End Class

''' <summary>
''' Types each queued text into the modal input form that is open (Input_Form or InputBox) and
''' presses its OK, the way Dialogs answers message boxes.
''' </summary>
Public Class Typist
    Implements IDisposable

    Private Texts As Queue(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray Texts() As String)
        Me.Texts = New Queue(Of String)(Texts)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
        If Texts.Count = 0 OrElse f Is Nothing OrElse Not f.Modal OrElse f.GetType.Name = "MessageBoxForm" Then Exit Sub
        Dim c As IEnumerable(Of Control) = All(f)
        c.OfType(Of TextBox)().First().Text = Texts.Dequeue()
        c.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Private Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
