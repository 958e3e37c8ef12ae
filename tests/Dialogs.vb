<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes that the program shows while a test runs, so no test waits on a
''' modal dialog: each box gets the next queued button text where it has it, else its first
''' button.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public Answers As New Queue(Of String)
    Public Shown As New List(Of String)
    Private Answered As New List(Of Form)
    Private WithEvents Ticker As New Timer

    Public Sub New(ByVal ParamArray Buttons() As String)
        For Each b As String In Buttons
            Answers.Enqueue(b)
        Next
        Ticker.Interval = 50
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType.Name = "MessageBoxForm" AndAlso Not Answered.Contains(f) Then
                ' Waits for a later tick until the box shows its buttons; a box without the queued
                ' answer gets its first button and leaves the answer for the next box.
                Dim buttons() As Button = f.Controls.OfType(Of Button)().Where(Function(c) c.CanSelect).ToArray()
                If buttons.Length = 0 Then Exit Sub
                Dim b As Button = buttons.FirstOrDefault(Function(c) Answers.Count > 0 AndAlso c.Text.Replace("&", "") = Answers.Peek())
                If b Is Nothing Then b = buttons(0) Else Answers.Dequeue()
                Answered.Add(f)
                Shown.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                b.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Closes every form the test left open, then stops answering.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        Ticker.Dispose()
    End Sub
End Class
