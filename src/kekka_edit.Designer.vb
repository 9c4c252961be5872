<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kekka_edit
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKaisu = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKuriageTime = New System.Windows.Forms.Label()
        Me.txtKuriageTime = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdKekkaList = New System.Windows.Forms.DataGridView()
        Me.number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.record = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kukan_no = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdKekkaList, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(172, 394)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 3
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
        Me.Cancel_Button.Text = "キャンセル"
        '
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(288, 12)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 24
        Me.txtTaikai_id.TabStop = False
        Me.txtTaikai_id.Visible = False
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(59, 12)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 21
        Me.txtTaikai_name.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(203, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(238, 12)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 23
        Me.txtKaisu.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "大会名"
        '
        'lblKuriageTime
        '
        Me.lblKuriageTime.AutoSize = True
        Me.lblKuriageTime.Location = New System.Drawing.Point(12, 46)
        Me.lblKuriageTime.Name = "lblKuriageTime"
        Me.lblKuriageTime.Size = New System.Drawing.Size(77, 12)
        Me.lblKuriageTime.TabIndex = 25
        Me.lblKuriageTime.Text = "繰上出走時刻"
        '
        'txtKuriageTime
        '
        Me.txtKuriageTime.Location = New System.Drawing.Point(95, 43)
        Me.txtKuriageTime.Name = "txtKuriageTime"
        Me.txtKuriageTime.Size = New System.Drawing.Size(103, 19)
        Me.txtKuriageTime.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdKekkaList)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 70)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(306, 316)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "記録一覧"
        '
        'grdKekkaList
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKekkaList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdKekkaList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKekkaList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.number, Me.record, Me.kukan_no})
        Me.grdKekkaList.Location = New System.Drawing.Point(9, 18)
        Me.grdKekkaList.MultiSelect = False
        Me.grdKekkaList.Name = "grdKekkaList"
        Me.grdKekkaList.RowTemplate.Height = 21
        Me.grdKekkaList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdKekkaList.Size = New System.Drawing.Size(288, 288)
        Me.grdKekkaList.TabIndex = 0
        '
        'number
        '
        Me.number.HeaderText = "ゼッケン"
        Me.number.MaxInputLength = 6
        Me.number.Name = "number"
        Me.number.Width = 70
        '
        'record
        '
        Me.record.HeaderText = "記録"
        Me.record.MaxInputLength = 16
        Me.record.Name = "record"
        Me.record.Width = 100
        '
        'kukan_no
        '
        Me.kukan_no.HeaderText = "区間"
        Me.kukan_no.Name = "kukan_no"
        Me.kukan_no.ReadOnly = True
        Me.kukan_no.Width = 50
        '
        'kekka_edit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(330, 432)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtKuriageTime)
        Me.Controls.Add(Me.lblKuriageTime)
        Me.Controls.Add(Me.txtTaikai_id)
        Me.Controls.Add(Me.txtTaikai_name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKaisu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kekka_edit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "11:記録入力"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdKekkaList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKuriageTime As System.Windows.Forms.Label
    Friend WithEvents txtKuriageTime As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdKekkaList As System.Windows.Forms.DataGridView
    Friend WithEvents number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents record As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kukan_no As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
