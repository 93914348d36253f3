<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.LblFL = New System.Windows.Forms.Label()
        Me.LblSV = New System.Windows.Forms.Label()
        Me.LblVOL = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.LblNM = New System.Windows.Forms.Label()
        Me.LbISO = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.このソフトについてToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(18, 407)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(275, 34)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "ISOイメージ作成"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = True
        Me.TextBox1.Location = New System.Drawing.Point(18, 87)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(426, 27)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "※ フォルダーをここへドラッグ＆ドロップしてください。"
        '
        'TextBox2
        '
        Me.TextBox2.AllowDrop = True
        Me.TextBox2.Location = New System.Drawing.Point(18, 157)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(426, 28)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = "※ ISOファイルの保存先フォルダーを指定してください。"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(18, 228)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(426, 25)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.Text = "MY_DISC"
        '
        'LblFL
        '
        Me.LblFL.AutoSize = True
        Me.LblFL.Location = New System.Drawing.Point(15, 65)
        Me.LblFL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblFL.Name = "LblFL"
        Me.LblFL.Size = New System.Drawing.Size(138, 18)
        Me.LblFL.TabIndex = 4
        Me.LblFL.Text = "▼ISO化するフォルダー"
        '
        'LblSV
        '
        Me.LblSV.AutoSize = True
        Me.LblSV.Location = New System.Drawing.Point(15, 135)
        Me.LblSV.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSV.Name = "LblSV"
        Me.LblSV.Size = New System.Drawing.Size(138, 18)
        Me.LblSV.TabIndex = 5
        Me.LblSV.Text = "▼ISOファイルの保存先"
        '
        'LblVOL
        '
        Me.LblVOL.AutoSize = True
        Me.LblVOL.Location = New System.Drawing.Point(15, 206)
        Me.LblVOL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblVOL.Name = "LblVOL"
        Me.LblVOL.Size = New System.Drawing.Size(356, 18)
        Me.LblVOL.TabIndex = 6
        Me.LblVOL.Text = "▼ISOボリューム名　※ ISOディスク内で表示される名前です。"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(18, 296)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(353, 25)
        Me.TextBox4.TabIndex = 8
        Me.TextBox4.Text = "output"
        '
        'LblNM
        '
        Me.LblNM.AutoSize = True
        Me.LblNM.Location = New System.Drawing.Point(15, 274)
        Me.LblNM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblNM.Name = "LblNM"
        Me.LblNM.Size = New System.Drawing.Size(278, 18)
        Me.LblNM.TabIndex = 9
        Me.LblNM.Text = "▼ISOファイル名　※「.iso」は自動で付きます。"
        '
        'LbISO
        '
        Me.LbISO.AutoSize = True
        Me.LbISO.Location = New System.Drawing.Point(394, 303)
        Me.LbISO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LbISO.Name = "LbISO"
        Me.LbISO.Size = New System.Drawing.Size(50, 18)
        Me.LbISO.TabIndex = 10
        Me.LbISO.Text = "+　.iso"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 365)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(366, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "ISOイメージを作成するフォルダーと保存先を指定してください。"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Goldenrod
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(304, 407)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 34)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 340)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(426, 10)
        Me.ProgressBar1.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(385, 23)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "■フォルダーからISOイメージファイルを作成します■"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(471, 24)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.このソフトについてToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(48, 20)
        Me.ToolStripMenuItem1.Text = "ヘルプ"
        '
        'このソフトについてToolStripMenuItem
        '
        Me.このソフトについてToolStripMenuItem.Name = "このソフトについてToolStripMenuItem"
        Me.このソフトについてToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.このソフトについてToolStripMenuItem.Text = "このソフトについて"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 464)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LbISO)
        Me.Controls.Add(Me.LblNM)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.LblVOL)
        Me.Controls.Add(Me.LblSV)
        Me.Controls.Add(Me.LblFL)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form1"
        Me.Text = "ISOイメージ作成ツール"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents LblFL As Label
    Friend WithEvents LblSV As Label
    Friend WithEvents LblVOL As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents LblNM As Label
    Friend WithEvents LbISO As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label2 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents このソフトについてToolStripMenuItem As ToolStripMenuItem
End Class
