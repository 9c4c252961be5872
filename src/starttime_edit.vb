' Edits one start time for the tournament row selected in the main menu grid, writing
' start_sw_time when kekka_set.txtInFlg is 1 and start_taikai_time otherwise. Load reads the
' stored value from 大会テーブル, formatted as hh時mm分ss秒, and keeps a copy in svStTime. KeyPress limits
' typing to digits and backspace. Leave and OK both pass the text through Format_NumTextBox to
' normalise it. OK turns the normalised text into hh:mm:ss and updates the row through FP_SetSQL1,
' while Cancel compares the box with svStTime to decide whether to ask before discarding.
Imports System.Data.OleDb

Imports Microsoft.Win32

Public Class starttime_edit
    Const g_cnsTitle = "繰上出走入力画面"

    ''' <summary>
    ''' Text shown when Load finishes; Cancel compares the box against it to detect edits.
    ''' </summary>
    Dim svStTime As String
    Dim bLoadFlg As Boolean

''' <summary>
''' Strips the 時/分/秒 markers and keeps at most the last six digits, left-padded with zeros. It reads
''' them as HHMMSS and returns "" when any field is out of range. For example, "930" becomes
''' "000930" and then 00時09分30秒, while "1234567" keeps "234567", whose seconds of 67 give "".
''' </summary>
Private Sub Format_NumTextBox(ByVal strText As String, ByRef strRetText As String)
    Dim lngHour As Long
    Dim lngMinit As Long
    Dim lngSecond As Long
    Dim strWork As String

    strWork = ""
    strWork = strText.Replace("時", "")
    strWork = strWork.Replace("分", "")
    strWork = strWork.Replace("秒", "")

    '全長が6桁を超えた場合6桁になるように左から削除
    If strWork.Length() > 6 Then
        '6桁になるよう短縮
        strWork = strWork.Substring(strWork.Length() - 6, 6)
    End If

    '全長6桁になるように先頭に"0"を連結
    Do While strWork.Length() < 6
        ' For example, "1234" becomes "001234".
        strWork = "0" & strWork
    Loop


    '各値を取得
    lngHour = CLng(Mid(strWork, 1, 2))
    lngMinit = CLng(Mid(strWork, 3, 2))
    lngSecond = CLng(Mid(strWork, 5, 2))

    '時、分、秒数が所定範囲内なら表示セット
    If (lngHour >= 0 And lngHour <= 23) And (lngMinit >= 0 And lngMinit <= 59) And (lngSecond >= 0 And lngSecond <= 59) Then
        ' {0:00} pads each field to two digits, so 9, 5 and 0 give 09時05分00秒.
        strRetText = String.Format("{0:00}時{1:00}分{2:00}秒", lngHour, lngMinit, lngSecond)
    Else
        strRetText = ""
    End If

End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim bUpdate_Flg As Boolean   'UPDATEの結果
        Dim strTime As String        'スタートタイム
        Dim strMsg As String          'エラーメッセージ
        Dim strSQL As String

        '数字書式の編集（Leave で範囲外として空にされた欄は空のまま）
        strTime = ""
        ' An empty box skips formatting, so strTime stays "" and the box is emptied for the check
        ' below.
        If txtStartSwTime.Text <> "" Then Format_NumTextBox(txtStartSwTime.Text, strTime)

        '編集値を表示
        txtStartSwTime.Text = strTime

        'カーソルを末尾へシフト
        txtStartSwTime.SelectionStart = txtStartSwTime.TextLength

        ' For example, 12時34分56秒 becomes 12:34:56, the form written by the UPDATE.
        strTime = txtStartSwTime.Text.Replace("時", ":")
        strTime = strTime.Replace("分", ":")
        strTime = strTime.Replace("秒", "")

        If txtStartSwTime Is Nothing Then
            txtStartSwTime.Text = ""
        End If

        ' The box is empty here when hours, minutes or seconds were out of range, whether Leave or the
        ' reformatting above emptied it, or when nothing was entered.
        If txtStartSwTime.Text = "" Then
            MessageBox.Show("時刻を入力してください。。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If MessageBox.Show("登録して宜しいですか。", "確認", MessageBoxButtons.OKCancel, _
        MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

            '例外エラーメッセージは初期化
            strMsg = "大会情報更新処理失敗"

            ' Load tests the same flag, so the column written here is the one that was read and
            ' shown.
            If kekka_set.txtInFlg.Text = 1 Then
                'スタートタイムを更新
                strSQL = "UPDATE" _
                    & " 大会テーブル" _
                    & " SET" _
                    & " start_sw_time = '" & strTime & "'" _
                    & " WHERE" _
                    & " taikai_id = " & txtTaikai_id.Text _
                    & " AND kaisu = " & txtKaisu.Text & ";"
                bUpdate_Flg = False

                ' Only a True result closes the form; on failure the dialog stays open with the
                ' input intact.
                bUpdate_Flg = FP_SetSQL1(strSQL, "SW起動開始時刻更新", "大会テーブル")
            Else
                'スタートタイムを更新
                strSQL = "UPDATE" _
                    & " 大会テーブル" _
                    & " SET" _
                    & " start_taikai_time = '" & strTime & "'" _
                    & " WHERE" _
                    & " taikai_id = " & txtTaikai_id.Text _
                    & " AND kaisu = " & txtKaisu.Text & ";"
                bUpdate_Flg = False

                bUpdate_Flg = FP_SetSQL1(strSQL, "大会スタート時刻更新", "大会テーブル")
            End If
            '失敗時はエラー表示済み。閉じずに戻る
            If bUpdate_Flg = True Then Me.Close()
        Else
            '閉じずに戻る
            Exit Sub
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' With no change, this returns without a prompt, without closing and without setting
        ' DialogResult. Leave rewrites the default 0時00分00秒 as 00時00分00秒, so after the box has
        ' been left even an untouched default counts as changed.
        If svStTime = txtStartSwTime.Text Then
            Exit Sub
        End If

        If MessageBox.Show("入力結果情報をキャンセルし、編集内容を破棄します。宜しいですか？", "確認", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Else
            'Noなら、閉じずに戻る
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

    End Sub

    Private Sub starttime_edit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Idx As Integer          'カレントインデックス

        Dim dtTable As DataTable 'DataTable
        Dim strMsg As String          'エラーメッセージ
        Dim strSQL As String

        ' The form edits the main menu grid's current row, taking the name from column 0, kaisu
        ' from column 1 and taikai_id from column 3.
        Idx = frmMAINMENU.GrdTailaiList.CurrentRow.Index

        dtTable = New DataTable

        Dim ProdKey As RegistryKey
         '管理者以外不可
        ProdKey = Registry.CurrentUser.OpenSubKey("Software\Ekiden\ProductKey", False)

        ' Without this registry key the OK button is disabled, so the time can be viewed but not
        ' saved.
        If ProdKey Is Nothing Then
            OK_Button.Enabled = False '登録不可
        Else
            OK_Button.Enabled = True  '登録可
        End If

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList(0, Idx).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList(1, Idx).Value

        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList(3, Idx).Value

        strMsg = "スタートタイムの取得失敗"
        ' The flag sets the caption, the label and which column is read.
        If kekka_set.txtInFlg.Text = 1 Then
            Me.Text = "10:SW起動開始時刻入力"
            Label5.Text = "SW起動開始時刻"
            strSQL = "SELECT format([start_sw_time],'hh時mm分ss秒') FROM 大会テーブル WHERE" & " taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & ";"
        Else
            Me.Text = "10:大会スタート時刻入力"
            Label5.Text = "大会スタート時刻"
            strSQL = "SELECT format([start_taikai_time],'hh時mm分ss秒') FROM 大会テーブル WHERE" & " taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & ";"
        End If

        txtStartSwTime.Clear()

        ' This default stays when no row matches or the stored value is blank.
        txtStartSwTime.Text = "0時00分00秒"
        bLoadFlg = False

        ''Select文でhh時nn分ss秒に変換の事、でないと文字列になる
        dtTable = FP_GetDataAdapter(strSQL, "スタートタイム取得", strMsg)

        'エラーメッセージが既にセットされている場合は入力画面を閉じる
        If strMsg <> "" Then
            ' Any non-empty strMsg after the call is treated as a failed read; the form shows it
            ' and closes.
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        'レコードが存在し、空でない場合にtxtStartSwTimeへ表示
        If dtTable.Rows.Count > 0 Then
            ' A blank stored value keeps the default instead of showing an empty box.
            If Trim(dtTable.Rows(0).Item(0).ToString) <> "" Then
                txtStartSwTime.Text = dtTable.Rows(0).Item(0)
            End If
        End If

        '現在の値を退避　キャンセル時に変更有無確認のため
        svStTime = txtStartSwTime.Text
        bLoadFlg = True

    End Sub

    Private Sub txtStartSwTime_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartSwTime.KeyPress
        Dim strWork As String
        strWork = ""

        '区切り文字を除去した文字数が9を超える場合、入力を許さない(BackSpaceを除く)
        strWork = txtStartSwTime.Text.Replace("時", "")
        strWork = strWork.Replace("分", "")
        strWork = strWork.Replace("秒", "")
        ' The length is measured before the new key is added, so a tenth digit is still accepted
        ' and only the eleventh is blocked. Format_NumTextBox later keeps just the last six
        ' digits.
        If e.KeyChar <> vbBack And strWork.Length() > 9 Then
            e.Handled = True
        End If

        '数字、BackSpace以外の文字を許さない
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack Then
            ' Every other key except backspace is rejected, so the 時/分/秒 markers come only from
            ' the formatting code.
            e.Handled = True
        End If

    End Sub

    Private Sub txtStartSwTime_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartSwTime.Leave
        Dim strTime As String        'スタートタイム

        '数字書式の編集
        strTime = ""
        ' A time that is out of range empties the box here, and OK then reports it as missing
        ' input.
        Format_NumTextBox(txtStartSwTime.Text, strTime)

        '編集値を表示
        txtStartSwTime.Text = strTime

        'カーソルを末尾へシフト
        txtStartSwTime.SelectionStart = txtStartSwTime.TextLength

    End Sub

End Class
