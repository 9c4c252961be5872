<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Regular_Chg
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.txtTaikai_name = New System.Windows.Forms.TextBox
        Me.txtTaikai_id = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKaisu = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTeamName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtZekken = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdKukanList = New System.Windows.Forms.DataGridView
        Me.bu_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bu_name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.member_list = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.txtKukanID = New System.Windows.Forms.TextBox
        Me.txtBumonID = New System.Windows.Forms.TextBox
        Me.txtTeamID = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdKukanList, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 398)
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
        Me.Cancel_Button.Text = "キャンセル"
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(80, 12)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 21
        '
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(353, 8)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 22
        Me.txtTaikai_id.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(280, 12)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "大会名"
        '
        'txtTeamName
        '
        Me.txtTeamName.Location = New System.Drawing.Point(80, 37)
        Me.txtTeamName.Name = "txtTeamName"
        Me.txtTeamName.ReadOnly = True
        Me.txtTeamName.Size = New System.Drawing.Size(128, 19)
        Me.txtTeamName.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 12)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "チーム名称"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(220, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 12)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "ゼッケン№"
        '
        'txtZekken
        '
        Me.txtZekken.Location = New System.Drawing.Point(280, 37)
        Me.txtZekken.Name = "txtZekken"
        Me.txtZekken.ReadOnly = True
        Me.txtZekken.Size = New System.Drawing.Size(57, 19)
        Me.txtZekken.TabIndex = 25
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdKukanList)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(413, 323)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        '
        'grdKukanList
        '
        Me.grdKukanList.AllowUserToAddRows = False
        Me.grdKukanList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKukanList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdKukanList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKukanList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.bu_id, Me.Column1, Me.bu_name, Me.member_list})
        Me.grdKukanList.Location = New System.Drawing.Point(12, 18)
        Me.grdKukanList.MultiSelect = False
        Me.grdKukanList.Name = "grdKukanList"
        Me.grdKukanList.RowHeadersVisible = False
        Me.grdKukanList.RowTemplate.Height = 21
        Me.grdKukanList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdKukanList.Size = New System.Drawing.Size(388, 290)
        Me.grdKukanList.TabIndex = 4
        '
        'bu_id
        '
        Me.bu_id.HeaderText = "区間"
        Me.bu_id.Name = "bu_id"
        Me.bu_id.ReadOnly = True
        Me.bu_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bu_id.Width = 60
        '
        'Column1
        '
        Me.Column1.HeaderText = "seq"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Visible = False
        '
        'bu_name
        '
        Me.bu_name.HeaderText = "登録選手"
        Me.bu_name.Name = "bu_name"
        Me.bu_name.ReadOnly = True
        Me.bu_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bu_name.Width = 150
        '
        'member_list
        '
        Me.member_list.HeaderText = "変更選手"
        Me.member_list.Name = "member_list"
        Me.member_list.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.member_list.Width = 150
        '
        'txtKukanID
        '
        Me.txtKukanID.Location = New System.Drawing.Point(353, 37)
        Me.txtKukanID.Name = "txtKukanID"
        Me.txtKukanID.ReadOnly = True
        Me.txtKukanID.Size = New System.Drawing.Size(30, 19)
        Me.txtKukanID.TabIndex = 28
        Me.txtKukanID.Visible = False
        '
        'txtBumonID
        '
        Me.txtBumonID.Location = New System.Drawing.Point(389, 37)
        Me.txtBumonID.Name = "txtBumonID"
        Me.txtBumonID.ReadOnly = True
        Me.txtBumonID.Size = New System.Drawing.Size(30, 19)
        Me.txtBumonID.TabIndex = 29
        Me.txtBumonID.Visible = False
        '
        'txtTeamID
        '
        Me.txtTeamID.Location = New System.Drawing.Point(393, 8)
        Me.txtTeamID.Name = "txtTeamID"
        Me.txtTeamID.ReadOnly = True
        Me.txtTeamID.Size = New System.Drawing.Size(30, 19)
        Me.txtTeamID.TabIndex = 30
        Me.txtTeamID.Visible = False
        '
        'Regular_Chg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 436)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtTeamID)
        Me.Controls.Add(Me.txtBumonID)
        Me.Controls.Add(Me.txtKukanID)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtZekken)
        Me.Controls.Add(Me.txtTeamName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTaikai_name)
        Me.Controls.Add(Me.txtTaikai_id)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKaisu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Regular_Chg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "08:選手変更設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdKukanList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTeamName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtZekken As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdKukanList As System.Windows.Forms.DataGridView
    Friend WithEvents txtKukanID As System.Windows.Forms.TextBox
    Friend WithEvents txtBumonID As System.Windows.Forms.TextBox
    Friend WithEvents txtTeamID As System.Windows.Forms.TextBox
    Friend WithEvents bu_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bu_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents member_list As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
