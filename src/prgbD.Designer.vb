<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class prgbD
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
        Me.prgb = New System.Windows.Forms.ProgressBar()
        Me.lblSintyoku = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'prgb
        '
        Me.prgb.Location = New System.Drawing.Point(12, 12)
        Me.prgb.Name = "prgb"
        Me.prgb.Size = New System.Drawing.Size(247, 23)
        Me.prgb.TabIndex = 0
        '
        'lblSintyoku
        '
        Me.lblSintyoku.AutoSize = True
        Me.lblSintyoku.Location = New System.Drawing.Point(12, 50)
        Me.lblSintyoku.Name = "lblSintyoku"
        Me.lblSintyoku.Size = New System.Drawing.Size(0, 12)
        Me.lblSintyoku.TabIndex = 1
        '
        'prgbD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(274, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSintyoku)
        Me.Controls.Add(Me.prgb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "prgbD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "処理中"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents prgb As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSintyoku As System.Windows.Forms.Label

End Class
