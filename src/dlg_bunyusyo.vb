''' <summary>
''' 入賞一覧の部門別入賞数を尋ねる。OK は入力値を kekka_output.txtBU_Nyusyo に入れて OK を返す。
''' </summary>
Public Class dlg_bunyusyo

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The count is copied as typed, without any check, into the text box of kekka_output's
        ' default instance.
        kekka_output.txtBU_Nyusyo.Text = txtNyusyo.Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub dlg_bunyusyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared on each Load because the default-instance form keeps its controls between
        ' openings.
        txtNyusyo.Text = ""
        txtNyusyo.Select()
    End Sub
End Class
