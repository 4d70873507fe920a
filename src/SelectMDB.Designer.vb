<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SelectMDB
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectMDB))
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblSelectedDirectory = New System.Windows.Forms.Label
        Me.btnSelectDirectory = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.tableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.ColumnCount = 2
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.Controls.Add(Me.btnSelect, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(412, 469)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 1
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(180, 35)
        Me.tableLayoutPanel1.TabIndex = 22
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSelect.Location = New System.Drawing.Point(3, 3)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(84, 29)
        Me.btnSelect.TabIndex = 3
        Me.btnSelect.Text = "選択"
        Me.btnSelect.UseVisualStyleBackColor = False
        AddHandler Me.btnSelect.Click, AddressOf Me.btnSelect_Click
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(93, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 29)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        AddHandler Me.btnCancel.Click, AddressOf Me.btnCancel_Click
        '
        'lblSelectedDirectory
        '
        Me.lblSelectedDirectory.AutoSize = True
        Me.lblSelectedDirectory.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelectedDirectory.Location = New System.Drawing.Point(138, 14)
        Me.lblSelectedDirectory.Name = "lblSelectedDirectory"
        Me.lblSelectedDirectory.Size = New System.Drawing.Size(34, 16)
        Me.lblSelectedDirectory.TabIndex = 21
        Me.lblSelectedDirectory.Text = "c:\\"
        '
        'btnSelectDirectory
        '
        Me.btnSelectDirectory.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelectDirectory.Location = New System.Drawing.Point(12, 6)
        Me.btnSelectDirectory.Name = "btnSelectDirectory"
        Me.btnSelectDirectory.Size = New System.Drawing.Size(120, 36)
        Me.btnSelectDirectory.TabIndex = 20
        Me.btnSelectDirectory.Text = "ディレクトリの変更"
        Me.btnSelectDirectory.UseVisualStyleBackColor = False
        AddHandler Me.btnSelectDirectory.Click, AddressOf Me.btnSelectDirectory_Click
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 48)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(580, 413)
        Me.DataGridView1.TabIndex = 15
        '
        'SelectMDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 507)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Controls.Add(Me.lblSelectedDirectory)
        Me.Controls.Add(Me.btnSelectDirectory)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SelectMDB"
        Me.Text = "SelectMDB"
        AddHandler Me.Load, AddressOf Me.SelectMDB_Load
        Me.tableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private btnSelect As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
    Private lblSelectedDirectory As System.Windows.Forms.Label
    Private btnSelectDirectory As System.Windows.Forms.Button
    Private FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Private DataGridView1 As System.Windows.Forms.DataGridView
End Class
