<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kekka_output
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.btnBUList = New System.Windows.Forms.Button
        Me.txtTaikai_id = New System.Windows.Forms.TextBox
        Me.txtTaikai_name = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKaisu = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnChkInput = New System.Windows.Forms.Button
        Me.btnMemberList = New System.Windows.Forms.Button
        Me.btnKukanList = New System.Windows.Forms.Button
        Me.btnNyusyou = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtBU_Nyusyo = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(220, 188)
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
        'btnBUList
        '
        Me.btnBUList.Location = New System.Drawing.Point(19, 27)
        Me.btnBUList.Name = "btnBUList"
        Me.btnBUList.Size = New System.Drawing.Size(134, 40)
        Me.btnBUList.TabIndex = 1
        Me.btnBUList.Text = "部門別成績一覧"
        Me.btnBUList.UseVisualStyleBackColor = True
        '
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(263, 12)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 27
        Me.txtTaikai_id.Visible = False
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(70, 12)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(239, 12)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "大会名"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnChkInput)
        Me.GroupBox1.Controls.Add(Me.btnMemberList)
        Me.GroupBox1.Location = New System.Drawing.Point(196, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(170, 130)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "チェックリスト"
        '
        'btnChkInput
        '
        Me.btnChkInput.Location = New System.Drawing.Point(18, 73)
        Me.btnChkInput.Name = "btnChkInput"
        Me.btnChkInput.Size = New System.Drawing.Size(134, 40)
        Me.btnChkInput.TabIndex = 4
        Me.btnChkInput.Text = "入力記録確認表"
        Me.btnChkInput.UseVisualStyleBackColor = True
        '
        'btnMemberList
        '
        Me.btnMemberList.Location = New System.Drawing.Point(18, 27)
        Me.btnMemberList.Name = "btnMemberList"
        Me.btnMemberList.Size = New System.Drawing.Size(134, 40)
        Me.btnMemberList.TabIndex = 3
        Me.btnMemberList.Text = "出場チーム一覧"
        Me.btnMemberList.UseVisualStyleBackColor = True
        '
        'btnKukanList
        '
        Me.btnKukanList.Location = New System.Drawing.Point(19, 73)
        Me.btnKukanList.Name = "btnKukanList"
        Me.btnKukanList.Size = New System.Drawing.Size(134, 40)
        Me.btnKukanList.TabIndex = 2
        Me.btnKukanList.Text = "区間数別成績一覧"
        Me.btnKukanList.UseVisualStyleBackColor = True
        '
        'btnNyusyou
        '
        Me.btnNyusyou.Location = New System.Drawing.Point(19, 119)
        Me.btnNyusyou.Name = "btnNyusyou"
        Me.btnNyusyou.Size = New System.Drawing.Size(134, 40)
        Me.btnNyusyou.TabIndex = 5
        Me.btnNyusyou.Text = "入賞一覧"
        Me.btnNyusyou.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnNyusyou)
        Me.GroupBox2.Controls.Add(Me.btnKukanList)
        Me.GroupBox2.Controls.Add(Me.btnBUList)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 39)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 174)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "成績リスト"
        '
        'txtBU_Nyusyo
        '
        Me.txtBU_Nyusyo.Location = New System.Drawing.Point(309, 12)
        Me.txtBU_Nyusyo.Name = "txtBU_Nyusyo"
        Me.txtBU_Nyusyo.ReadOnly = True
        Me.txtBU_Nyusyo.Size = New System.Drawing.Size(30, 19)
        Me.txtBU_Nyusyo.TabIndex = 30
        Me.txtBU_Nyusyo.Visible = False
        '
        'kekka_output
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(378, 226)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtBU_Nyusyo)
        Me.Controls.Add(Me.GroupBox2)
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
        Me.Name = "kekka_output"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "12:結果出力"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents btnBUList As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnKukanList As System.Windows.Forms.Button
    Friend WithEvents btnMemberList As System.Windows.Forms.Button
    Friend WithEvents btnChkInput As System.Windows.Forms.Button
    Friend WithEvents btnNyusyou As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBU_Nyusyo As System.Windows.Forms.TextBox
End Class
