' Shows a dialog for reassigning a team's members to its sections, for the tournament row selected
' in frmMAINMENU and the team row selected in team_set. Load copies those selections into text
' boxes, fills a member combo column from チーム詳細テーブル, adds one grid row per kukan_no from 区間詳細テーブル
' and marks each row with the member already holding it. In the grid, column 1 holds that original
' member's seq and column 3 the edited choice, and -1 means none. OK writes the changes back in
' two update passes, and Cancel compares column 3 against a snapshot taken at the end of Load.
Imports Microsoft.Win32

Public Class Regular_Chg
    ''' <summary>
    ''' Caption for the error message boxes shown when a query fails in Load.
    ''' </summary>
    Private Const g_cnsTitle As String = "選手変更画面"
    ''' <summary>
    ''' Set in Load from whether the ProductKey registry key exists, so that the later OK_Button
    ''' enabling, done after the section query, still keeps registration locked when the key is
    ''' absent.
    ''' </summary>
    Private g_RegExist As Boolean = False       '//2011/03/31 Add
    ''' <summary>
    ''' Snapshot of each grid row's column 3 value as a string, one entry per row in row order,
    ''' taken at the end of Load; Cancel compares against it to detect edits.
    ''' </summary>
    Private strIniData As New ArrayList

    ''' <summary>
    ''' Validates that no member is chosen twice, asks for confirmation, then updates チーム詳細テーブル row
    ''' by row through FP_SetSQL1 and closes with DialogResult.OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim wCount As Integer = 0
        Dim wCount2 As Integer
        Dim wVal As Integer
        Dim wSql As String                             ''//2010/03/30 Add
        Dim strMsg As String                              ''//2010/03/30 Add
        Dim bRet As Boolean                               ''//2010/03/30 Add
        '//2007/11/26 単独重複メンバーが設定された場合はエラーとする  START ****
        With grdKukanList
            ' Every non-blank choice is compared with every other row's choice. For example, if
            ' column 3 holds 5, 8, 5, row 0 matches row 2, so the warning appears and row 0's cell
            ' is selected; a -1 never counts as a duplicate.
            For wCount = 0 To .Rows.Count - 1
                wVal = .Item(3, wCount).Value
                If (wVal <> -1) Then
                    For wCount2 = 0 To .Rows.Count - 1
                        If (wCount <> wCount2) Then
                            If (.Item(3, wCount2).Value <> -1) Then
                                If (wVal = .Item(3, wCount2).Value) Then
                                    MessageBox.Show("選手が重複しています。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(3, wCount).Selected = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End With
        '//2007/11/26 単独重複メンバーが設定された場合はエラーとする  END   ****

        If (MessageBox.Show("選手変更設定を登録して宜しいですか。", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK) Then
            With grdKukanList
                If (.Rows.Count > 0) Then
                    '//2010/03/30 Add START ****
                    strMsg = "メンバー情報登録処理失敗"
                    ' First pass: clears the assignment of each member who held a section when the
                    ' dialog opened, using the seq kept in column 1.
                    wCount = 0
                    Do While (wCount <= .Rows.Count - 1)
                        If (.Item(1, wCount).Value <> -1) Then
                            '登録情報(選手)クリア 
                            wSql = "UPDATE チーム詳細テーブル SET player_flg=0, kukan_no=-1"
                            wSql = wSql & " WHERE taikai_id = " & txtTaikai_id.Text
                            wSql = wSql & " AND kaisu = " & txtKaisu.Text
                            wSql = wSql & " AND bumon_no = " & txtBumonID.Text
                            wSql = wSql & " AND team_id = " & txtTeamID.Text
                            wSql = wSql & " AND seq = " & .Item(1, wCount).Value.ToString
                            bRet = False
                            '接続~実行~切断
                            bRet = FP_SetSQL1(wSql, "メンバー情報更新", "チーム詳細テーブル")
                            ' The method returns at the first failed update and leaves the dialog
                            ' open; updates already sent are not undone here.
                            If (bRet = False) Then
                                'エラー時 
                                'エラー内容は既に FP_SetSQLでメッセージ表示済み 
                                Exit Sub
                            End If
                        End If
                        wCount = wCount + 1
                    Loop
                    '//2010/03/30 Add END   ****

                    '//2010/03/30 Add START ****
                    strMsg = "メンバー情報登録処理失敗"
                    ' Second pass: assigns each chosen member to its row's kukan_no. It must run
                    ' after the clearing pass. If member 7 moves from section 1 to section 2, pass
                    ' one resets seq 7 and pass two sets its kukan_no to 2; in the reverse order,
                    ' the reset for section 1 would undo the new assignment.
                    wCount = 0
                    Do While (wCount <= .Rows.Count - 1)
                        If (.Item(3, wCount).Value <> -1) Then
                            wSql = "UPDATE チーム詳細テーブル SET player_flg=1, kukan_no="
                            wSql = wSql & .Item(0, wCount).Value.ToString
                            wSql = wSql & " WHERE taikai_id = " & txtTaikai_id.Text
                            wSql = wSql & " AND kaisu = " & txtKaisu.Text
                            wSql = wSql & " AND bumon_no = " & txtBumonID.Text
                            wSql = wSql & " AND team_id = " & txtTeamID.Text
                            wSql = wSql & " AND seq = " & .Item(3, wCount).Value.ToString
                            bRet = False
                            '接続~実行~切断
                            bRet = FP_SetSQL1(wSql, "メンバー情報更新", "チーム詳細テーブル")
                            If (bRet = False) Then
                                'エラー時 
                                'エラー内容は既に FP_SetSQLでメッセージ表示済み 
                                Exit Sub
                            End If
                        End If
                        wCount = wCount + 1
                    Loop
                    '//2010/03/30 Add END   ****
                End If
            End With

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving only after confirmation, and only when some row's column 3 differs
    ''' from the snapshot in strIniData; when nothing differs, this handler does nothing itself.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Dim intCount As Integer
        Dim flgMatch As Boolean = True

        For intCount = 0 To grdKukanList.Rows.Count - 1
            ' Both sides are compared as strings, such as "-1" or a seq like "12", because the
            ' snapshot stored ToString values.
            If strIniData(intCount) <> grdKukanList.Item(3, intCount).Value.ToString Then
                flgMatch = False
                Exit For
            End If
        Next

        If flgMatch = False Then
            If (MessageBox.Show("選手変更設定をキャンセルし、編集内容を破棄します。宜しいですか？", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK) Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Else
                ' Declining keeps the form open by clearing the dialog result.
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected tournament and team, checks the registry key, builds the member combo
    ''' column, then loads sections and current assignments. Each query failure shows strMsg and
    ''' closes the form.
    ''' </summary>
    Private Sub Regular_Chg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim wTaikai As Integer
        Dim wTeam As Integer
        Dim wCount As Integer
        Dim wCount2 As Integer
        Dim dtmTemp As DataTable

        ' //2007/08/06 大会名・回数(大会インデックス)・大会IDを[txtKaisu][フォーム上]→[DGV]より取得  START
        '初期カーソルを取得
        wTaikai = frmMAINMENU.GrdTailaiList.CurrentRow.Index     '//2011/03/31 Chg
        wTeam = team_set.grdTeamList.CurrentRow.Index

        wCount = 0
        wCount2 = 0

        ''レジストリ処理追加
        Dim RegKey As RegistryKey

        ''レジストリ読込
        RegKey = Registry.CurrentUser.OpenSubKey( _
            "Software\Ekiden\ProductKey", False)

        ''存在をチェックし、キーがない場合はアンロックを終了
        If RegKey Is Nothing Then
            ' Without the registry key, registration is locked for the whole session.
            OK_Button.Enabled = False           '登録をロックする
            g_RegExist = False       '//2011/03/31 Add
        Else
            OK_Button.Enabled = True
            g_RegExist = True       '//2011/03/31 Add
        End If

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList(0, wTaikai).Value     '大会名
        txtKaisu.Text = frmMAINMENU.GrdTailaiList(1, wTaikai).Value           '回数
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList(3, wTaikai).Value       '大会ID
        txtTeamID.Text = team_set.grdTeamList(0, wTeam).Value                 'チームID
        txtTeamName.Text = team_set.grdTeamList(1, wTeam).Value               'チーム名称
        txtBumonID.Text = team_set.grdTeamList(2, wTeam).Value
        txtZekken.Text = team_set.grdTeamList(4, wTeam).Value
        ' //2007/08/06 大会名・回数(大会インデックス)・大会IDを[txtKaisu][フォーム上]→[DGV]より取得  END

        grdKukanList.Rows.Add()                                             'レコード追加

        '2009/12/08 メンバーリストの重複制限 START -----------------
        ' メンバー未設定ならContinue()で
        ' 選択に制限がかかるはず
        Dim dtmMemberTable As New DataTable("memberTable") ' 名前つけときます（省略可）
        ' val holds the member seq that is stored in grid column 3, and dsp holds the shown name.
        dtmMemberTable.Columns.Add("val", GetType(Int32))
        dtmMemberTable.Columns.Add("dsp", GetType(String))

        '//2011/03/31 Chg START ****
        Dim strMsg As String = "チーム詳細情報の取得失敗"
        Dim strSql As String = "SELECT seq, name FROM チーム詳細テーブル WHERE taikai_id = " & txtTaikai_id.Text _
                                     & " AND kaisu = " & txtKaisu.Text _
                                     & " AND bumon_no = " & txtBumonID.Text _
                                     & " AND team_id = " & txtTeamID.Text _
                                     & " ORDER BY 1 ;"
        '接続~実行~切断
        dtmTemp = FP_GetDataAdapter(strSql, "member_list", strMsg)
        ' A non-empty strMsg after the call is treated as failure.
        If strMsg <> "" Then
            'エラー時
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        'No Data
        If (dtmTemp.Rows.Count <= 0) Then
            MessageBox.Show("メンバーが設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Under Mono, Close alone is ignored while the list that opened this dialog is the active modal form.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        Else
            '取得数分ループ()
            wCount = 0
            ' The blank entry with value -1 lets a cell show "no member", matching the -1 written
            ' into column 3 for each section row.
            dtmMemberTable.Rows.Add(-1, " ")        '空をセット
            Do While (wCount <= dtmTemp.Rows.Count - 1)
                dtmMemberTable.Rows.Add(dtmTemp.Rows(wCount).Item(0), dtmTemp.Rows(wCount).Item(1).ToString)
                wCount = wCount + 1
            Loop
        End If

        BindComboColumns(grdKukanList)
        Dim combo As New DataGridViewComboBoxColumn()
        combo.DataPropertyName = "member_list"

        combo.DataSource = dtmMemberTable
        combo.ValueMember = "val"
        combo.DisplayMember = "dsp"

        ' The new combo column is inserted at the old column's position and the old column is
        ' removed, so the member list keeps the column index that the rest of the form reads as
        ' column 3.
        grdKukanList.Columns.Insert(grdKukanList.Columns("member_list").Index, combo)
        grdKukanList.Columns.Remove("member_list")

        ' The name is set only after removal, so both name lookups above can match only the column
        ' being replaced.
        combo.Name = "member_list"
        combo.HeaderText = "変更選手"

        '2009/12/08 メンバーリストの重複制限 E N D -----------------


        '区間設定の取得
        strMsg = "部門情報の取得失敗"
        strSql = "SELECT kukan_id FROM 部門テーブル WHERE taikai_id = " & txtTaikai_id.Text _
                                     & " AND kaisu = " & txtKaisu.Text _
                                     & " AND bumon_no = " & txtBumonID.Text _
                                     & " ;"
        '接続~実行~切断
        dtmTemp = FP_GetDataAdapter(strSql, "部門情報", strMsg)
        If strMsg <> "" Then
            'エラー時
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        'No Data
        If (dtmTemp.Rows.Count <= 0 OrElse dtmTemp.Rows(0).Item(0) <= 0) Then
            MessageBox.Show("部門が設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        Else
            txtKukanID.Text = dtmTemp.Rows(0).Item(0)
        End If

        strMsg = "区間情報の取得失敗"
        strSql = "SELECT kukan_no FROM 区間詳細テーブル WHERE taikai_id = " & txtTaikai_id.Text _
                                     & " AND kaisu = " & txtKaisu.Text _
                                     & " AND kukan_id = " & txtKukanID.Text _
                                     & " ORDER BY 1 ;"
        '接続~実行~切断
        dtmTemp = FP_GetDataAdapter(strSql, "区間詳細LIST", strMsg)
        If strMsg <> "" Then
            'エラー時
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        If (grdKukanList.Rows.Count > 0) Then
            ' Removes the row added before the combo column was built, so the grid has exactly one
            ' row per kukan_no.
            grdKukanList.Rows.Clear()
        End If
        If (dtmTemp.Rows.Count <= 0) Then
            OK_Button.Enabled = False           '確定ロックをかける
        Else
            '//2011/03/31 Chg START ****
            If g_RegExist = True Then
                ' Registration needs both at least one section and the registry key.
                OK_Button.Enabled = True
            Else                '再チェック要
                OK_Button.Enabled = False
            End If
            '//2011/03/31 Chg END   ****
        End If

        wCount = 0
        Do While (wCount <= dtmTemp.Rows.Count - 1)
            grdKukanList.Rows.Add()
            grdKukanList.Item(0, wCount).Value = dtmTemp.Rows(wCount).Item(0)
            ' 2009/12/08 選手初期選択なしにする N E W ----------
            grdKukanList.Item(1, wCount).Value = -1
            grdKukanList.Item(3, wCount).Value = -1           'メンバーリスト
            ' 2009/12/08 選手初期選択なし　　E N D ----------
            wCount = wCount + 1
        Loop

        '2009/12/08 使用禁止にするのは１部門最後の１人だけにする ------------------
        strMsg = "チーム詳細情報の取得失敗"
        strSql = "SELECT seq, name, kukan_no FROM チーム詳細テーブル WHERE taikai_id = " & txtTaikai_id.Text _
                                     & " AND kaisu = " & txtKaisu.Text _
                                     & " AND bumon_no = " & txtBumonID.Text _
                                     & " AND team_id = " & txtTeamID.Text _
                                     & " ORDER BY 1 ;"
        '接続~実行~切断
        dtmTemp = FP_GetDataAdapter(strSql, "区間詳細LIST", strMsg)
        If strMsg <> "" Then
            'エラー時
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        wCount = 0

        strIniData.Clear()

        Do While (wCount <= dtmTemp.Rows.Count - 1)
            For wCount2 = 0 To grdKukanList.Rows.Count - 1
                ' A member is placed on the row whose kukan_no equals its own, so members with
                ' kukan_no -1 match no row. If two members share a kukan_no, the later one in seq
                ' order overwrites the earlier one.
                If (grdKukanList.Item(0, wCount2).Value = dtmTemp.Rows(wCount).Item(2)) Then
                    grdKukanList.Item(1, wCount2).Value = dtmTemp.Rows(wCount).Item(0)
                    grdKukanList.Item(2, wCount2).Value = dtmTemp.Rows(wCount).Item(1)
                    grdKukanList.Item(3, wCount2).Value = dtmTemp.Rows(wCount).Item(0)
                End If
            Next
            wCount = wCount + 1
        Loop

        ' Taken after the assignments above, so Cancel sees only changes the user made.
        For wCount2 = 0 To grdKukanList.Rows.Count - 1
            strIniData.Add(grdKukanList.Item(3, wCount2).Value.ToString)
        Next

        '2009/12/08 ------------------------------------------------------------}
    End Sub

    ''' <summary>
    ''' コンボボックスカラムのクリックイベントが効かないので
    ''' </summary>
    Private Sub grdKukanList_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdKukanList.CellEnter
        ' The member cell's drop-down is opened by DropDownComboCell when the cell is entered.
        Dim dgv As DataGridView = CType(sender, DataGridView)
        With dgv
            ''カレントセルがDataGridViewComboBoxCellならドロップダウン表示にする
            If .Columns(e.ColumnIndex).Name = "member_list" AndAlso TypeOf .Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                ' The combo's drop-down opens as soon as the member cell is entered. Without
                ' it, opening the list takes an extra click.
                DropDownComboCell(dgv)
            End If
        End With
    End Sub
End Class
