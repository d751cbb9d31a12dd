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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblCpu = New System.Windows.Forms.Label()
        Me.lblMaker = New System.Windows.Forms.Label()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.lblCore = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboMax = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboThread = New System.Windows.Forms.ComboBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl1T = New System.Windows.Forms.Label()
        Me.lbl100M = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl1M = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl10M = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl100K = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl10K = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnViewWeb = New System.Windows.Forms.Button()
        Me.btnWeb = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCpu
        '
        Me.lblCpu.AutoSize = True
        Me.lblCpu.Location = New System.Drawing.Point(125, 49)
        Me.lblCpu.Name = "lblCpu"
        Me.lblCpu.Size = New System.Drawing.Size(28, 12)
        Me.lblCpu.TabIndex = 1
        Me.lblCpu.Text = "CPU"
        '
        'lblMaker
        '
        Me.lblMaker.AutoSize = True
        Me.lblMaker.Location = New System.Drawing.Point(125, 9)
        Me.lblMaker.Name = "lblMaker"
        Me.lblMaker.Size = New System.Drawing.Size(36, 12)
        Me.lblMaker.TabIndex = 2
        Me.lblMaker.Text = "Maker"
        '
        'lblModel
        '
        Me.lblModel.AutoSize = True
        Me.lblModel.Location = New System.Drawing.Point(125, 29)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(35, 12)
        Me.lblModel.TabIndex = 3
        Me.lblModel.Text = "Model"
        '
        'lblCore
        '
        Me.lblCore.AutoSize = True
        Me.lblCore.Location = New System.Drawing.Point(125, 69)
        Me.lblCore.Name = "lblCore"
        Me.lblCore.Size = New System.Drawing.Size(29, 12)
        Me.lblCore.TabIndex = 4
        Me.lblCore.Text = "Core"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "検索範囲"
        '
        'cboMax
        '
        Me.cboMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMax.FormattingEnabled = True
        Me.cboMax.Items.AddRange(New Object() {"10,000", "100,000", "1,000,000", "10,000,000", "100,000,000", "1,000,000,000"})
        Me.cboMax.Location = New System.Drawing.Point(14, 24)
        Me.cboMax.Name = "cboMax"
        Me.cboMax.Size = New System.Drawing.Size(101, 20)
        Me.cboMax.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "スレッド数"
        '
        'cboThread
        '
        Me.cboThread.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboThread.FormattingEnabled = True
        Me.cboThread.Items.AddRange(New Object() {"1", "2", "4", "8", "12", "16"})
        Me.cboThread.Location = New System.Drawing.Point(14, 67)
        Me.cboThread.Name = "cboThread"
        Me.cboThread.Size = New System.Drawing.Size(101, 20)
        Me.cboThread.TabIndex = 2
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(14, 104)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(140, 30)
        Me.btnStart.TabIndex = 3
        Me.btnStart.Text = "開始"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl1T)
        Me.GroupBox1.Controls.Add(Me.lbl100M)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lbl1M)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lbl10M)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl100K)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbl10K)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(205, 113)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 157)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "結果"
        '
        'lbl1T
        '
        Me.lbl1T.AutoSize = True
        Me.lbl1T.Location = New System.Drawing.Point(103, 125)
        Me.lbl1T.Name = "lbl1T"
        Me.lbl1T.Size = New System.Drawing.Size(41, 12)
        Me.lbl1T.TabIndex = 0
        Me.lbl1T.Text = "未計測"
        '
        'lbl100M
        '
        Me.lbl100M.AutoSize = True
        Me.lbl100M.Location = New System.Drawing.Point(103, 105)
        Me.lbl100M.Name = "lbl100M"
        Me.lbl100M.Size = New System.Drawing.Size(41, 12)
        Me.lbl100M.TabIndex = 0
        Me.lbl100M.Text = "未計測"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "1,000,000,000　:"
        '
        'lbl1M
        '
        Me.lbl1M.AutoSize = True
        Me.lbl1M.Location = New System.Drawing.Point(103, 65)
        Me.lbl1M.Name = "lbl1M"
        Me.lbl1M.Size = New System.Drawing.Size(41, 12)
        Me.lbl1M.TabIndex = 0
        Me.lbl1M.Text = "未計測"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "100,000,000　:"
        '
        'lbl10M
        '
        Me.lbl10M.AutoSize = True
        Me.lbl10M.Location = New System.Drawing.Point(103, 85)
        Me.lbl10M.Name = "lbl10M"
        Me.lbl10M.Size = New System.Drawing.Size(41, 12)
        Me.lbl10M.TabIndex = 0
        Me.lbl10M.Text = "未計測"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "1,000,000　:"
        '
        'lbl100K
        '
        Me.lbl100K.AutoSize = True
        Me.lbl100K.Location = New System.Drawing.Point(103, 45)
        Me.lbl100K.Name = "lbl100K"
        Me.lbl100K.Size = New System.Drawing.Size(41, 12)
        Me.lbl100K.TabIndex = 0
        Me.lbl100K.Text = "未計測"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "10,000,000　:"
        '
        'lbl10K
        '
        Me.lbl10K.AutoSize = True
        Me.lbl10K.Location = New System.Drawing.Point(103, 25)
        Me.lbl10K.Name = "lbl10K"
        Me.lbl10K.Size = New System.Drawing.Size(41, 12)
        Me.lbl10K.TabIndex = 0
        Me.lbl10K.Text = "未計測"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "100,000　:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "10,000　:"
        '
        'btnViewWeb
        '
        Me.btnViewWeb.Location = New System.Drawing.Point(14, 238)
        Me.btnViewWeb.Name = "btnViewWeb"
        Me.btnViewWeb.Size = New System.Drawing.Size(140, 30)
        Me.btnViewWeb.TabIndex = 5
        Me.btnViewWeb.Text = "WEBランキングを見る"
        Me.btnViewWeb.UseVisualStyleBackColor = True
        '
        'btnWeb
        '
        Me.btnWeb.Enabled = False
        Me.btnWeb.Location = New System.Drawing.Point(14, 202)
        Me.btnWeb.Name = "btnWeb"
        Me.btnWeb.Size = New System.Drawing.Size(140, 30)
        Me.btnWeb.TabIndex = 4
        Me.btnWeb.Text = "WEBランキングに投稿"
        Me.btnWeb.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 280)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "ニックネーム"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(12, 295)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(141, 19)
        Me.txtUserName.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 325)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 12)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "コメント"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(12, 340)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(431, 19)
        Me.txtComment.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 372)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 12)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "プライバシーポリシー"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 384)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(423, 36)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "WEBランキングに参加すると、インターネット上のサイトに100,000,000までの素数の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "計測結果、製造メーカー、製品名、CPU、CPUコア数、素数ベンチのバージ" &
    "ョン、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ニックネーム、コメントが掲載されます。素数ベンチは個人情報を収集することはありません。"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 434)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.btnWeb)
        Me.Controls.Add(Me.btnViewWeb)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.cboThread)
        Me.Controls.Add(Me.cboMax)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCore)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lblMaker)
        Me.Controls.Add(Me.lblCpu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "素数ベンチx86"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCpu As System.Windows.Forms.Label
    Friend WithEvents lblMaker As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents lblCore As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMax As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboThread As System.Windows.Forms.ComboBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl1T As System.Windows.Forms.Label
    Friend WithEvents lbl100M As System.Windows.Forms.Label
    Friend WithEvents lbl1M As System.Windows.Forms.Label
    Friend WithEvents lbl10M As System.Windows.Forms.Label
    Friend WithEvents lbl100K As System.Windows.Forms.Label
    Friend WithEvents lbl10K As System.Windows.Forms.Label
    Friend WithEvents btnViewWeb As System.Windows.Forms.Button
    Friend WithEvents btnWeb As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
