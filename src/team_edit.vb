Imports Microsoft.Win32

''' <summary>
''' 06:チーム追加／変更画面。team_set.txtEditMode が 1 なら新しいチームを追加し、2 なら
''' team_set.grdTeamList の現在行のチームを変更する（チームテーブルを書くのはこの画面だけ）。
''' </summary>
Public Class team_edit

    Private Const g_cnsTitle As String = "チーム編集画面"

    Private blnAddMode As Boolean           ' True : 追加, False : 変更
    ''' <summary>
    ''' Compared with the chosen division in OK to decide whether the team's detail rows must move;
    ''' it is 0 in add mode.
    ''' </summary>
    Private intOldBumonNo As Integer        ' 変更前の部門№（メンバーの移動用）
    ''' <summary>
    ''' Used when the school combo has no selection, so saving does not replace a stored school that
    ''' is missing from the active list.
    ''' </summary>
    Private intOldSchoolID As Integer       ' 変更前の学校ID（一覧にない学校を保持する）
    Private strIniData As String = ""       ' 初期表示データ（キャンセル時の変更有無確認用）

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim intNumber As Integer
        Dim intBumonNo As Integer
        Dim intSchoolID As Integer
        Dim dtTable As DataTable
        Dim strMsg As String
        Dim strSQL As String
        Dim bRet As Boolean

        '入力チェック
        If Trim(txtTeamName.Text) = "" Then
            MessageBox.Show("チーム名が入力されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTeamName.Focus()
            Exit Sub
        End If
        If cmbBumon.SelectedIndex < 0 Then
            MessageBox.Show("部門が選択されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmbBumon.Focus()
            Exit Sub
        End If
        ' 空白は数値でない扱い。小数や Integer に入らない値も受け付けない
        If Validation.IsNumeric(txtNumber.Text) = False OrElse Integer.TryParse(txtNumber.Text, intNumber) = False Then
            MessageBox.Show("ゼッケンを数値に直してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumber.Focus()
            txtNumber.SelectAll()
            Exit Sub
        End If

        'ゼッケンの重複チェック（自チームは除く。追加時の新しいIDはまだテーブルにない）
        strMsg = "ゼッケン情報の取得失敗"
        ' team_id <> ? excludes this team's own row when changing; in add mode the new ID from
        ' Load is not yet in the table, so nothing is excluded.
        strSQL = "SELECT COUNT(team_id) FROM チームテーブル WHERE taikai_id = ? AND kaisu = ? AND number = ? AND team_id <> ?;"
        dtTable = FP_GetDataAdapter(strSQL, "wkNUMBER", strMsg, CInt(txtTaikai_id.Text), CInt(txtKaisu.Text), intNumber, CInt(txtTeamID.Text))
        If strMsg <> "" Then
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed query closes the form and discards the input.
            Me.Close()
            Exit Sub
        End If
        ' COUNT always returns one row, so Rows(0) exists after a successful query.
        If CInt(dtTable.Rows(0).Item(0)) > 0 Then
            MessageBox.Show("ゼッケンが重複しています。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumber.Focus()
            txtNumber.SelectAll()
            Exit Sub
        End If

        If MessageBox.Show("チーム情報を登録して宜しいですか。", "確認", MessageBoxButtons.OKCancel, _
                            MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' cmbBumon's value column is bumon_no, and the check above ensures an item is selected.
        intBumonNo = CInt(cmbBumon.SelectedValue)
        ' 学校が一覧にない（使用停止など）ときは元の学校IDのまま
        If cmbSchool.SelectedIndex < 0 Then
            ' In add mode SelectedIndex starts at 0, the blank row, so a team with no school gets
            ' school_id 0.
            intSchoolID = intOldSchoolID
        Else
            intSchoolID = CInt(cmbSchool.SelectedValue)
        End If

        If blnAddMode Then
            strSQL = "INSERT INTO チームテーブル " & _
                     "( taikai_id, kaisu, team_id, team_name, bumon_no, number, school_id, daihyou, sensyukakari ) " & _
                     "VALUES ( ?, ?, ?, ?, ?, ?, ?, ?, ? );"
            ' Values follow the column list in order, binding to the nine ? markers by position.
            bRet = FP_SetSQL1(strSQL, "チーム追加", "チームテーブル", _
                              CInt(txtTaikai_id.Text), CInt(txtKaisu.Text), CInt(txtTeamID.Text), txtTeamName.Text, _
                              intBumonNo, intNumber, intSchoolID, txtDaihyou.Text, txtSensyukakari.Text)
        Else
            strSQL = "UPDATE チームテーブル SET team_name = ?, bumon_no = ?, number = ?, school_id = ?, daihyou = ?, sensyukakari = ? " & _
                     "WHERE taikai_id = ? AND kaisu = ? AND team_id = ?;"
            ' The SET values come first and the WHERE keys last, matching the order of the ?
            ' markers.
            bRet = FP_SetSQL1(strSQL, "チーム変更", "チームテーブル", _
                              txtTeamName.Text, intBumonNo, intNumber, intSchoolID, txtDaihyou.Text, txtSensyukakari.Text, _
                              CInt(txtTaikai_id.Text), CInt(txtKaisu.Text), CInt(txtTeamID.Text))
            '部門が変わった場合はメンバーも新しい部門へ移す
            If bRet AndAlso intBumonNo <> intOldBumonNo Then
                ' Detail rows are found by the division number read in Load, so the WHERE matches
                ' them as they were before this change.
                strSQL = "UPDATE チーム詳細テーブル SET bumon_no = ? " & _
                         "WHERE taikai_id = ? AND kaisu = ? AND bumon_no = ? AND team_id = ?;"
                bRet = FP_SetSQL1(strSQL, "メンバー部門変更", "チーム詳細テーブル", _
                                  intBumonNo, CInt(txtTaikai_id.Text), CInt(txtKaisu.Text), intOldBumonNo, CInt(txtTeamID.Text))
            End If
        End If
        ' 失敗時はエラー表示済み。入力内容を残したまま画面に戻る
        If bRet = False Then
            Exit Sub
        End If

        ' Reached only after every command succeeded.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' 変更がなければ問い合わせずに閉じる
        If strIniData = GetEditData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        If MessageBox.Show("チーム情報をキャンセルし、編集内容を破棄します。宜しいですか？", "確認", _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Else
            ' Cancel_Button の DialogResult が Cancel なので、None に戻して画面を閉じない
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' 画面初期表示。画面は使い回されるので、毎回すべての項目を設定し直す。
    ''' </summary>
    Private Sub team_edit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main menu's current row gives the tournament; columns 0, 1 and 3 are read by index
        ' below.
        Dim intTaikaiRow As Integer = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        Dim dtTable As DataTable
        Dim strMsg As String
        Dim strSQL As String

        'プロダクトＩＤを取得（トップ専用）
        Dim mkReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Ekiden\ProductKey", False)
        ' Only whether the key exists matters; no value is read.
        If mkReg Is Nothing Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, intTaikaiRow).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, intTaikaiRow).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, intTaikaiRow).Value

        '前回の入力内容をクリア
        txtTeamID.Text = ""
        txtTeamName.Text = ""
        txtNumber.Text = ""
        txtDaihyou.Text = ""
        txtSensyukakari.Text = ""
        ' Reset so values from a previously edited team do not carry into add mode.
        intOldBumonNo = 0
        intOldSchoolID = 0
        strIniData = ""

        ' Exactly "1" means add; any other text means change.
        blnAddMode = (team_set.txtEditMode.Text = "1")
        If blnAddMode Then
            Me.Text = "06:チーム追加"
        Else
            Me.Text = "06:チーム変更"
        End If

        '部門コンボを設定する
        strMsg = "部門情報の取得失敗"
        strSQL = "SELECT bumon_no, bumon_name FROM 部門テーブル WHERE taikai_id = ? AND kaisu = ? ORDER BY 1;"
        dtTable = FP_GetDataAdapter(strSQL, "wkBUMON", strMsg, CInt(txtTaikai_id.Text), CInt(txtKaisu.Text))
        If strMsg <> "" Then
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        cmbBumon.DisplayMember = "bumon_name"
        cmbBumon.ValueMember = "bumon_no"
        ' A new DataTable is bound on every Load, so the list follows the current tournament and
        ' count.
        cmbBumon.DataSource = dtTable

        '学校コンボを設定する（先頭は学校なし：school_id 0 を空白表示）
        strMsg = "学校情報の取得失敗"
        strSQL = "SELECT school_id, school_name FROM 学校マスタ WHERE use_flag = ? ORDER BY 1;"
        ' The 1 binds to use_flag, so only schools with that flag are listed.
        dtTable = FP_GetDataAdapter(strSQL, "wkSCHOOL", strMsg, 1)
        If strMsg <> "" Then
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        Dim drBlank As DataRow = dtTable.NewRow()
        drBlank("school_id") = 0
        drBlank("school_name") = " "
        ' InsertAt puts the blank row first even though the query orders by ID; its ID 0 stands
        ' for no school and its single space is what the combo shows.
        dtTable.Rows.InsertAt(drBlank, 0)
        cmbSchool.DisplayMember = "school_name"
        cmbSchool.ValueMember = "school_id"
        cmbSchool.DataSource = dtTable

        If blnAddMode Then
            '新しいチームID（大会・回数内の最大値＋1、チームがなければ 1）
            strMsg = "チームIDの取得失敗"
            strSQL = "SELECT MAX(team_id) FROM チームテーブル WHERE taikai_id = ? AND kaisu = ?;"
            dtTable = FP_GetDataAdapter(strSQL, "wkTEAM_ID", strMsg, CInt(txtTaikai_id.Text), CInt(txtKaisu.Text))
            If strMsg <> "" Then
                MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            ' MAX over no rows returns one NULL row, so the first team gets ID 1; otherwise, e.g.
            ' a maximum of 7, the new ID is 8.
            If dtTable.Rows.Count = 0 OrElse IsDBNull(dtTable.Rows(0).Item(0)) Then
                txtTeamID.Text = "1"
            Else
                txtTeamID.Text = (CInt(dtTable.Rows(0).Item(0)) + 1).ToString
            End If
            ' No division is selected, so OK forces a choice; the school starts on the blank row.
            cmbBumon.SelectedIndex = -1
            cmbSchool.SelectedIndex = 0
        Else
            '変更するチームを取得する
            Dim intTeamRow As Integer = team_set.grdTeamList.CurrentRow.Index
            txtTeamID.Text = team_set.grdTeamList.Item(0, intTeamRow).Value.ToString
            strMsg = "チーム情報の取得失敗"
            strSQL = "SELECT team_name, bumon_no, number, school_id, daihyou, sensyukakari FROM チームテーブル " & _
                     "WHERE taikai_id = ? AND kaisu = ? AND team_id = ?;"
            dtTable = FP_GetDataAdapter(strSQL, "wkTEAM", strMsg, CInt(txtTaikai_id.Text), CInt(txtKaisu.Text), CInt(txtTeamID.Text))
            If strMsg <> "" Then
                MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            ' When no row matches the ID, the form closes after the message.
            If dtTable.Rows.Count <= 0 Then
                MessageBox.Show("チーム情報が存在しません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
            With dtTable.Rows(0)
                txtTeamName.Text = .Item("team_name").ToString
                ' 部門が一覧にないときは未選択になり、OK で選び直しを求める
                intOldBumonNo = CInt(.Item("bumon_no"))
                cmbBumon.SelectedValue = intOldBumonNo
                txtNumber.Text = .Item("number").ToString
                ' A NULL school leaves intOldSchoolID at the 0 set above, which selects the blank
                ' row.
                If Not IsDBNull(.Item("school_id")) Then
                    intOldSchoolID = CInt(.Item("school_id"))
                End If
                ' If the stored ID is not among the active schools, nothing is selected, and OK
                ' then keeps intOldSchoolID.
                cmbSchool.SelectedValue = intOldSchoolID
                txtDaihyou.Text = .Item("daihyou").ToString
                txtSensyukakari.Text = .Item("sensyukakari").ToString
            End With
        End If

        ' 初期表示データを保持
        strIniData = GetEditData()
        ' Focus goes to the team name on every opening, in both modes.
        Me.ActiveControl = txtTeamName
    End Sub

    ''' <summary>
    ''' 入力項目を1つの文字列にまとめる（初期表示との比較用）
    ''' </summary>
    Private Function GetEditData() As String
        ' Both the snapshot taken in Load and the later check use this function, so the field
        ' order only has to match itself.
        Return txtTeamName.Text & vbTab & cmbBumon.SelectedIndex & vbTab & txtNumber.Text & vbTab & _
               cmbSchool.SelectedIndex & vbTab & txtDaihyou.Text & vbTab & txtSensyukakari.Text
    End Function
End Class
