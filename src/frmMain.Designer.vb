<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.vsbMain = New System.Windows.Forms.VScrollBar
        Me.SplitTop = New System.Windows.Forms.SplitContainer
        Me.lblHeight = New System.Windows.Forms.Label
        Me.hsbMain = New System.Windows.Forms.HScrollBar
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.picBack = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SplitButtom = New System.Windows.Forms.SplitContainer
        Me.dgvNen = New System.Windows.Forms.DataGridView
        Me.dgvAge = New System.Windows.Forms.DataGridView
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.lblLoad = New System.Windows.Forms.Label
        Me.SplitTop.Panel1.SuspendLayout()
        Me.SplitTop.Panel2.SuspendLayout()
        Me.SplitTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitButtom.Panel1.SuspendLayout()
        Me.SplitButtom.Panel2.SuspendLayout()
        Me.SplitButtom.SuspendLayout()
        CType(Me.dgvNen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'vsbMain
        '
        Me.vsbMain.Dock = System.Windows.Forms.DockStyle.Right
        Me.vsbMain.LargeChange = 100
        Me.vsbMain.Location = New System.Drawing.Point(763, 0)
        Me.vsbMain.Name = "vsbMain"
        Me.vsbMain.Size = New System.Drawing.Size(17, 396)
        Me.vsbMain.SmallChange = 50
        Me.vsbMain.TabIndex = 2
        Me.vsbMain.TabStop = True
        '
        'SplitTop
        '
        Me.SplitTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTop.Location = New System.Drawing.Point(0, 0)
        Me.SplitTop.Name = "SplitTop"
        Me.SplitTop.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitTop.Panel1
        '
        Me.SplitTop.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitTop.Panel1.Controls.Add(Me.lblHeight)
        Me.SplitTop.Panel1.Controls.Add(Me.hsbMain)
        Me.SplitTop.Panel1.Controls.Add(Me.vsbMain)
        Me.SplitTop.Panel1.Controls.Add(Me.pnlMain)
        '
        'SplitTop.Panel2
        '
        Me.SplitTop.Panel2.Controls.Add(Me.SplitButtom)
        Me.SplitTop.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitTop.Size = New System.Drawing.Size(782, 534)
        Me.SplitTop.SplitterDistance = 398
        Me.SplitTop.SplitterWidth = 2
        Me.SplitTop.TabIndex = 2
        Me.SplitTop.Visible = False
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(553, 114)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(50, 12)
        Me.lblHeight.TabIndex = 4
        Me.lblHeight.Text = "lblHeight"
        Me.lblHeight.Visible = False
        '
        'hsbMain
        '
        Me.hsbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hsbMain.LargeChange = 100
        Me.hsbMain.Location = New System.Drawing.Point(0, 379)
        Me.hsbMain.Name = "hsbMain"
        Me.hsbMain.Size = New System.Drawing.Size(763, 17)
        Me.hsbMain.SmallChange = 50
        Me.hsbMain.TabIndex = 3
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.picBack)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(392, 192)
        Me.pnlMain.TabIndex = 1
        '
        'picBack
        '
        Me.picBack.BackColor = System.Drawing.Color.White
        Me.picBack.Location = New System.Drawing.Point(0, 0)
        Me.picBack.Name = "picBack"
        Me.picBack.Size = New System.Drawing.Size(278, 136)
        Me.picBack.TabIndex = 0
        Me.picBack.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(127, 32767)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'SplitButtom
        '
        Me.SplitButtom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitButtom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitButtom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitButtom.Location = New System.Drawing.Point(0, 0)
        Me.SplitButtom.Name = "SplitButtom"
        '
        'SplitButtom.Panel1
        '
        Me.SplitButtom.Panel1.Controls.Add(Me.dgvNen)
        '
        'SplitButtom.Panel2
        '
        Me.SplitButtom.Panel2.Controls.Add(Me.dgvAge)
        Me.SplitButtom.Size = New System.Drawing.Size(782, 134)
        Me.SplitButtom.SplitterDistance = 611
        Me.SplitButtom.SplitterWidth = 2
        Me.SplitButtom.TabIndex = 4
        '
        'dgvNen
        '
        Me.dgvNen.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvNen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvNen.Location = New System.Drawing.Point(0, 0)
        Me.dgvNen.Name = "dgvNen"
        Me.dgvNen.RowHeadersVisible = False
        Me.dgvNen.RowTemplate.Height = 21
        Me.dgvNen.Size = New System.Drawing.Size(609, 132)
        Me.dgvNen.TabIndex = 4
        '
        'dgvAge
        '
        Me.dgvAge.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvAge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAge.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAge.Location = New System.Drawing.Point(0, 0)
        Me.dgvAge.Name = "dgvAge"
        Me.dgvAge.RowHeadersVisible = False
        Me.dgvAge.RowTemplate.Height = 21
        Me.dgvAge.Size = New System.Drawing.Size(167, 132)
        Me.dgvAge.TabIndex = 5
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(89, 270)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(605, 23)
        Me.ProgressBar.TabIndex = 3
        '
        'lblLoad
        '
        Me.lblLoad.AutoSize = True
        Me.lblLoad.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad.Location = New System.Drawing.Point(307, 234)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(168, 19)
        Me.lblLoad.TabIndex = 4
        Me.lblLoad.Text = "データ読み込み中..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(782, 534)
        Me.Controls.Add(Me.lblLoad)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.SplitTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        Me.SplitTop.Panel1.ResumeLayout(False)
        Me.SplitTop.Panel1.PerformLayout()
        Me.SplitTop.Panel2.ResumeLayout(False)
        Me.SplitTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitButtom.Panel1.ResumeLayout(False)
        Me.SplitButtom.Panel2.ResumeLayout(False)
        Me.SplitButtom.ResumeLayout(False)
        CType(Me.dgvNen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents vsbMain As System.Windows.Forms.VScrollBar
    Friend WithEvents SplitTop As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents picBack As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitButtom As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvNen As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAge As System.Windows.Forms.DataGridView
    Friend WithEvents hsbMain As System.Windows.Forms.HScrollBar
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoad As System.Windows.Forms.Label
End Class
