Imports System.Reflection

''' <summary>
''' Answers, in order, the modal dialogs a job opens (message boxes, input boxes and the program's
''' own dialogs) from a timer on the UI thread, and records each one's message. A dialog with no
''' answer left is closed, so a test never waits on one.
''' </summary>
Public NotInheritable Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 50}

    Public Sub New(ParamArray answers() As Action(Of Form))
        Me.answers = New Queue(Of Action(Of Form))(answers)
        tmr.Start()
    End Sub

    ''' <summary>Clicks the button with this text.</summary>
    Public Shared Function Press(text As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f).First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>Types into the dialog's first text box, then clicks the button.</summary>
    Public Shared Function Type(text As String, Optional button As String = "OK") As Action(Of Form)
        Return Sub(f)
                   Find(Of TextBox)(f).First().Text = text
                   Press(button)(f)
               End Sub
    End Function

    Public Shared Function Find(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is T, {c}, {}).Concat(Find(Of T)(c))).Cast(Of T)
    End Function

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not handled.Contains(x)).ToArray
            handled.Add(f)
            Dim text = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
            Messages.Add(If(text, String.Join("|", Find(Of Label)(f).Select(Function(l) l.Text))))
            ' Run from the message loop, not inside Tick, so a dialog the answer opens is answered too.
            Dim answer As Action(Of Form) = If(answers.Count > 0, answers.Dequeue(), Sub(x) x.Close())
            f.BeginInvoke(Sub()
                              Try
                                  answer(f)
                              Catch ex As Exception
                                  ' An answer that does not fit this dialog closes it instead.
                                  Messages.Add("Not answered: " & ex.Message)
                                  f.Close()
                              End Try
                          End Sub)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class
