Imports System.Reflection

' The program's forms share one database file and Mono's one windowing thread: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes that the code under test shows while it runs on the test's thread:
''' each box gets a click on the next button text queued in the constructor, else on its first
''' button (OK or Yes). The texts of the boxes are kept in Texts, in order.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim wanted As String = If(answers.Count > 0, answers.Dequeue(), Nothing)
                Dim boutons() As Button = f.Controls.OfType(Of Button)().ToArray()
                Dim bouton As Button = If(boutons.FirstOrDefault(Function(b) b.Text = wanted), boutons(0))
                bouton.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
