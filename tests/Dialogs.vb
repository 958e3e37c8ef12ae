<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes that the program shows while a test runs, so no test waits on a
''' modal dialog: each box gets the next queued button text, or its first button.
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
                Answered.Add(f)
                Dim text As String = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                Shown.Add(text)
                Dim want As String = If(Answers.Count > 0, Answers.Dequeue(), "")
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso (want = "" OrElse c.Text.Replace("&", "") = want) Then
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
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
