<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMAINMENU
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
        Me.GrdTailaiList = New System.Windows.Forms.DataGridView
        Me.taikai_name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.kaisu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.start_taikai_time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.taikai_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnBumon = New System.Windows.Forms.Button
        Me.btnTeam = New System.Windows.Forms.Button
        Me.btnSensyu = New System.Windows.Forms.Button
        Me.btnKiroku = New System.Windows.Forms.Button
        Me.btnKekka = New System.Windows.Forms.Button
        Me.btnInputKey = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.txtSelFlg = New System.Windows.Forms.TextBox
        CType(Me.GrdTailaiList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrdTailaiList
        '
        Me.GrdTailaiList.AllowUserToAddRows = False
        Me.GrdTailaiList.AllowUserToDeleteRows = False
        Me.GrdTailaiList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrdTailaiList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.taikai_name, Me.kaisu, Me.start_taikai_time, Me.taikai_id})
        Me.GrdTailaiList.Location = New System.Drawing.Point(12, 12)
        Me.GrdTailaiList.MultiSelect = False
        Me.GrdTailaiList.Name = "GrdTailaiList"
        Me.GrdTailaiList.ReadOnly = True
        Me.GrdTailaiList.RowHeadersVisible = False
        Me.GrdTailaiList.RowTemplate.Height = 21
        Me.GrdTailaiList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GrdTailaiList.Size = New System.Drawing.Size(380, 262)
        Me.GrdTailaiList.TabIndex = 0
        '
        'taikai_name
        '
        Me.taikai_name.HeaderText = "大会名"
        Me.taikai_name.Name = "taikai_name"
        Me.taikai_name.ReadOnly = True
        Me.taikai_name.Width = 200
        '
        'kaisu
        '
        Me.kaisu.HeaderText = "回数"
        Me.kaisu.Name = "kaisu"
        Me.kaisu.ReadOnly = True
        Me.kaisu.Width = 50
        '
        'start_taikai_time
        '
        Me.start_taikai_time.HeaderText = "スタート時刻"
        Me.start_taikai_time.Name = "start_taikai_time"
        Me.start_taikai_time.ReadOnly = True
        Me.start_taikai_time.Width = 110
        '
        'taikai_id
        '
        Me.taikai_id.HeaderText = "大会ID"
        Me.taikai_id.Name = "taikai_id"
        Me.taikai_id.ReadOnly = True
        Me.taikai_id.Visible = False
        Me.taikai_id.Width = 60
        '
        'btnBumon
        '
        Me.btnBumon.Location = New System.Drawing.Point(404, 12)
        Me.btnBumon.Name = "btnBumon"
        Me.btnBumon.Size = New System.Drawing.Size(120, 30)
        Me.btnBumon.TabIndex = 1
        Me.btnBumon.Text = "部門設定"
        Me.btnBumon.UseVisualStyleBackColor = True
        '
        'btnTeam
        '
        Me.btnTeam.Location = New System.Drawing.Point(404, 50)
        Me.btnTeam.Name = "btnTeam"
        Me.btnTeam.Size = New System.Drawing.Size(120, 30)
        Me.btnTeam.TabIndex = 2
        Me.btnTeam.Text = "チーム設定"
        Me.btnTeam.UseVisualStyleBackColor = True
        '
        'btnSensyu
        '
        Me.btnSensyu.Location = New System.Drawing.Point(404, 88)
        Me.btnSensyu.Name = "btnSensyu"
        Me.btnSensyu.Size = New System.Drawing.Size(120, 30)
        Me.btnSensyu.TabIndex = 3
        Me.btnSensyu.Text = "選手変更"
        Me.btnSensyu.UseVisualStyleBackColor = True
        '
        'btnKiroku
        '
        Me.btnKiroku.Location = New System.Drawing.Point(404, 126)
        Me.btnKiroku.Name = "btnKiroku"
        Me.btnKiroku.Size = New System.Drawing.Size(120, 30)
        Me.btnKiroku.TabIndex = 4
        Me.btnKiroku.Text = "記録入力"
        Me.btnKiroku.UseVisualStyleBackColor = True
        '
        'btnKekka
        '
        Me.btnKekka.Location = New System.Drawing.Point(404, 164)
        Me.btnKekka.Name = "btnKekka"
        Me.btnKekka.Size = New System.Drawing.Size(120, 30)
        Me.btnKekka.TabIndex = 5
        Me.btnKekka.Text = "結果出力"
        Me.btnKekka.UseVisualStyleBackColor = True
        '
        'btnInputKey
        '
        Me.btnInputKey.Location = New System.Drawing.Point(404, 202)
        Me.btnInputKey.Name = "btnInputKey"
        Me.btnInputKey.Size = New System.Drawing.Size(120, 30)
        Me.btnInputKey.TabIndex = 6
        Me.btnInputKey.Text = "登録キー入力"
        Me.btnInputKey.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(404, 240)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(120, 30)
        Me.btnEnd.TabIndex = 7
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'txtSelFlg
        '
        Me.txtSelFlg.Location = New System.Drawing.Point(12, 280)
        Me.txtSelFlg.Name = "txtSelFlg"
        Me.txtSelFlg.Size = New System.Drawing.Size(20, 19)
        Me.txtSelFlg.TabIndex = 8
        Me.txtSelFlg.Visible = False
        '
        'frmMAINMENU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 286)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnInputKey)
        Me.Controls.Add(Me.btnKekka)
        Me.Controls.Add(Me.btnKiroku)
        Me.Controls.Add(Me.btnSensyu)
        Me.Controls.Add(Me.btnTeam)
        Me.Controls.Add(Me.btnBumon)
        Me.Controls.Add(Me.txtSelFlg)
        Me.Controls.Add(Me.GrdTailaiList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMAINMENU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "01:メインメニュー"
        CType(Me.GrdTailaiList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrdTailaiList As System.Windows.Forms.DataGridView
    Friend WithEvents taikai_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kaisu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents start_taikai_time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents taikai_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnBumon As System.Windows.Forms.Button
    Friend WithEvents btnTeam As System.Windows.Forms.Button
    Friend WithEvents btnSensyu As System.Windows.Forms.Button
    Friend WithEvents btnKiroku As System.Windows.Forms.Button
    Friend WithEvents btnKekka As System.Windows.Forms.Button
    Friend WithEvents btnInputKey As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents txtSelFlg As System.Windows.Forms.TextBox

End Class
