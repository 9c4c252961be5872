<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kekka_set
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.txtTaikai_id = New System.Windows.Forms.TextBox()
        Me.txtTaikai_name = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtKaisu = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbKukan_Su = New System.Windows.Forms.ComboBox()
        Me.cmbKukan = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdSelectList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.recoad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KukanID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.btnSelClear = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.btnSettei = New System.Windows.Forms.Button()
        Me.txtStartSWTime = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTaikaiStartTime = New System.Windows.Forms.TextBox()
        Me.btnSettei2 = New System.Windows.Forms.Button()
        Me.txtInFlg = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdSelectList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(207, 295)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "閉じる"
        '
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(293, 12)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 28
        Me.txtTaikai_id.Visible = False
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(53, 12)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(201, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(236, 12)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "大会名"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbKukan_Su)
        Me.GroupBox1.Controls.Add(Me.cmbKukan)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(236, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(117, 89)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "区間選択"
        '
        'cmbKukan_Su
        '
        Me.cmbKukan_Su.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKukan_Su.FormattingEnabled = True
        Me.cmbKukan_Su.Location = New System.Drawing.Point(57, 24)
        Me.cmbKukan_Su.Name = "cmbKukan_Su"
        Me.cmbKukan_Su.Size = New System.Drawing.Size(49, 20)
        Me.cmbKukan_Su.TabIndex = 25
        '
        'cmbKukan
        '
        Me.cmbKukan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKukan.FormattingEnabled = True
        Me.cmbKukan.Location = New System.Drawing.Point(57, 50)
        Me.cmbKukan.Name = "cmbKukan"
        Me.cmbKukan.Size = New System.Drawing.Size(49, 20)
        Me.cmbKukan.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "中継区"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "区間数"
        '
        'grdSelectList
        '
        Me.grdSelectList.AllowUserToAddRows = False
        Me.grdSelectList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSelectList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSelectList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSelectList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.recoad, Me.KukanID})
        Me.grdSelectList.Location = New System.Drawing.Point(16, 18)
        Me.grdSelectList.MultiSelect = False
        Me.grdSelectList.Name = "grdSelectList"
        Me.grdSelectList.ReadOnly = True
        Me.grdSelectList.RowHeadersVisible = False
        Me.grdSelectList.RowTemplate.Height = 21
        Me.grdSelectList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSelectList.Size = New System.Drawing.Size(156, 216)
        Me.grdSelectList.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.HeaderText = "区間数"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 70
        '
        'recoad
        '
        Me.recoad.HeaderText = "中継区"
        Me.recoad.MaxInputLength = 5
        Me.recoad.Name = "recoad"
        Me.recoad.ReadOnly = True
        Me.recoad.Width = 70
        '
        'KukanID
        '
        Me.KukanID.HeaderText = "区間ID"
        Me.KukanID.Name = "KukanID"
        Me.KukanID.ReadOnly = True
        Me.KukanID.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAllClear)
        Me.GroupBox2.Controls.Add(Me.btnSelClear)
        Me.GroupBox2.Controls.Add(Me.grdSelectList)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(189, 279)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "選択一覧"
        '
        'btnAllClear
        '
        Me.btnAllClear.Location = New System.Drawing.Point(98, 240)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(76, 24)
        Me.btnAllClear.TabIndex = 31
        Me.btnAllClear.Text = "全て解除"
        Me.btnAllClear.UseVisualStyleBackColor = True
        '
        'btnSelClear
        '
        Me.btnSelClear.Location = New System.Drawing.Point(16, 240)
        Me.btnSelClear.Name = "btnSelClear"
        Me.btnSelClear.Size = New System.Drawing.Size(76, 24)
        Me.btnSelClear.TabIndex = 30
        Me.btnSelClear.Text = "選択行解除"
        Me.btnSelClear.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(203, 65)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(25, 43)
        Me.btnSet.TabIndex = 26
        Me.btnSet.Text = "<<"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'btnSettei
        '
        Me.btnSettei.Location = New System.Drawing.Point(52, 43)
        Me.btnSettei.Name = "btnSettei"
        Me.btnSettei.Size = New System.Drawing.Size(54, 21)
        Me.btnSettei.TabIndex = 32
        Me.btnSettei.Text = "設定"
        Me.btnSettei.UseVisualStyleBackColor = True
        '
        'txtStartSWTime
        '
        Me.txtStartSWTime.Location = New System.Drawing.Point(17, 19)
        Me.txtStartSWTime.Name = "txtStartSWTime"
        Me.txtStartSWTime.ReadOnly = True
        Me.txtStartSWTime.Size = New System.Drawing.Size(89, 19)
        Me.txtStartSWTime.TabIndex = 33
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtStartSWTime)
        Me.GroupBox3.Controls.Add(Me.btnSettei)
        Me.GroupBox3.Location = New System.Drawing.Point(236, 138)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(117, 71)
        Me.GroupBox3.TabIndex = 34
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SW起動開始時刻"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTaikaiStartTime)
        Me.GroupBox4.Controls.Add(Me.btnSettei2)
        Me.GroupBox4.Location = New System.Drawing.Point(236, 215)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(117, 71)
        Me.GroupBox4.TabIndex = 35
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "大会スタート時刻"
        '
        'txtTaikaiStartTime
        '
        Me.txtTaikaiStartTime.Location = New System.Drawing.Point(17, 19)
        Me.txtTaikaiStartTime.Name = "txtTaikaiStartTime"
        Me.txtTaikaiStartTime.ReadOnly = True
        Me.txtTaikaiStartTime.Size = New System.Drawing.Size(89, 19)
        Me.txtTaikaiStartTime.TabIndex = 33
        '
        'btnSettei2
        '
        Me.btnSettei2.Location = New System.Drawing.Point(52, 43)
        Me.btnSettei2.Name = "btnSettei2"
        Me.btnSettei2.Size = New System.Drawing.Size(54, 21)
        Me.btnSettei2.TabIndex = 32
        Me.btnSettei2.Text = "設定"
        Me.btnSettei2.UseVisualStyleBackColor = True
        '
        'txtInFlg
        '
        Me.txtInFlg.Location = New System.Drawing.Point(203, 190)
        Me.txtInFlg.Name = "txtInFlg"
        Me.txtInFlg.ReadOnly = True
        Me.txtInFlg.Size = New System.Drawing.Size(30, 19)
        Me.txtInFlg.TabIndex = 36
        Me.txtInFlg.Visible = False
        '
        'kekka_set
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(365, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtInFlg)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtTaikai_id)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtTaikai_name)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtKaisu)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kekka_set"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "09:記録入力 区間選択"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdSelectList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbKukan As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbKukan_Su As System.Windows.Forms.ComboBox
    Friend WithEvents grdSelectList As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents btnSelClear As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents recoad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KukanID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAllClear As System.Windows.Forms.Button
    Friend WithEvents btnSettei As System.Windows.Forms.Button
    Friend WithEvents txtStartSWTime As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTaikaiStartTime As System.Windows.Forms.TextBox
    Friend WithEvents btnSettei2 As System.Windows.Forms.Button
    Friend WithEvents txtInFlg As System.Windows.Forms.TextBox

End Class
