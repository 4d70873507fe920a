<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm1))
        Me.lblCompName1 = New System.Windows.Forms.Label()
        Me.lblPlace = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lstPro = New System.Windows.Forms.ListBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.chkKamei = New System.Windows.Forms.CheckBox()
        Me.btnN = New System.Windows.Forms.Button()
        Me.btnP = New System.Windows.Forms.Button()
        Me.rdF = New System.Windows.Forms.RadioButton()
        Me.rdC = New System.Windows.Forms.RadioButton()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnNP = New System.Windows.Forms.Button()
        Me.btnStartList = New System.Windows.Forms.Button()
        Me.btnResult = New System.Windows.Forms.Button()
        Me.btnEventResult = New System.Windows.Forms.Button()
        Me.btnShowHide = New System.Windows.Forms.Button()
        Me.numSpeed = New System.Windows.Forms.NumericUpDown()
        Me.label1 = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        CType(Me.numSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCompName1
        '
        Me.lblCompName1.BackColor = System.Drawing.Color.White
        Me.lblCompName1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompName1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCompName1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCompName1.Location = New System.Drawing.Point(12, 9)
        Me.lblCompName1.Name = "lblCompName1"
        Me.lblCompName1.Size = New System.Drawing.Size(491, 56)
        Me.lblCompName1.TabIndex = 1
        Me.lblCompName1.Text = "大会名"
        Me.lblCompName1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCompName1.UseCompatibleTextRendering = True
        '
        'lblPlace
        '
        Me.lblPlace.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPlace.Location = New System.Drawing.Point(12, 65)
        Me.lblPlace.Name = "lblPlace"
        Me.lblPlace.Size = New System.Drawing.Size(491, 24)
        Me.lblPlace.TabIndex = 2
        Me.lblPlace.Text = "会場"
        Me.lblPlace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(12, 89)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(491, 24)
        Me.lblDate.TabIndex = 3
        Me.lblDate.Text = "期間"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstPro
        '
        Me.lstPro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPro.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstPro.FormattingEnabled = True
        Me.lstPro.ItemHeight = 21
        Me.lstPro.Location = New System.Drawing.Point(12, 129)
        Me.lstPro.Name = "lstPro"
        Me.lstPro.Size = New System.Drawing.Size(491, 149)
        Me.lstPro.TabIndex = 4
        AddHandler Me.lstPro.SelectedIndexChanged, AddressOf Me.lstPro_SelectedIndexChanged
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(12, 525)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV.RowTemplate.Height = 21
        Me.DGV.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(490, 360)
        Me.DGV.TabIndex = 5
        AddHandler Me.DGV.CellClick, AddressOf Me.DGV_CellClick
        '
        'chkKamei
        '
        Me.chkKamei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkKamei.AutoSize = True
        Me.chkKamei.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkKamei.Location = New System.Drawing.Point(202, 380)
        Me.chkKamei.Name = "chkKamei"
        Me.chkKamei.Size = New System.Drawing.Size(156, 23)
        Me.chkKamei.TabIndex = 20
        Me.chkKamei.Text = "加盟団体を表示"
        Me.chkKamei.UseVisualStyleBackColor = True
        AddHandler Me.chkKamei.CheckedChanged, AddressOf Me.chkKamei_CheckedChanged
        '
        'btnN
        '
        Me.btnN.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.btnN.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnN.ForeColor = System.Drawing.Color.Snow
        Me.btnN.Location = New System.Drawing.Point(174, 345)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(324, 73)
        Me.btnN.TabIndex = 21
        Me.btnN.Text = "次の選手"
        Me.btnN.UseVisualStyleBackColor = False
        AddHandler Me.btnN.Click, AddressOf Me.btnN_Click
        '
        'btnP
        '
        Me.btnP.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnP.Location = New System.Drawing.Point(307, 180)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(71, 30)
        Me.btnP.TabIndex = 22
        Me.btnP.Text = "前"
        Me.btnP.UseVisualStyleBackColor = True
        Me.btnP.Visible = False
        AddHandler Me.btnP.Click, AddressOf Me.btnP_Click
        '
        'rdF
        '
        Me.rdF.AutoSize = True
        Me.rdF.Checked = True
        Me.rdF.Location = New System.Drawing.Point(25, 18)
        Me.rdF.Name = "rdF"
        Me.rdF.Size = New System.Drawing.Size(96, 16)
        Me.rdF.TabIndex = 23
        Me.rdF.TabStop = True
        Me.rdF.Text = "レーン順に入場"
        Me.rdF.UseVisualStyleBackColor = True
        AddHandler Me.rdF.CheckedChanged, AddressOf Me.rdF_CheckedChanged
        '
        'rdC
        '
        Me.rdC.AutoSize = True
        Me.rdC.Location = New System.Drawing.Point(24, 40)
        Me.rdC.Name = "rdC"
        Me.rdC.Size = New System.Drawing.Size(84, 16)
        Me.rdC.TabIndex = 24
        Me.rdC.Text = "センター入場"
        Me.rdC.UseVisualStyleBackColor = True
        AddHandler Me.rdC.CheckedChanged, AddressOf Me.rdC_CheckedChanged
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.rdF)
        Me.groupBox1.Controls.Add(Me.rdC)
        Me.groupBox1.Location = New System.Drawing.Point(10, 345)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(156, 73)
        Me.groupBox1.TabIndex = 26
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "選手紹介"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Red
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Snow
        Me.btnClose.Location = New System.Drawing.Point(382, 891)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 40)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "終了"
        Me.btnClose.UseVisualStyleBackColor = False
        AddHandler Me.btnClose.Click, AddressOf Me.btnClose_Click
        '
        'btnNP
        '
        Me.btnNP.BackColor = System.Drawing.Color.Blue
        Me.btnNP.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNP.ForeColor = System.Drawing.Color.White
        Me.btnNP.Location = New System.Drawing.Point(174, 284)
        Me.btnNP.Name = "btnNP"
        Me.btnNP.Size = New System.Drawing.Size(329, 55)
        Me.btnNP.TabIndex = 28
        Me.btnNP.Text = "次競技"
        Me.btnNP.UseVisualStyleBackColor = False
        AddHandler Me.btnNP.Click, AddressOf Me.btnNP_Click
        '
        'btnStartList
        '
        Me.btnStartList.BackColor = System.Drawing.Color.Yellow
        Me.btnStartList.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStartList.Location = New System.Drawing.Point(10, 426)
        Me.btnStartList.Name = "btnStartList"
        Me.btnStartList.Size = New System.Drawing.Size(241, 46)
        Me.btnStartList.TabIndex = 29
        Me.btnStartList.Text = "スタートリスト"
        Me.btnStartList.UseVisualStyleBackColor = False
        AddHandler Me.btnStartList.Click, AddressOf Me.btnStartList_Click
        '
        'btnResult
        '
        Me.btnResult.BackColor = System.Drawing.Color.Fuchsia
        Me.btnResult.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnResult.ForeColor = System.Drawing.Color.White
        Me.btnResult.Location = New System.Drawing.Point(257, 426)
        Me.btnResult.Name = "btnResult"
        Me.btnResult.Size = New System.Drawing.Size(241, 46)
        Me.btnResult.TabIndex = 30
        Me.btnResult.Text = "組別競技結果"
        Me.btnResult.UseVisualStyleBackColor = False
        AddHandler Me.btnResult.Click, AddressOf Me.btnResult_Click
        '
        'btnEventResult
        '
        Me.btnEventResult.BackColor = System.Drawing.Color.Aqua
        Me.btnEventResult.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEventResult.ForeColor = System.Drawing.Color.Black
        Me.btnEventResult.Location = New System.Drawing.Point(257, 473)
        Me.btnEventResult.Name = "btnEventResult"
        Me.btnEventResult.Size = New System.Drawing.Size(121, 46)
        Me.btnEventResult.TabIndex = 31
        Me.btnEventResult.Text = "種目別競技結果"
        Me.btnEventResult.UseVisualStyleBackColor = False
        AddHandler Me.btnEventResult.Click, AddressOf Me.btnEventResult_Click
        '
        'btnShowHide
        '
        Me.btnShowHide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnShowHide.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnShowHide.Location = New System.Drawing.Point(10, 473)
        Me.btnShowHide.Name = "btnShowHide"
        Me.btnShowHide.Size = New System.Drawing.Size(241, 46)
        Me.btnShowHide.TabIndex = 32
        Me.btnShowHide.Text = "スタートリスト表示"
        Me.btnShowHide.UseVisualStyleBackColor = False
        AddHandler Me.btnShowHide.Click, AddressOf Me.btnShowHide_Click
        '
        'numSpeed
        '
        Me.numSpeed.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numSpeed.Location = New System.Drawing.Point(438, 485)
        Me.numSpeed.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numSpeed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSpeed.Name = "numSpeed"
        Me.numSpeed.Size = New System.Drawing.Size(60, 26)
        Me.numSpeed.TabIndex = 33
        Me.numSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numSpeed.Value = New Decimal(New Integer() {3, 0, 0, 0})
        AddHandler Me.numSpeed.ValueChanged, AddressOf Me.numSpeed_ValueChanged
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(384, 493)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(42, 12)
        Me.label1.TabIndex = 34
        Me.label1.Text = "スピード"
        '
        'MainForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 931)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.numSpeed)
        Me.Controls.Add(Me.btnShowHide)
        Me.Controls.Add(Me.btnEventResult)
        Me.Controls.Add(Me.btnResult)
        Me.Controls.Add(Me.btnStartList)
        Me.Controls.Add(Me.btnNP)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.btnN)
        Me.Controls.Add(Me.chkKamei)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.lstPro)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblPlace)
        Me.Controls.Add(Me.lblCompName1)
        Me.Controls.Add(Me.btnP)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "D"
        AddHandler Me.Load, AddressOf Me.MainForm1_Load
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.numSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblCompName1 As System.Windows.Forms.Label
    Private lblPlace As System.Windows.Forms.Label
    Private lblDate As System.Windows.Forms.Label
    Private lstPro As System.Windows.Forms.ListBox
    Private DGV As System.Windows.Forms.DataGridView
    Private chkKamei As System.Windows.Forms.CheckBox
    Private btnN As System.Windows.Forms.Button
    Private btnP As System.Windows.Forms.Button
    Private rdF As System.Windows.Forms.RadioButton
    Private rdC As System.Windows.Forms.RadioButton
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private btnClose As System.Windows.Forms.Button
    Private btnNP As System.Windows.Forms.Button
    Private btnStartList As System.Windows.Forms.Button
    Private btnResult As System.Windows.Forms.Button
    Private btnEventResult As System.Windows.Forms.Button
    Private btnShowHide As System.Windows.Forms.Button
    Private numSpeed As System.Windows.Forms.NumericUpDown
    Private label1 As System.Windows.Forms.Label
End Class
