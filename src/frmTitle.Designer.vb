<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTitle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTitle))
        Me.Label4 = New System.Windows.Forms.Label
        Me.grbStr = New System.Windows.Forms.GroupBox
        Me.cboHani = New System.Windows.Forms.ComboBox
        Me.rdbBC = New System.Windows.Forms.RadioButton
        Me.rdb500 = New System.Windows.Forms.RadioButton
        Me.rdb100 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbNen_All = New System.Windows.Forms.RadioButton
        Me.rdbNen_Part = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboJunle = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboArea = New System.Windows.Forms.ComboBox
        Me.rdbJunleDiv = New System.Windows.Forms.RadioButton
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.rdbAreaDiv = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnHistory = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cboAgeJunle = New System.Windows.Forms.ComboBox
        Me.grbStr.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("HGP創英角ﾎﾟｯﾌﾟ体", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.BlueViolet
        Me.Label4.Location = New System.Drawing.Point(51, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(587, 97)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "みんなの歴史"
        '
        'grbStr
        '
        Me.grbStr.Controls.Add(Me.cboHani)
        Me.grbStr.Controls.Add(Me.rdbBC)
        Me.grbStr.Controls.Add(Me.rdb500)
        Me.grbStr.Controls.Add(Me.rdb100)
        Me.grbStr.ForeColor = System.Drawing.Color.Black
        Me.grbStr.Location = New System.Drawing.Point(42, 162)
        Me.grbStr.Name = "grbStr"
        Me.grbStr.Size = New System.Drawing.Size(297, 99)
        Me.grbStr.TabIndex = 20
        Me.grbStr.TabStop = False
        Me.grbStr.Text = "表示する年範囲"
        '
        'cboHani
        '
        Me.cboHani.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHani.FormattingEnabled = True
        Me.cboHani.Location = New System.Drawing.Point(17, 52)
        Me.cboHani.Name = "cboHani"
        Me.cboHani.Size = New System.Drawing.Size(185, 20)
        Me.cboHani.TabIndex = 4
        '
        'rdbBC
        '
        Me.rdbBC.AutoSize = True
        Me.rdbBC.Location = New System.Drawing.Point(219, 18)
        Me.rdbBC.Name = "rdbBC"
        Me.rdbBC.Size = New System.Drawing.Size(59, 16)
        Me.rdbBC.TabIndex = 3
        Me.rdbBC.Text = "紀元前"
        Me.rdbBC.UseVisualStyleBackColor = True
        '
        'rdb500
        '
        Me.rdb500.AutoSize = True
        Me.rdb500.Checked = True
        Me.rdb500.Location = New System.Drawing.Point(17, 18)
        Me.rdb500.Name = "rdb500"
        Me.rdb500.Size = New System.Drawing.Size(77, 16)
        Me.rdb500.TabIndex = 1
        Me.rdb500.TabStop = True
        Me.rdb500.Text = "500年単位"
        Me.rdb500.UseVisualStyleBackColor = True
        '
        'rdb100
        '
        Me.rdb100.AutoSize = True
        Me.rdb100.Location = New System.Drawing.Point(116, 18)
        Me.rdb100.Name = "rdb100"
        Me.rdb100.Size = New System.Drawing.Size(77, 16)
        Me.rdb100.TabIndex = 2
        Me.rdb100.Text = "100年単位"
        Me.rdb100.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbNen_All)
        Me.GroupBox1.Controls.Add(Me.rdbNen_Part)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(350, 162)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 49)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示する年"
        '
        'rdbNen_All
        '
        Me.rdbNen_All.AutoSize = True
        Me.rdbNen_All.Checked = True
        Me.rdbNen_All.Location = New System.Drawing.Point(17, 18)
        Me.rdbNen_All.Name = "rdbNen_All"
        Me.rdbNen_All.Size = New System.Drawing.Size(52, 16)
        Me.rdbNen_All.TabIndex = 1
        Me.rdbNen_All.TabStop = True
        Me.rdbNen_All.Text = "すべて"
        Me.rdbNen_All.UseVisualStyleBackColor = True
        '
        'rdbNen_Part
        '
        Me.rdbNen_Part.AutoSize = True
        Me.rdbNen_Part.Location = New System.Drawing.Point(116, 18)
        Me.rdbNen_Part.Name = "rdbNen_Part"
        Me.rdbNen_Part.Size = New System.Drawing.Size(156, 16)
        Me.rdbNen_Part.TabIndex = 2
        Me.rdbNen_Part.Text = "データがない年は表示しない"
        Me.rdbNen_Part.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.rdbJunleDiv)
        Me.GroupBox2.Controls.Add(Me.rdbAll)
        Me.GroupBox2.Controls.Add(Me.rdbAreaDiv)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(42, 267)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(605, 106)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "表示形式"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cboJunle)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cboArea)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(246, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(353, 76)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "「全データ一覧表示」選択時のみ、表示する項目を選択できます"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "ジャンル："
        '
        'cboJunle
        '
        Me.cboJunle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJunle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJunle.FormattingEnabled = True
        Me.cboJunle.Location = New System.Drawing.Point(79, 44)
        Me.cboJunle.Name = "cboJunle"
        Me.cboJunle.Size = New System.Drawing.Size(185, 20)
        Me.cboJunle.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "地域："
        '
        'cboArea
        '
        Me.cboArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArea.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboArea.FormattingEnabled = True
        Me.cboArea.Location = New System.Drawing.Point(79, 18)
        Me.cboArea.Name = "cboArea"
        Me.cboArea.Size = New System.Drawing.Size(185, 20)
        Me.cboArea.TabIndex = 4
        '
        'rdbJunleDiv
        '
        Me.rdbJunleDiv.AutoSize = True
        Me.rdbJunleDiv.Location = New System.Drawing.Point(17, 62)
        Me.rdbJunleDiv.Name = "rdbJunleDiv"
        Me.rdbJunleDiv.Size = New System.Drawing.Size(146, 16)
        Me.rdbJunleDiv.TabIndex = 3
        Me.rdbJunleDiv.Text = "「ジャンル」ごとに分類表示"
        Me.rdbJunleDiv.UseVisualStyleBackColor = True
        '
        'rdbAll
        '
        Me.rdbAll.AutoSize = True
        Me.rdbAll.Checked = True
        Me.rdbAll.Location = New System.Drawing.Point(17, 18)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(111, 16)
        Me.rdbAll.TabIndex = 1
        Me.rdbAll.TabStop = True
        Me.rdbAll.Text = "全データ一覧表示"
        Me.rdbAll.UseVisualStyleBackColor = True
        '
        'rdbAreaDiv
        '
        Me.rdbAreaDiv.AutoSize = True
        Me.rdbAreaDiv.Location = New System.Drawing.Point(17, 40)
        Me.rdbAreaDiv.Name = "rdbAreaDiv"
        Me.rdbAreaDiv.Size = New System.Drawing.Size(133, 16)
        Me.rdbAreaDiv.TabIndex = 2
        Me.rdbAreaDiv.Text = "「地域」ごとに分類表示"
        Me.rdbAreaDiv.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(242, 471)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(205, 19)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "★☆　データ管理　☆★"
        '
        'btnHistory
        '
        Me.btnHistory.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHistory.ForeColor = System.Drawing.Color.DarkGreen
        Me.btnHistory.Location = New System.Drawing.Point(255, 493)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(178, 39)
        Me.btnHistory.TabIndex = 27
        Me.btnHistory.Text = "「歴史」データ管理"
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(220, 573)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(249, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "2008 fentedex All Right Reserved."
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(255, 379)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(178, 39)
        Me.btnStart.TabIndex = 23
        Me.btnStart.Text = "年表作成"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("HGP創英角ﾎﾟｯﾌﾟ体", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label6.Location = New System.Drawing.Point(204, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 35)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "～人に歴史あり～"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboAgeJunle)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(350, 217)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(297, 44)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "使用する時代分類"
        '
        'cboAgeJunle
        '
        Me.cboAgeJunle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgeJunle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboAgeJunle.FormattingEnabled = True
        Me.cboAgeJunle.Location = New System.Drawing.Point(17, 18)
        Me.cboAgeJunle.Name = "cboAgeJunle"
        Me.cboAgeJunle.Size = New System.Drawing.Size(185, 20)
        Me.cboAgeJunle.TabIndex = 5
        '
        'frmTitle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(688, 595)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHistory)
        Me.Controls.Add(Me.grbStr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTitle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "みんなの歴史"
        Me.grbStr.ResumeLayout(False)
        Me.grbStr.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grbStr As System.Windows.Forms.GroupBox
    Friend WithEvents rdb500 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb100 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbBC As System.Windows.Forms.RadioButton
    Friend WithEvents cboHani As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbNen_All As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNen_Part As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbJunleDiv As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAreaDiv As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboJunle As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboArea As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboAgeJunle As System.Windows.Forms.ComboBox

End Class
