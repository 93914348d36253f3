' Builds an ISO 9660 image with Joliet names from a chosen folder, inside a form that allows only
' one running instance. Button1_Click checks the output folder, the file name and the source
' folder, counts the source files, then awaits CreateIsoFromFolder. CreateIsoFromFolder walks the
' tree through AddFolderToIso on the UI thread, registering each file with a CDBuilder, and then
' writes the image on a worker task to a ".tmp" file that is renamed into place only on success.
' Stopping early rests on the CancelRequested flag, set by Button2 or by the close confirmation
' and polled between files and after the build.
Imports System.IO
Imports System.Text
Imports DiscUtils.Iso9660
Imports System.Threading

Public Class Form1

    Private contextMenuStripDgv As ContextMenuStrip

    ''' <summary>
    ''' Reset to False at the start of each run. It is only read at poll points, so a cancel during
    ''' builder.Build takes effect after the whole image has been written.
    ''' </summary>
    Private CancelRequested As Boolean = False
    ''' <summary>
    ''' Set when the user confirms closing during a run; Button1_Click then closes the form once the
    ''' cancellation has finished, and FormClosing lets that second close through.
    ''' </summary>
    Private CloseAfterCancel As Boolean = False
    Private CloseRequested As Boolean = False

    ''' <summary>
    ''' Shared named mutex that keeps a second copy of the program from running; created in
    ''' Form1_Load and released in Form1_FormClosed.
    ''' </summary>
    Private Shared AppMutex As Mutex

    ''' <summary>
    ''' Progress counters for the current run: AddFolderToIso raises ProcessedFiles by one per file
    ''' added, against the TotalFiles figure from CountFiles.
    ''' </summary>
    Private ProcessedFiles As Long = 0
    Private TotalFiles As Long = 0

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Only raises the flag; the work stops at the next check in AddFolderToIso or
        ' CreateIsoFromFolder. Disabling the button keeps the request from being repeated.
        CancelRequested = True

        Button2.Enabled = False
        Label1.Text = "ISO作成をキャンセルしています..."
    End Sub

    Private Function CheckWritePermission(folderPath As String) As Boolean
        ' The GUID in "N" form (32 hex digits, no hyphens) gives a name that will not clash with
        ' an existing file in the target folder.
        Dim testFilePath As String =
                Path.Combine(
            folderPath,
            ".hm_ios_write_test_" & Guid.NewGuid().ToString("N") & ".tmp"
        )

        Try
            ' Actually creating and writing a file is the test, so any refusal, whether from
            ' permissions, a read-only medium or a full disk, surfaces as an exception and gives
            ' False.
            Using fs As FileStream = File.Create(testFilePath)
                Dim data As Byte() = Encoding.UTF8.GetBytes("HM_IOS_WRITE_TEST")
                fs.Write(data, 0, data.Length)
            End Using

            File.Delete(testFilePath)
            Return True

        Catch
            ' Cleanup after a failed write is best effort, and a second failure is ignored so the
            ' method still returns False.
            If File.Exists(testFilePath) Then
                Try
                    File.Delete(testFilePath)
                Catch
                End Try
            End If

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts files in the folder and all subfolders by recursion; folders themselves are not
    ''' counted. An unreadable folder throws, and the exception reaches the Catch in Button1_Click.
    ''' </summary>
    Private Function CountFiles(folderPath As String) As Long
        Dim fileCount As Long = 0

        Dim files As String() = Directory.GetFiles(folderPath)
        For Each filePath In files
            fileCount = fileCount + 1
        Next

        Dim dirs As String() = Directory.GetDirectories(folderPath)
        For Each subDir In dirs
            fileCount = fileCount + CountFiles(subDir)
        Next

        Return fileCount
    End Function

    ''' <summary>
    ''' Sums file lengths recursively; a file whose size cannot be read is skipped, but an
    ''' unreadable folder still throws.
    ''' </summary>
    Private Function GetFolderSize(folderPath As String) As Long
        Dim totalSize As Long = 0

        Dim files As String() = Directory.GetFiles(folderPath)
        For Each filePath In files
            Try
                Dim info As New FileInfo(filePath)
                totalSize = totalSize + info.Length
            Catch
            End Try
        Next

        Dim dirs As String() = Directory.GetDirectories(folderPath)
        For Each subDir In dirs
            totalSize = totalSize + GetFolderSize(subDir)
        Next

        Return totalSize
    End Function

    Private Sub AddFolderToIso(
    builder As CDBuilder,
    folderPath As String,
    isoPath As String
)
        ' Adds the files of this folder first, then recurses into each subfolder, so each
        ' directory is registered before its contents. At the root isoPath is empty, and
        ' Path.Combine("", name) gives just the name.
        Dim files As String() = Directory.GetFiles(folderPath)
        For Each filePath In files
            If CancelRequested Then Exit Sub

            ' CDBuilder splits the paths inside the image at "\", whatever the local separator is.
            Dim isoFilePath As String = Path.Combine(
            isoPath,
            Path.GetFileName(filePath)
        ).Replace(Path.DirectorySeparatorChar, "\"c)

            ' Only records the mapping from the image path to the source file; the file is read
            ' later, when CreateIsoFromFolder calls builder.Build.
            builder.AddFile(isoFilePath, filePath)

            ProcessedFiles += 1

            If TotalFiles > 0 Then
                ' "/" gives a Double, which CInt rounds to the nearest whole number. For example 2
                ' of 3 files is 66.67, shown as 67. The clamps keep the value inside the 0 to 100
                ' range set in Form1_Load, because an out-of-range Value would throw.
                Dim percent As Integer = CInt((ProcessedFiles * 100) / TotalFiles)

                If percent > 100 Then
                    percent = 100
                End If
                If percent < 0 Then
                    percent = 0
                End If

                ProgressBar1.Value = percent
            End If

            Label1.Text =
            ProcessedFiles.ToString() & " / " &
            TotalFiles.ToString() & "   " &
            Path.GetFileName(filePath)

            ' The walk runs on the UI thread, so this call lets the form repaint and handle a
            ' Button2 click, which is what makes the CancelRequested checks able to see a cancel.
            Application.DoEvents()

            If CancelRequested Then Exit Sub
        Next

        Dim dirs As String() = Directory.GetDirectories(folderPath)
        For Each subDir In dirs
            If CancelRequested Then Exit For

            Dim dirName As String = Path.GetFileName(subDir)
            ' The directory must be added before the recursive call adds files beneath isoDirPath.
            Dim isoDirPath As String = Path.Combine(isoPath, dirName).Replace(Path.DirectorySeparatorChar, "\"c)

            builder.AddDirectory(isoDirPath)

            AddFolderToIso(builder, subDir, isoDirPath)

            If CancelRequested Then Exit For
        Next
    End Sub

    Private Sub TxtPath_DragEnter(
    sender As Object,
    e As DragEventArgs
) Handles TextBox1.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    Private Sub TxtPath_DragDrop(
    sender As Object,
    e As DragEventArgs
) Handles TextBox1.DragDrop

        ' FileDrop data is an array of paths; only the first dropped item is used, whether it is a
        ' file or a folder. Button1_Click later checks that it is a folder.
        TextBox1.Text = e.Data.GetData(DataFormats.FileDrop)(0)

    End Sub

    Private Sub TxtPath2_DragEnter(
    sender As Object,
    e As DragEventArgs
) Handles TextBox2.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    Private Sub TxtPath2_DragDrop(
    sender As Object,
    e As DragEventArgs
) Handles TextBox2.DragDrop

        TextBox2.Text = e.Data.GetData(DataFormats.FileDrop)(0)

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Button1 is disabled only while a run is in progress, so the close is held back and the
        ' user is asked whether to cancel. Any answer except No starts the cancel and marks the
        ' form to close afterwards.
        If Button1.Enabled = False Then
            If CloseAfterCancel = False Then
                e.Cancel = True

                Dim f As New CancelConfirmForm()

                If f.ShowDialog(Me) <> DialogResult.No Then
                    CancelRequested = True
                    CloseAfterCancel = True

                    Button2.Enabled = False
                    Label1.Text = "キャンセル処理中..."

                End If

                f.Dispose()
            End If
        End If

    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        If AppMutex IsNot Nothing Then
            Try
                ' ReleaseMutex throws when this instance never owned the mutex, as happens in a
                ' second instance that found it already held, so the exception is swallowed and
                ' Dispose still runs.
                AppMutex.ReleaseMutex()
            Catch
            End Try

            AppMutex.Dispose()
            AppMutex = Nothing
        End If

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim createdNew As Boolean

        ' Requests initial ownership; createdNew comes back False when another process already
        ' holds a mutex with this name.
        AppMutex = New Mutex(True, "ISOImageCreatorTool_SingleInstance", createdNew)

        If createdNew = False Then
            MessageBox.Show(
                    "ISOイメージ作成ツールは" & vbCrLf &
                    "すでに起動しています。",
                    "ISOイメージ作成ツール",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )

            ' Exit Sub skips the button and progress bar setup for a form that is shutting down.
            Application.Exit()
            Exit Sub
        End If

        Button1.Enabled = True
        Button2.Enabled = False

        ProgressBar1.Style = ProgressBarStyle.Continuous
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0

    End Sub

    Private Sub このソフトについてToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles このソフトについてToolStripMenuItem.Click

        Using dlg As New AboutForm()
            dlg.ShowDialog(Me)
        End Using

    End Sub

    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try
            ' The checks run in this order: output folder, write access, file name, forbidden
            ' characters, source folder, overwrite. Each failure shows a message and leaves before
            ' any state is changed.
            If Directory.Exists(TextBox2.Text) = False Then
                MessageBox.Show(
                "ISOファイルの保存先フォルダーを指定してください。",
                "通知",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )

                Exit Sub
            End If

            If CheckWritePermission(TextBox2.Text) = False Then
                MessageBox.Show(
                "保存先フォルダーに書き込むことができません。" & vbCrLf & vbCrLf &
                TextBox2.Text & vbCrLf & vbCrLf &
                "保存先を確認してください。",
                "書き込みエラー",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )

                Exit Sub
            End If

            If String.IsNullOrWhiteSpace(TextBox4.Text) Then
                MessageBox.Show(
                "ISOファイル名を入力してください。",
                "ISO作成",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )

                Exit Sub
            End If

            Dim invalidChars As Char() = Path.GetInvalidFileNameChars()

            ' The message lists the forbidden characters by hand; the test itself uses the
            ' platform list from GetInvalidFileNameChars.
            If TextBox4.Text.IndexOfAny(invalidChars) >= 0 Then
                MessageBox.Show(
                "ISOファイル名に使用できない文字が含まれています。" & vbCrLf & vbCrLf &
                "使用できない文字：" & vbCrLf &
                "\ / : * ? " & Chr(34) & " < > |",
                "ISO作成",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning
            )

                Exit Sub
            End If

            Dim outputIsoPath As String =
                Path.Combine(
                TextBox2.Text,
                TextBox4.Text & ".iso"
            )

            If Directory.Exists(TextBox1.Text) = False Then
                MessageBox.Show(
            "ISOにするフォルダーを指定してください。",
            "通知",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )

                Exit Sub
            End If

            Dim folderPath As String = TextBox1.Text

            If File.Exists(outputIsoPath) Then
                If MessageBox.Show(
            "同名のISOファイルが存在します。" & vbCrLf & vbCrLf &
            outputIsoPath & vbCrLf & vbCrLf &
            "上書きしますか？",
            "確認",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question
        ) <> DialogResult.Yes Then

                    Exit Sub
                End If
            End If

            ' The flags and counters are shared with AddFolderToIso and CreateIsoFromFolder, so
            ' they must be cleared before each run or a cancel from the last run would stop this
            ' one at once.
            CancelRequested = False
            CloseAfterCancel = False
            CloseRequested = False

            ProcessedFiles = 0
            TotalFiles = 0

            ProgressBar1.Value = 0
            Label1.Text = "ファイル数を調べています..."

            Button1.Enabled = False
            Button2.Enabled = True

            ' Counted before the build so AddFolderToIso can show a percentage. An empty tree
            ' exits here, and Finally restores the buttons.
            TotalFiles = CountFiles(folderPath)

            If TotalFiles = 0 Then
                Label1.Text = "ファイルがありません。"

                MessageBox.Show(
            "指定されたフォルダーにはファイルがありません。" & vbCrLf & vbCrLf &
            "ISOファイルは作成しません。",
            "ISO作成",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )

                Exit Sub
            End If

            Label1.Text = "0 / " & TotalFiles.ToString()

            Dim success As Boolean = Await CreateIsoFromFolder(folderPath, outputIsoPath)

            ' False without a cancel means the leftover temp file could not be deleted, and
            ' CreateIsoFromFolder has shown that error already. Any other False is a cancellation.
            If success = False AndAlso CancelRequested = False Then Exit Sub

            ' Deletes the temporary file again, in case a partial image is still present.
            If success = False OrElse CancelRequested Then
                ' キャンセルされた場合、途中のtmpファイルを削除
                Dim tmpFile As String = outputIsoPath & ".tmp"
                If File.Exists(tmpFile) Then
                    Try
                        File.Delete(tmpFile)
                    Catch
                    End Try
                End If

                ProgressBar1.Value = 0
                Label1.Text = "キャンセルしました。"
                ' Closing here raises FormClosing again, and it now passes because
                ' CloseAfterCancel is True.
                If CloseAfterCancel Then
                    Me.Close()
                    Exit Sub
                End If

                If CloseRequested Then
                    Exit Sub
                End If

                MessageBox.Show(
                    "ISO作成をキャンセルしました。" & vbCrLf &
                    "作成途中のISOファイルは削除しました。",
                    "キャンセル",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )

                Exit Sub
            End If

            If CloseRequested Then
                Exit Sub
            End If

            ProgressBar1.Value = 100
            Label1.Text = "ISO作成完了"

            MessageBox.Show(
            "ISOファイルの作成が完了しました。" & vbCrLf & vbCrLf &
            outputIsoPath,
            "完了",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )

        Catch ex As Exception

            MessageBox.Show(
            ex.Message,
            "エラー",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error
        )

        Finally

            ' Runs on every exit path, including the early exits and exceptions, so the buttons
            ' always return to the idle state and any marquee animation stops.
            ProgressBar1.Style = ProgressBarStyle.Continuous
            ProgressBar1.MarqueeAnimationSpeed = 0

            Button1.Enabled = True
            Button2.Enabled = False

        End Try

    End Sub

    Private Async Function CreateIsoFromFolder(
        sourceFolder As String,
        isoFilePath As String) As Task(Of Boolean)

        ' The image is written under a ".tmp" name so that an existing ISO with the target name
        ' stays intact until a new build has completely succeeded.
        Dim tmpIsoFilePath As String = isoFilePath & ".tmp"

        ' 同名の.tmpファイルが残っていたら削除してからスタート
        If File.Exists(tmpIsoFilePath) Then
            Try
                File.Delete(tmpIsoFilePath)
            Catch ex As Exception
                MessageBox.Show(
                "作成途中のISOファイルを削除できません。" & vbCrLf & vbCrLf &
                tmpIsoFilePath & vbCrLf & vbCrLf &
                ex.Message,
                "エラー",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )

                Return False
            End Try
        End If

        Dim builder As New CDBuilder()
        ' Joliet adds a second directory tree that keeps long Unicode file names next to the
        ' restricted ISO 9660 names.
        builder.UseJoliet = True
        builder.VolumeIdentifier = TextBox3.Text

        AddFolderToIso(builder, sourceFolder, "")

        ' Stopping here means no image file has been created yet.
        If CancelRequested Then Return False

        Label1.Text = "ISOイメージを作成しています..."

        ' Build reports no progress, so the bar switches to a marquee for its duration.
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ProgressBar1.MarqueeAnimationSpeed = 30

        Application.DoEvents()

        Try
            ' Build reads every source file and writes the image, so it runs on a worker thread to
            ' keep the form responsive. The code after Await continues on the UI thread, where it
            ' can touch the controls.
            Await Task.Run(
                Sub()
                    Using isoStream As FileStream =
                File.Create(tmpIsoFilePath)

                        builder.Build(isoStream)

                    End Using
                End Sub
            )

        Catch ex As Exception

            ProgressBar1.Style = ProgressBarStyle.Continuous
            ProgressBar1.MarqueeAnimationSpeed = 0

            ' A failed build leaves a partial file, which is removed before the exception is
            ' rethrown to the Catch in Button1_Click.
            If File.Exists(tmpIsoFilePath) Then
                Try
                    File.Delete(tmpIsoFilePath)
                Catch
                End Try
            End If

            Throw

        End Try

        ProgressBar1.Style = ProgressBarStyle.Continuous
        ProgressBar1.MarqueeAnimationSpeed = 0
        ProgressBar1.Value = 100

        ' A cancel that arrived during the build is only seen here, once the image is complete;
        ' the finished temporary file is discarded.
        If CancelRequested Then
            Label1.Text = "ISO作成をキャンセルしています..."

            If File.Exists(tmpIsoFilePath) Then
                Try
                    File.Delete(tmpIsoFilePath)
                Catch
                End Try
            End If

            Return False
        End If

        If CloseRequested Then
            If File.Exists(tmpIsoFilePath) Then
                Try
                    File.Delete(tmpIsoFilePath)
                Catch
                End Try
            End If

            Return False
        End If

        Label1.Text = "ISOイメージの作成が完了しました。"

        ' 成功した場合の.tmp→本番名置き換え
        If File.Exists(isoFilePath) Then
            File.Delete(isoFilePath)
        End If

        File.Move(tmpIsoFilePath, isoFilePath)

        Return True

    End Function

End Class
