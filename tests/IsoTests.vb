Imports DiscUtils.Iso9660

Public Class IsoTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own empty source and
    ''' destination folders under the temp path.
    ''' </summary>
    Private ReadOnly Source As String = Ui.NewFolder()
    Private ReadOnly Destination As String = Ui.NewFolder()

    Private Sub Fill(f As Form1, name As String)
        f.TextBox1.Text = Source
        f.TextBox2.Text = Destination
        f.TextBox4.Text = name
    End Sub

    ''' <summary>
    ''' Button1 starts the build, and the run counts as over once the form has closed or Button1 is
    ''' enabled again; messages are pumped meanwhile so that dialogs and progress updates go on.
    ''' </summary>
    Private Sub Make(f As Form1)
        f.Button1.PerformClick()
        Ui.PumpUntil(Function() f.IsDisposed OrElse f.Button1.Enabled)
    End Sub

    ''' <summary>Fills Source with 20 files, and has act run as soon as the walk has added one.</summary>
    Private Sub DuringTheWalk(f As Form1, act As Action)
        For i As Integer = 1 To 20
            File.WriteAllText(Path.Combine(Source, i & ".txt"), "x")
        Next
        ' The handler is attached before Make, so act runs mid-build; StartsWith matches only the
        ' label's first count, since "10 / 20" begins with "10" and does not match.
        AddHandler f.Label1.TextChanged, Sub() If f.Label1.Text.StartsWith("1 / 20") Then act()
    End Sub

    ''' <summary>Runs chattr, which alone makes a file that root cannot delete.</summary>
    Private Shared Sub Chattr(flag As String, file As String)
        Using p As Process = Process.Start("chattr", flag & " " & file)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Private Shared Function ReadText(reader As CDReader, name As String) As String
        Using s As Stream = reader.OpenFile(name, FileMode.Open), r As New StreamReader(s)
            Return r.ReadToEnd()
        End Using
    End Function

    <Fact>
    Sub MakesTheIsoWithEveryFolderAndReplacesTheOldOne()
        File.WriteAllText(Path.Combine(Source, "a.txt"), "top")
        Directory.CreateDirectory(Path.Combine(Source, "sub", "空"))
        File.WriteAllText(Path.Combine(Source, "sub", "日本語の長いファイル名です.txt"), "nested")
        Dim iso As String = Path.Combine(Destination, "out.iso")
        ' An existing out.iso and a leftover out.iso.tmp make the run ask before overwriting, and
        ' afterwards only the ISO may remain.
        File.WriteAllText(iso, "old")
        File.WriteAllText(iso & ".tmp", "left by an earlier run")

        ' Yes answers both dialogs in order: the overwrite question first, then the completion
        ' message.
        Ui.WithForm(DialogResult.Yes,
            Sub(f, answers)
                Fill(f, "out")
                f.TextBox3.Text = "VOL_1"
                Make(f)
                Assert.Equal("ISO作成完了", f.Label1.Text)
                Assert.Equal(100, f.ProgressBar1.Value)
                Assert.Contains("上書きしますか", answers.Seen(0))
                Assert.Contains("作成が完了しました", answers.Seen(1))
            End Sub)

        Assert.Equal({iso}, Directory.GetFiles(Destination))
        ' The True argument reads the Joliet tree, which holds the long Japanese file name, and
        ' the empty subfolder must be in the image too.
        Using s As Stream = File.OpenRead(iso), reader As New CDReader(s, True)
            Assert.Equal("VOL_1", reader.VolumeLabel)
            Assert.Equal("top", ReadText(reader, "a.txt"))
            Assert.Equal("nested", ReadText(reader, "sub\日本語の長いファイル名です.txt"))
            Assert.Empty(reader.GetFileSystemEntries("sub\空"))
        End Using
    End Sub

    <Fact>
    Sub ChecksShowTheirMessageAndWriteNothing()
        File.WriteAllText(Path.Combine(Source, "a.txt"), "a")
        Dim old As String = Path.Combine(Destination, "old.iso")
        File.WriteAllText(old, "old")
        Dim empty As String = Ui.NewFolder()
        Directory.CreateDirectory(Path.Combine(empty, "sub"))

        ' No declines the overwrite question, so the case where old.iso already exists stops just
        ' as the other checks do.
        Ui.WithForm(DialogResult.No,
            Sub(f, answers)
                Dim check =
                    Sub(src As String, dest As String, name As String, message As String)
                        ' Clearing Seen first lets Assert.Single prove that each check shows
                        ' exactly one message.
                        answers.Seen.Clear()
                        f.TextBox1.Text = src
                        f.TextBox2.Text = dest
                        f.TextBox4.Text = name
                        f.Button1.PerformClick()
                        Assert.Contains(message, Assert.Single(answers.Seen))
                        ' Each check must leave Destination holding only old.iso, so no ISO or
                        ' .tmp file was started.
                        Assert.Equal({old}, Directory.GetFiles(Destination))
                    End Sub
                check(Source, Path.Combine(Destination, "none"), "x", "保存先フォルダーを指定")
                ' /proc is a folder that nobody, root included, can write in.
                check(Source, "/proc", "x", "書き込むことができません")
                check(Source, Destination, " ", "ファイル名を入力")
                check(Source, Destination, "a/b", "使用できない文字")
                check(Path.Combine(Source, "none"), Destination, "x", "ISOにするフォルダーを指定")
                check(Source, Destination, "old", "上書きしますか")
                ' A folder that holds only an empty subfolder counts as having no files.
                check(empty, Destination, "x", "ファイルがありません")
                ' A leftover .tmp that cannot be deleted is an error, not a cancel.
                Dim locked As String = Path.Combine(Ui.NewFolder(), "x.iso.tmp")
                File.WriteAllText(locked, "")
                ' The immutable flag makes the .tmp undeletable, and Finally clears it so the
                ' folder can be removed afterwards.
                Chattr("+i", locked)
                Try
                    check(Source, Path.GetDirectoryName(locked), "x", "削除できません")
                Finally
                    Chattr("-i", locked)
                End Try
                Assert.True(f.Button1.Enabled)
            End Sub)

        ' The declined overwrite left the old file's contents untouched.
        Assert.Equal("old", File.ReadAllText(old))
    End Sub

    <Fact>
    Sub CancelDuringTheWalkLeavesNoFile()
        Ui.WithForm(DialogResult.OK,
            Sub(f, answers)
                ' Button2 is clicked once the walk has added its first file, and OK answers the
                ' cancellation message.
                DuringTheWalk(f, Sub() f.Button2.PerformClick())
                Fill(f, "out")
                Make(f)
                Assert.Equal("キャンセルしました。", f.Label1.Text)
                Assert.Contains("キャンセルしました", Assert.Single(answers.Seen))
            End Sub)

        ' A cancel leaves neither the ISO nor its .tmp behind.
        Assert.Empty(Directory.GetFiles(Destination))
    End Sub

    <Fact>
    Sub ClosingWhileItRunsAsksAndOnlyNoLetsItFinish()
        Ui.WithForm(DialogResult.No,
            Sub(f, answers)
                ' Closing mid-build shows CancelConfirmForm, where No is clicked, so the form
                ' stays open and the build completes.
                DuringTheWalk(f, Sub() f.Close())
                Fill(f, "out")
                Make(f)
                Assert.StartsWith("CancelConfirmForm", answers.Seen(0))
                Assert.Equal("ISO作成完了", f.Label1.Text)
                Assert.True(answers.Dialogs(0).IsDisposed)
                Assert.True(File.Exists(Path.Combine(Destination, "out.iso")))

                ' On the second run Yes is clicked instead, which closes the form.
                answers.Answer = DialogResult.Yes
                answers.Seen.Clear()
                Fill(f, "second")
                Make(f)
                Assert.StartsWith("CancelConfirmForm", Assert.Single(answers.Seen))
                Assert.True(f.IsDisposed)
            End Sub)

        ' The closed second run left no second.iso and no .tmp beside the first ISO.
        Assert.Equal({Path.Combine(Destination, "out.iso")}, Directory.GetFiles(Destination))
    End Sub

End Class
