Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Every test shows its forms on the one UI thread below, as the program does; a Form1 left open
' would hold the single-instance mutex for the next test, so none run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the tests' forms on one STA thread and answers the dialogs that they show.</summary>
Friend Module Ui

    ' One thread for all: Mono's WindowsFormsSynchronizationContext posts every Await's
    ' continuation to the thread that first made one.
    Private ReadOnly Work As New BlockingCollection(Of Action)()
    Private ReadOnly UiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Dim t As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                For Each job As Action In Work.GetConsumingEnumerable()
                    job()
                Next
            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Shows a Form1 for body, with an Answerer for its dialogs, and closes it after, as the
    ''' single-instance mutex wants.
    ''' </summary>
    Sub WithForm(answer As DialogResult, body As Action(Of Form1, Answerer))
        Run(Sub()
                Using answers As New Answerer(answer)
                    Dim f As New Form1()
                    Try
                        f.Show()
                        body(f, answers)
                    Finally
                        If Not f.IsDisposed Then f.Close()
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>Pumps the thread's messages until done holds; fails after 60 seconds.</summary>
    Sub PumpUntil(done As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(60)
        While Not done()
            Assert.True(Date.Now < limit, "timed out: " & String.Join(" | ", Application.OpenForms.Cast(Of Form)().Select(Function(x) x.Name & ":" & x.Text & ":" & x.Controls.Cast(Of Control)().Select(Function(c) c.Text).FirstOrDefault())))
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "hmios_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module

''' <summary>
''' Answers each modal dialog with Answer from a timer (MONO.md), and keeps what each showed: a
''' MessageBox's text, or another form's type name and the texts of its controls, and that form
''' in Dialogs.
''' </summary>
Friend Class Answerer
    Implements IDisposable

    Public Answer As DialogResult
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Dialogs As New List(Of Form)
    Private WithEvents Ticker As New System.Windows.Forms.Timer With {.Interval = 50}

    Sub New(answer As DialogResult)
        Me.Answer = answer
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then
                    Seen.Add(CStr(text.GetValue(f)))
                    f.DialogResult = Answer
                Else
                    ' The project's own dialogs are answered through their buttons; one that has none
                    ' for Answer is aborted, and Seen tells so.
                    Dim button As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = Answer)
                    If button Is Nothing Then
                        Seen.Add("no " & Answer.ToString() & " button on " & f.GetType().Name)
                        f.DialogResult = DialogResult.Abort
                    Else
                        Seen.Add(f.GetType().Name & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                        Dialogs.Add(f)
                        button.PerformClick()
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub

End Class
