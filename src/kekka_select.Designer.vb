<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kekka_select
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
        Me.txtTaikai_id = New System.Windows.Forms.TextBox
        Me.txtTaikai_name = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtKaisu = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnKiroku = New System.Windows.Forms.Button
        Me.btnKiken = New System.Windows.Forms.Button
        Me.btnKuriage = New System.Windows.Forms.Button
        Me.txtMode = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(86, 235)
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
        'txtTaikai_id
        '
        Me.txtTaikai_id.Location = New System.Drawing.Point(99, 37)
        Me.txtTaikai_id.Name = "txtTaikai_id"
        Me.txtTaikai_id.ReadOnly = True
        Me.txtTaikai_id.Size = New System.Drawing.Size(30, 19)
        Me.txtTaikai_id.TabIndex = 34
        Me.txtTaikai_id.Visible = False
        '
        'txtTaikai_name
        '
        Me.txtTaikai_name.Location = New System.Drawing.Point(57, 12)
        Me.txtTaikai_name.Name = "txtTaikai_name"
        Me.txtTaikai_name.ReadOnly = True
        Me.txtTaikai_name.Size = New System.Drawing.Size(128, 19)
        Me.txtTaikai_name.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "回数"
        '
        'txtKaisu
        '
        Me.txtKaisu.Location = New System.Drawing.Point(57, 36)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(36, 19)
        Me.txtKaisu.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "大会名"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnKiroku)
        Me.GroupBox1.Controls.Add(Me.btnKiken)
        Me.GroupBox1.Controls.Add(Me.btnKuriage)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(218, 159)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        '
        'btnKiroku
        '
        Me.btnKiroku.Location = New System.Drawing.Point(23, 18)
        Me.btnKiroku.Name = "btnKiroku"
        Me.btnKiroku.Size = New System.Drawing.Size(168, 40)
        Me.btnKiroku.TabIndex = 2
        Me.btnKiroku.Text = "記録入力"
        Me.btnKiroku.UseVisualStyleBackColor = True
        '
        'btnKiken
        '
        Me.btnKiken.Location = New System.Drawing.Point(23, 109)
        Me.btnKiken.Name = "btnKiken"
        Me.btnKiken.Size = New System.Drawing.Size(168, 40)
        Me.btnKiken.TabIndex = 1
        Me.btnKiken.Text = "棄権選手入力"
        Me.btnKiken.UseVisualStyleBackColor = True
        '
        'btnKuriage
        '
        Me.btnKuriage.Location = New System.Drawing.Point(23, 63)
        Me.btnKuriage.Name = "btnKuriage"
        Me.btnKuriage.Size = New System.Drawing.Size(168, 40)
        Me.btnKuriage.TabIndex = 0
        Me.btnKuriage.Text = "繰上出走入力"
        Me.btnKuriage.UseVisualStyleBackColor = True
        '
        'txtMode
        '
        Me.txtMode.Location = New System.Drawing.Point(135, 37)
        Me.txtMode.Name = "txtMode"
        Me.txtMode.ReadOnly = True
        Me.txtMode.Size = New System.Drawing.Size(30, 19)
        Me.txtMode.TabIndex = 35
        Me.txtMode.Visible = False
        '
        'kekka_select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(244, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMode)
        Me.Controls.Add(Me.txtTaikai_id)
        Me.Controls.Add(Me.txtTaikai_name)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtKaisu)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kekka_select"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "結果入力選択画面"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtTaikai_id As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikai_name As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKaisu As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnKiroku As System.Windows.Forms.Button
    Friend WithEvents btnKiken As System.Windows.Forms.Button
    Friend WithEvents btnKuriage As System.Windows.Forms.Button
    Friend WithEvents txtMode As System.Windows.Forms.TextBox

End Class
