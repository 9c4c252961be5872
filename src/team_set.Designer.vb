<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class team_set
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnMember = New System.Windows.Forms.Button
        Me.txtEditMode = New System.Windows.Forms.TextBox
        Me.grdTeamList = New System.Windows.Forms.DataGridView
        Me.tiam_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.team_name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bu_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bu_name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.z_no = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.school_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.school_name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.member_su = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnChg = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.txtTaikai_id = New System.Windows.Forms.TextBox
        Me.txtTaikai_name = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKaisu = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdTeamList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(636, 537)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnMember)
        Me.GroupBox1.Controls.Add(Me.txtEditMode)
        Me.GroupBox1.Controls.Add(Me.grdTeamList)
        Me.GroupBox1.Controls.Add(Me.btnDel)
        Me.GroupBox1.Controls.Add(Me.btnChg)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(768, 487)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'btnMember
        '
        Me.btnMember.Location = New System.Drawing.Point(674, 453)
        Me.btnMember.Name = "btnMember"
        Me.btnMember.Size = New System.Drawing.Size(81, 23)
        Me.btnMember.TabIndex = 11
        Me.btnMember.Text = "メンバー入力"
        Me.btnMember.UseVisualStyleBackColor = True
        '
        'txtEditMode
        '
        Me.txtEditMode.Location = New System.Drawing.Point(414, 455)
        Me.txtEditMode.Name = "txtEditMode"
        Me.txtEditMode.ReadOnly = True
        Me.txtEditMode.Size = New System.Drawing.Size(30, 19)
        Me.txtEditMode.TabIndex = 10
        Me.txtEditMode.Visible = False
        '
        'grdTeamList
        '
        Me.grdTeamList.AllowUserToAddRows = False
        Me.grdTeamList.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTeamList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdTeamList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTeamList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tiam_id, Me.team_name, Me.bu_id, Me.bu_name, Me.z_no, Me.school_id, Me.school_name, Me.member_su})
        Me.grdTeamList.Location = New System.Drawing.Point(9, 16)
        Me.grdTeamList.MultiSelect = False
        Me.grdTeamList.Name = "grdTeamList"
        Me.grdTeamList.ReadOnly = True
        Me.grdTeamList.RowHeadersVisible = False
        Me.grdTeamList.RowTemplate.Height = 21
        Me.grdTeamList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTeamList.Size = New System.Drawing.Size(746, 431)
        Me.grdTeamList.TabIndex = 3
        '
        'tiam_id
        '
        Me.tiam_id.HeaderText = "チームID"
        Me.tiam_id.Name = "tiam_id"
        Me.tiam_id.ReadOnly = True
        Me.tiam_id.Visible = False
        '
        'team_name
        '
        Me.team_name.HeaderText = "チーム名称"
        Me.team_name.Name = "team_name"
        Me.team_name.ReadOnly = True
        Me.team_name.Width = 150
        '
        'bu_id
        '
        Me.bu_id.HeaderText = "部門ID"
        Me.bu_id.Name = "bu_id"
        Me.bu_id.ReadOnly = True
        Me.bu_id.Visible = False
        '
        'bu_name
        '
        Me.bu_name.HeaderText = "部門名称"
        Me.bu_name.Name = "bu_name"
        Me.bu_name.ReadOnly = True
        Me.bu_name.Width = 150
        '
        'z_no
        '
        Me.z_no.HeaderText = "ゼッケン№"
        Me.z_no.Name = "z_no"
        Me.z_no.ReadOnly = True
        Me.z_no.Width = 80
        '
        'school_id
        '
        Me.school_id.HeaderText = "学校ID"
        Me.school_id.Name = "school_id"
        Me.school_id.ReadOnly = True
        Me.school_id.Visible = False
        '
        'school_name
        '
        Me.school_name.HeaderText = "学校名称"
        Me.school_name.Name = "school_name"
        Me.school_name.ReadOnly = True
        Me.school_name.Width = 150
        '
        'member_su
        '
        Me.member_su.HeaderText = "登録人数"
        Me.member_su.Name = "member_su"
        Me.member_su.ReadOnly = True
        Me.member_su.Width = 80
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(603, 453)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(65, 23)
        Me.btnDel.TabIndex = 2
        Me.btnDel.Text = "削除"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnChg
        '
        Me.btnChg.Location = New System.Drawing.Point(532, 453)
        Me.btnChg.Name = "btnChg"
        Me.btnChg.Size = New System.Drawing.Size(65, 23)
        Me.btnChg.TabIndex = 1
        Me.btnChg.Text = "変更"
        Me.btnChg.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(461, 453)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(65, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(281, 16)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 14
        Me.txtTaikai_id.Visible = False
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(60, 16)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(237, 17)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "大会名"
        '
        'team_set
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(794, 575)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtTaikai_id)
        Me.Controls.Add(Me.txtTaikai_name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKaisu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "team_set"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "05:チーム設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdTeamList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEditMode As System.Windows.Forms.TextBox
    Friend WithEvents grdTeamList As System.Windows.Forms.DataGridView
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnChg As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tiam_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents team_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bu_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bu_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents z_no As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents school_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents school_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents member_su As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnMember As System.Windows.Forms.Button
End Class
