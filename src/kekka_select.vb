''' <summary>
''' Loads the selected main-menu row's name, count and id into text boxes, then queries the section
''' table for that id and count. A query error is shown and closes the dialog; no sections disables
''' the three mode buttons. Each mode button writes 1, 2 or 3 into txtMode before showing kekka_set
''' modally.
''' </summary>
Public Class kekka_select

    '定数宣言
    Const g_cnsTitle As String = "結果入力選択画面"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '****************************************
    '　処理概要：フォームロード時処理
    '****************************************
    Private Sub kekka_select_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim intIndex As Integer
        Dim strSQL As String
        Dim dtbKukan As System.Data.DataTable

        'メインメニュー画面のDatagridview取得
        intIndex = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        dtbKukan = New System.Data.DataTable

        '大会名やら回数を取得
        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, intIndex).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, intIndex).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, intIndex).Value

        '区間情報の取得
        Dim strError As String
        strError = "区間情報の取得失敗"
        ' Val takes the leading number of each text, or 0 if there is none, so the filter always
        ' gets numeric values.
        strSQL = "SELECT kukan_id, kukan_su FROM 区間テーブル WHERE taikai_id = " & Val(txtTaikai_id.Text) & " AND kaisu = " & Val(txtKaisu.Text) & "  ORDER BY 1;"
        dtbKukan = FP_GetDataAdapter(strSQL, "部門情報", strError)
        ' strError starts as a failure message and must come back empty for loading to continue.
        If strError <> "" Then
            MessageBox.Show(strError, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        If dtbKukan.Rows.Count <= 0 Then
            btnKiroku.Enabled = False
            btnKuriage.Enabled = False
            btnKiken.Enabled = False
        Else
            btnKiroku.Enabled = True
            btnKuriage.Enabled = True
            btnKiken.Enabled = True
        End If

    End Sub

    Private Sub btnKiroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiroku.Click
        ' The mode stays in txtMode while kekka_set is open.
        txtMode.Text = 1
        kekka_set.ShowDialog()

    End Sub

    Private Sub btnKuriage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKuriage.Click
        txtMode.Text = 2
        kekka_set.ShowDialog()
    End Sub

    Private Sub btnKiken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiken.Click
        txtMode.Text = 3
        kekka_set.ShowDialog()
    End Sub

End Class
