''' <summary>
''' メインメニュー。大会テーブルの大会を一覧し、選択行の大会で各画面を開く。
''' </summary>
Public Class frmMAINMENU
    Private Const g_cnsTitle As String = "メインメニュー"

    ''' <summary>
    ''' プログラムの開始
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        ' My.Forms.frmMAINMENU is the default instance, the same object the edit screens read
        ' through frmMAINMENU.GrdTailaiList to get the selected tournament.
        Application.Run(My.Forms.frmMAINMENU)
    End Sub

    Private Sub frmMAINMENU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preset as the error label: FP_GetDataAdapter clears it on success and appends the
        ' exception text on failure.
        Dim strMsg As String = "大会情報の取得失敗"
        Dim dtTable As DataTable

        ' 列は 0:大会名 1:回数 2:大会スタート時刻 3:大会ID
        dtTable = FP_GetDataAdapter("SELECT taikai_name, kaisu, Format(start_taikai_time,'hh時mm分ss秒'), taikai_id FROM 大会テーブル ORDER BY taikai_id, kaisu;", "wkTAIKAI_LIST", strMsg)
        If strMsg <> "" Then
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        GrdTailaiList.Rows.Clear()
        For Each row As DataRow In dtTable.Rows
            ' ItemArray follows the SELECT column order, and the edit screens read columns 0, 1
            ' and 3 by index, so the grid's columns must keep this order.
            GrdTailaiList.Rows.Add(row.ItemArray)
        Next

        ' 大会がなければ、選択行の大会で開く画面は使えない
        For Each btn As Button In New Button() {btnBumon, btnTeam, btnSensyu, btnKiroku, btnKekka}
            ' The key input and exit buttons are not in this list, so they stay usable when no
            ' tournament exists.
            btn.Enabled = GrdTailaiList.Rows.Count > 0
        Next
    End Sub

    Private Sub btnBumon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBumon.Click
        bumon_dtl_set.ShowDialog()
    End Sub

    Private Sub btnTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeam.Click
        ' Both buttons open the same team_set form; only the flag written here differs.
        txtSelFlg.Text = 1      ' チーム設定
        team_set.ShowDialog()
    End Sub

    Private Sub btnSensyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSensyu.Click
        txtSelFlg.Text = 2      ' 選手変更
        team_set.ShowDialog()
    End Sub

    Private Sub btnKiroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiroku.Click
        kekka_select.ShowDialog()
    End Sub

    Private Sub btnKekka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKekka.Click
        kekka_output.ShowDialog()
    End Sub

    Private Sub btnInputKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputKey.Click
        dlg_InputKey.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
End Class
