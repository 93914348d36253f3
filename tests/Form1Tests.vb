Imports System.Reflection

Public Class Form1Tests

    <Fact>
    Sub StartOpensForm1WithItsIcon()
        Ui.Run(Sub()
                   Dim shown As Form1 = Nothing
                   ' My.MyProject.Application.Run blocks this thread in the form's message loop,
                   ' so the checks run from this timer's ticks, which poll every 50 ms until a
                   ' visible Form1 appears.
                   Using t As New Timer With {.Interval = 50}
                       AddHandler t.Tick,
                           Sub()
                               shown = Application.OpenForms.OfType(Of Form1)().FirstOrDefault(Function(f) f.Visible)
                               If shown IsNot Nothing Then
                                   t.Stop()
                                   Assert.Equal("ISOイメージ作成ツール", shown.Text)
                                   Assert.Equal(16, shown.Icon.Width)
                                   ' Closing the main form is what ends the message loop, so Run
                                   ' returns and the Using can end.
                                   shown.Close()
                               End If
                           End Sub
                       t.Start()
                       My.MyProject.Application.Run(New String() {})
                   End Using
                   ' shown was set by the tick, so its being disposed here shows that the form was
                   ' closed, not just hidden.
                   Assert.True(shown.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Sub SecondInstanceShowsItsMessageAndEnds()
        Ui.WithForm(DialogResult.OK,
            Sub(first, answers)
                ' The first Form1's mutex is read by reflection before the second Form1 replaces
                ' the Shared field's value.
                Dim appMutex As FieldInfo = GetType(Form1).GetField("AppMutex", BindingFlags.NonPublic Or BindingFlags.Static)
                Dim firstMutex As Object = appMutex.GetValue(Nothing)
                Dim second As New Form1()
                ' The first form still holds the mutex, so the second one shows a message box and
                ' then disposes itself; the Answerer answers the box with OK and records it.
                second.Show()
                Assert.Contains("すでに起動しています。", Assert.Single(answers.Seen))
                Assert.True(second.IsDisposed)
                ' Application.Exit leaves a quit message that would end the next modal loop.
                Application.DoEvents()
                ' Form1 keeps its mutex in a Shared field, which the second Form1 overwrote: both
                ' are let go here, for the tests after this one to start as a first instance.
                For Each m As Threading.Mutex In {firstMutex, appMutex.GetValue(Nothing)}
                    If m Is Nothing Then Continue For
                    ' ReleaseMutex throws ApplicationException when this thread does not own the
                    ' mutex, and each mutex is disposed either way.
                    Try
                        m.ReleaseMutex()
                    Catch ex As ApplicationException
                    End Try
                    m.Dispose()
                Next
            End Sub)
    End Sub

    <Fact>
    Sub DroppingAFolderFillsItsField()
        Dim folder As String = Ui.NewFolder()
        Ui.WithForm(DialogResult.OK,
            Sub(f, answers)
                For Each box As TextBox In {f.TextBox1, f.TextBox2}
                    Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {folder}),
                                               0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
                    ' The protected handlers are invoked by reflection with one shared
                    ' DragEventArgs, so the drop sees the Effect that was set on enter, as in a
                    ' real drag.
                    For Each handler In {"OnDragEnter", "OnDragDrop"}
                        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {e})
                    Next
                    Assert.Equal(DragDropEffects.Copy, e.Effect)
                    Assert.Equal(folder, box.Text)
                Next
            End Sub)
    End Sub

    <Fact>
    Sub AboutShowsTheVersionAndCloses()
        Ui.WithForm(DialogResult.OK,
            Sub(f, answers)
                ' The menu item opens AboutForm modally, and the Answerer clicks its OK button
                ' after recording its type name and control texts, which include the version
                ' label.
                f.このソフトについてToolStripMenuItem.PerformClick()
                Dim about As String = Assert.Single(answers.Seen)
                Assert.StartsWith("AboutForm", about)
                Assert.Contains(GetType(Form1).Assembly.GetName().Version.ToString(), about)
                ' No AboutForm is left open once its answer has been given.
                Assert.Empty(Application.OpenForms.OfType(Of AboutForm)())
            End Sub)
    End Sub

End Class
