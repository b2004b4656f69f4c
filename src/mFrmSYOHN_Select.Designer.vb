<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmSYOHN_Select
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTITLE = New System.Windows.Forms.Label
        Me.dgvSYOHN = New System.Windows.Forms.DataGridView
        Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86
        Me.lblクラス = New System.Windows.Forms.Label
        Me.txtHINBAN = New NnsTextBox.NnsTextBox
        Me.lbl店舗 = New System.Windows.Forms.Label
        Me.txt店舗 = New NnsTextBox.NnsTextBox
        Me.lbl店舗名 = New System.Windows.Forms.Label
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.cboメーカーF = New System.Windows.Forms.ComboBox
        Me.lblメーカー名F = New System.Windows.Forms.Label
        Me.txtMAKER = New NnsTextBox.NnsTextBox
        Me.lblメーカー = New System.Windows.Forms.Label
        Me.lblMemo1 = New System.Windows.Forms.Label
        Me.SYOHN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SNAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIIRE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Maker = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SETDATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DELDATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Flag = New System.Windows.Forms.DataGridViewButtonColumn
        CType(Me.dgvSYOHN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.Yellow
        Me.lblTITLE.Location = New System.Drawing.Point(4, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(788, 28)
        Me.lblTITLE.TabIndex = 78
        Me.lblTITLE.Text = "商品マスタ選択"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvSYOHN
        '
        Me.dgvSYOHN.AllowUserToAddRows = False
        Me.dgvSYOHN.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSYOHN.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSYOHN.ColumnHeadersHeight = 24
        Me.dgvSYOHN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSYOHN.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SYOHN, Me.SNAME, Me.SIIRE, Me.Maker, Me.SETDATE, Me.DELDATE, Me.Flag})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSYOHN.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSYOHN.Location = New System.Drawing.Point(4, 116)
        Me.dgvSYOHN.MultiSelect = False
        Me.dgvSYOHN.Name = "dgvSYOHN"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSYOHN.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSYOHN.RowHeadersVisible = False
        Me.dgvSYOHN.RowHeadersWidth = 4
        Me.dgvSYOHN.RowTemplate.Height = 21
        Me.dgvSYOHN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvSYOHN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSYOHN.Size = New System.Drawing.Size(788, 488)
        Me.dgvSYOHN.TabIndex = 7
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 608)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(796, 92)
        Me.CntFP.TabIndex = 95
        '
        'lblクラス
        '
        Me.lblクラス.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblクラス.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblクラス.Location = New System.Drawing.Point(12, 44)
        Me.lblクラス.Name = "lblクラス"
        Me.lblクラス.Size = New System.Drawing.Size(120, 20)
        Me.lblクラス.TabIndex = 20
        Me.lblクラス.Text = "品番　:"
        Me.lblクラス.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHINBAN
        '
        Me.txtHINBAN.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHINBAN.Location = New System.Drawing.Point(132, 44)
        Me.txtHINBAN.MaxLength = 15
        Me.txtHINBAN.Name = "txtHINBAN"
        Me.txtHINBAN.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.All_MODE
        Me.txtHINBAN.NnsDecimal = 0
        Me.txtHINBAN.NnsDefault = ""
        Me.txtHINBAN.NnsErrValue = False
        Me.txtHINBAN.NnsExitCheck = True
        Me.txtHINBAN.NnsFormat = ""
        Me.txtHINBAN.NnsMaxByte = 15
        Me.txtHINBAN.NnsMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtHINBAN.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHINBAN.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.FREE
        Me.txtHINBAN.NnsMsg = ""
        Me.txtHINBAN.NnsNextFocus = True
        Me.txtHINBAN.NnsOnlyChar = ""
        Me.txtHINBAN.NnsSelAll = True
        Me.txtHINBAN.Nnsﾏｲﾅｽ = False
        Me.txtHINBAN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtHINBAN.Size = New System.Drawing.Size(112, 20)
        Me.txtHINBAN.TabIndex = 6
        Me.txtHINBAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗
        '
        Me.lbl店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗.Location = New System.Drawing.Point(12, 4)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(120, 20)
        Me.lbl店舗.TabIndex = 35
        Me.lbl店舗.Text = "店舗ｺｰﾄﾞ :"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt店舗
        '
        Me.txt店舗.Enabled = False
        Me.txt店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗.Location = New System.Drawing.Point(132, 4)
        Me.txt店舗.MaxLength = 5
        Me.txt店舗.Name = "txt店舗"
        Me.txt店舗.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.All_MODE
        Me.txt店舗.NnsDecimal = 0
        Me.txt店舗.NnsDefault = ""
        Me.txt店舗.NnsErrValue = False
        Me.txt店舗.NnsExitCheck = True
        Me.txt店舗.NnsFormat = "#0"
        Me.txt店舗.NnsMaxByte = 5
        Me.txt店舗.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txt店舗.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt店舗.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ONLY_NUM
        Me.txt店舗.NnsMsg = ""
        Me.txt店舗.NnsNextFocus = True
        Me.txt店舗.NnsOnlyChar = ""
        Me.txt店舗.NnsSelAll = True
        Me.txt店舗.Nnsﾏｲﾅｽ = False
        Me.txt店舗.ReadOnly = True
        Me.txt店舗.Size = New System.Drawing.Size(112, 20)
        Me.txt店舗.TabIndex = 1
        Me.txt店舗.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗名
        '
        Me.lbl店舗名.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗名.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗名.Enabled = False
        Me.lbl店舗名.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗名.Location = New System.Drawing.Point(264, 4)
        Me.lbl店舗名.Name = "lbl店舗名"
        Me.lbl店舗名.Size = New System.Drawing.Size(296, 20)
        Me.lbl店舗名.TabIndex = 37
        Me.lbl店舗名.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHead
        '
        Me.pnlHead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHead.Controls.Add(Me.cboメーカーF)
        Me.pnlHead.Controls.Add(Me.lbl店舗名)
        Me.pnlHead.Controls.Add(Me.txt店舗)
        Me.pnlHead.Controls.Add(Me.lbl店舗)
        Me.pnlHead.Controls.Add(Me.txtHINBAN)
        Me.pnlHead.Controls.Add(Me.lblクラス)
        Me.pnlHead.Controls.Add(Me.lblメーカー名F)
        Me.pnlHead.Controls.Add(Me.txtMAKER)
        Me.pnlHead.Controls.Add(Me.lblメーカー)
        Me.pnlHead.Location = New System.Drawing.Point(4, 38)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(788, 74)
        Me.pnlHead.TabIndex = 94
        '
        'cboメーカーF
        '
        Me.cboメーカーF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboメーカーF.FormattingEnabled = True
        Me.cboメーカーF.Location = New System.Drawing.Point(244, 24)
        Me.cboメーカーF.Name = "cboメーカーF"
        Me.cboメーカーF.Size = New System.Drawing.Size(20, 20)
        Me.cboメーカーF.TabIndex = 442
        Me.cboメーカーF.TabStop = False
        '
        'lblメーカー名F
        '
        Me.lblメーカー名F.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblメーカー名F.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblメーカー名F.Enabled = False
        Me.lblメーカー名F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblメーカー名F.Location = New System.Drawing.Point(264, 24)
        Me.lblメーカー名F.Name = "lblメーカー名F"
        Me.lblメーカー名F.Size = New System.Drawing.Size(296, 20)
        Me.lblメーカー名F.TabIndex = 17
        Me.lblメーカー名F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAKER
        '
        Me.txtMAKER.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMAKER.Location = New System.Drawing.Point(132, 24)
        Me.txtMAKER.MaxLength = 9
        Me.txtMAKER.Name = "txtMAKER"
        Me.txtMAKER.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.All_MODE
        Me.txtMAKER.NnsDecimal = 0
        Me.txtMAKER.NnsDefault = ""
        Me.txtMAKER.NnsErrValue = False
        Me.txtMAKER.NnsExitCheck = True
        Me.txtMAKER.NnsFormat = "#0"
        Me.txtMAKER.NnsMaxByte = 9
        Me.txtMAKER.NnsMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtMAKER.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMAKER.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ONLY_NUM
        Me.txtMAKER.NnsMsg = ""
        Me.txtMAKER.NnsNextFocus = True
        Me.txtMAKER.NnsOnlyChar = ""
        Me.txtMAKER.NnsSelAll = True
        Me.txtMAKER.Nnsﾏｲﾅｽ = False
        Me.txtMAKER.Size = New System.Drawing.Size(112, 20)
        Me.txtMAKER.TabIndex = 4
        Me.txtMAKER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblメーカー
        '
        Me.lblメーカー.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblメーカー.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblメーカー.Location = New System.Drawing.Point(12, 24)
        Me.lblメーカー.Name = "lblメーカー"
        Me.lblメーカー.Size = New System.Drawing.Size(120, 20)
        Me.lblメーカー.TabIndex = 14
        Me.lblメーカー.Text = "ブランドｺｰﾄﾞ*:"
        Me.lblメーカー.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMemo1
        '
        Me.lblMemo1.BackColor = System.Drawing.Color.Transparent
        Me.lblMemo1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemo1.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo1.Location = New System.Drawing.Point(4, 584)
        Me.lblMemo1.Name = "lblMemo1"
        Me.lblMemo1.Size = New System.Drawing.Size(788, 24)
        Me.lblMemo1.TabIndex = 96
        Me.lblMemo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SYOHN
        '
        Me.SYOHN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.SYOHN.DataPropertyName = "CD"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.SYOHN.DefaultCellStyle = DataGridViewCellStyle2
        Me.SYOHN.HeaderText = "商品ｺｰﾄﾞ*"
        Me.SYOHN.Name = "SYOHN"
        Me.SYOHN.ReadOnly = True
        Me.SYOHN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SYOHN.Width = 113
        '
        'SNAME
        '
        Me.SNAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.SNAME.DataPropertyName = "NM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SNAME.DefaultCellStyle = DataGridViewCellStyle3
        Me.SNAME.HeaderText = "商品名称*"
        Me.SNAME.Name = "SNAME"
        Me.SNAME.ReadOnly = True
        Me.SNAME.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SNAME.Width = 285
        '
        'SIIRE
        '
        Me.SIIRE.DataPropertyName = "COLOR"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.SIIRE.DefaultCellStyle = DataGridViewCellStyle4
        Me.SIIRE.HeaderText = "カラー"
        Me.SIIRE.Name = "SIIRE"
        Me.SIIRE.ReadOnly = True
        Me.SIIRE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SIIRE.Width = 80
        '
        'Maker
        '
        Me.Maker.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Maker.DataPropertyName = "SIZENM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        DataGridViewCellStyle5.Format = "#0"
        Me.Maker.DefaultCellStyle = DataGridViewCellStyle5
        Me.Maker.HeaderText = "サイズ"
        Me.Maker.Name = "Maker"
        Me.Maker.ReadOnly = True
        Me.Maker.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Maker.Width = 80
        '
        'SETDATE
        '
        Me.SETDATE.DataPropertyName = "SSDATE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "0000/00/00"
        Me.SETDATE.DefaultCellStyle = DataGridViewCellStyle6
        Me.SETDATE.HeaderText = "店頭投"
        Me.SETDATE.Name = "SETDATE"
        Me.SETDATE.ReadOnly = True
        Me.SETDATE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SETDATE.Width = 80
        '
        'DELDATE
        '
        Me.DELDATE.DataPropertyName = "ZKOSU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.NullValue = "#"
        Me.DELDATE.DefaultCellStyle = DataGridViewCellStyle7
        Me.DELDATE.HeaderText = "在庫数"
        Me.DELDATE.Name = "DELDATE"
        Me.DELDATE.ReadOnly = True
        Me.DELDATE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DELDATE.Width = 80
        '
        'Flag
        '
        Me.Flag.DataPropertyName = "SEL"
        Me.Flag.HeaderText = "選択"
        Me.Flag.Name = "Flag"
        Me.Flag.ReadOnly = True
        Me.Flag.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Flag.Text = "使用可"
        Me.Flag.Width = 50
        '
        'mFrmSYOHN_Select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMemo1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.dgvSYOHN)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.lblTITLE)
        Me.KeyPreview = True
        Me.Name = "mFrmSYOHN_Select"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmSyohn_FreeSelect"
        CType(Me.dgvSYOHN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents dgvSYOHN As System.Windows.Forms.DataGridView
    Friend WithEvents CntFP As cntFkeyPanel86.cntFkeyPanel86
    Friend WithEvents lblクラス As System.Windows.Forms.Label
    Friend WithEvents txtHINBAN As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗 As System.Windows.Forms.Label
    Friend WithEvents txt店舗 As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗名 As System.Windows.Forms.Label
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents lblMemo1 As System.Windows.Forms.Label
    Friend WithEvents cboメーカーF As System.Windows.Forms.ComboBox
    Friend WithEvents lblメーカー名F As System.Windows.Forms.Label
    Friend WithEvents txtMAKER As NnsTextBox.NnsTextBox
    Friend WithEvents lblメーカー As System.Windows.Forms.Label
    Friend WithEvents SYOHN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIIRE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Maker As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SETDATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DELDATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Flag As System.Windows.Forms.DataGridViewButtonColumn
End Class
