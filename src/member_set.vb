' Edits the member list of the team selected in team_set, for the competition row selected in
' frmMAINMENU. On load it fills grdTeamMemberList from チーム詳細テーブル, swaps the sex and leg columns
' for combo columns, and keeps a string per loaded row in strIniData. OK checks the rows, deletes
' every stored member of the team and inserts the grid rows again in order. Cancel compares the
' grid with strIniData and asks before discarding only when they differ. The grid events tie each
' row's leg cell to its runner checkbox in column 4.
Imports Microsoft.Win32
Public Class member_set

    Private Const g_cnsTitle As String = "メンバー設定画面"


    ''' <summary>
    ''' One string per member row as loaded, made by joining all seven columns. Cancel sorts it and
    ''' compares it with the same join of the current grid rows.
    ''' </summary>
    Private strIniData As ArrayList = New ArrayList

    ''' <summary>
    ''' Every loop stops at Rows.Count - 1 because the grid's last row is the empty new-row line.
    ''' The first problem found selects its cell, shows a warning and returns without saving
    ''' anything.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim intTeamRow As Integer = team_set.grdTeamList.CurrentRow.Index
        Dim intKukan As Integer
        Dim I As Integer
        Dim strSQL As String

        'メンバーの状態をチェックする
        I = 0
        Do While I < grdTeamMemberList.Rows.Count - 1
            If grdTeamMemberList.Item(0, I).Value Is Nothing Then
                MessageBox.Show("氏名が入力されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                grdTeamMemberList.Item(0, I).Selected = True
                Exit Sub
            End If
            If Not grdTeamMemberList.Item(2, I).Value Is Nothing Then
                If Not IsNumeric(grdTeamMemberList.Item(2, I).Value.ToString) Then
                    MessageBox.Show("年齢を数値に直してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    grdTeamMemberList.Item(2, I).Selected = True
                    Exit Sub
                End If
            End If
            If Not grdTeamMemberList.Item(3, I).Value Is Nothing Then
                If Not IsNumeric(grdTeamMemberList.Item(3, I).Value.ToString) Then
                    MessageBox.Show("学年を数値に直してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    grdTeamMemberList.Item(3, I).Selected = True
                    Exit Sub
                End If
            End If
            ' An empty or unticked runner cell compares equal to 0, so only rows marked as runners
            ' must have a leg.
            If grdTeamMemberList.Item(4, I).Value <> 0 Then
                If grdTeamMemberList.Item(5, I).Value Is Nothing Then
                    MessageBox.Show("区間が設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    grdTeamMemberList.Item(5, I).Selected = True
                    Exit Sub
                End If
                ' -1 is the blank entry that load puts first in the leg list, so picking the blank
                ' is rejected the same way as an empty cell.
                If grdTeamMemberList.Item(5, I).Value = -1 Then
                    MessageBox.Show("区間が設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    grdTeamMemberList.Item(5, I).Selected = True
                    Exit Sub
                End If
            End If
            I = I + 1
        Loop
        '区間の重複をチェックする
        I = 0
        ' Compares the leg of every runner row with the leg of every other runner row. For
        ' example, if rows 0 and 2 both hold leg 3, the check stops at row 0 and selects that
        ' row's leg cell.
        Do While I < grdTeamMemberList.Rows.Count - 1
            If grdTeamMemberList.Item(4, I).Value <> 0 Then
                intKukan = grdTeamMemberList.Item(5, I).Value
                ' The upper bound of Rows.Count - 2 leaves out the new-row line, just as the outer
                ' loop does.
                For a = 0 To grdTeamMemberList.Rows.Count - 1 - 1
                    If grdTeamMemberList.Item(4, a).Value <> 0 Then
                        If a <> I Then
                            If intKukan = grdTeamMemberList.Item(5, a).Value Then
                                MessageBox.Show("区間が重複しています。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                grdTeamMemberList.Item(5, I).Selected = True
                                Exit Sub
                            End If
                        End If
                    End If
                Next a
            End If
            I = I + 1
        Loop

        If Windows.Forms.MessageBox.Show("メンバー情報を登録して宜しいですか。" _
                            , "確認", Windows.Forms.MessageBoxButtons.OKCancel _
                            , Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Dim strERR_MSG As String
            Dim bRet As Boolean
            bRet = False
            strERR_MSG = "メンバー情報削除処理失敗"
            ' Saving replaces the whole member list: every stored row for this competition,
            ' edition, division and team is deleted, then the grid rows are inserted. The division
            ' number is read from column 2 of the current team_set row.
            strSQL = "DELETE FROM チーム詳細テーブル WHERE " & _
                                    "taikai_id = " & txtTaikai_id.Text & _
                                    " AND kaisu = " & txtKaisu.Text & _
                                    " AND bumon_no = " & team_set.grdTeamList.Item(2, intTeamRow).Value & _
                                    " AND team_id = " & txtTeamID.Text & _
                                    " ;"
            bRet = FP_SetSQL1(strSQL, "部門詳細削除", "部門テーブル")
            ' With no data rows only the delete runs, so the team is saved with no members and the
            ' dialog still closes with OK. If the delete fails, no insert is attempted.
            If bRet AndAlso grdTeamMemberList.Rows.Count - 1 > 0 Then
                strERR_MSG = "メンバー情報登録処理失敗"
                I = 0
                '全部追加
                Do While I < grdTeamMemberList.Rows.Count - 1
                    strSQL = "INSERT INTO チーム詳細テーブル "
                    strSQL = strSQL & "( taikai_id, kaisu, bumon_no, team_id, seq, name, sex, age, gakunen, player_flg, kukan_no, insothu ) "
                    strSQL = strSQL & "VALUES ("
                    strSQL = strSQL & txtTaikai_id.Text & ","                           '大会ＩＤ
                    strSQL = strSQL & txtKaisu.Text & ","
                    strSQL = strSQL & team_set.grdTeamList.Item(2, intTeamRow).Value & ","   '部門番号
                    strSQL = strSQL & txtTeamID.Text & ","                              'チームＩＤ
                    ' seq is the grid row position, so the third row is stored with 2. Load orders
                    ' by seq, so the order on screen is kept between sessions.
                    strSQL = strSQL & I & ",'"                                             'SEQ
                    ' Any single quote in the name is doubled inside the SQL literal, so O'Neil is
                    ' written as 'O''Neil'.
                    strSQL = strSQL & Replace(grdTeamMemberList.Item(0, I).Value.ToString, "'", "''") & "',"                   '名前
                    ' Blank sex, age, grade and runner cells are stored as 0. A blank leg is
                    ' stored as -1, the value of the blank combo entry.
                    If grdTeamMemberList.Item(1, I).Value Is Nothing Then
                        strSQL = strSQL & "0,"                                          '性別
                    Else
                        strSQL = strSQL & grdTeamMemberList.Item(1, I).Value & ","
                    End If
                    If grdTeamMemberList.Item(2, I).Value Is Nothing Then
                        strSQL = strSQL & "0,"
                    Else
                        strSQL = strSQL & grdTeamMemberList.Item(2, I).Value & ","
                    End If
                    If grdTeamMemberList.Item(3, I).Value Is Nothing Then
                        strSQL = strSQL & "0,"
                    Else
                        strSQL = strSQL & grdTeamMemberList.Item(3, I).Value & ","
                    End If
                    If grdTeamMemberList.Item(4, I).Value Is Nothing Then
                        strSQL = strSQL & "0,"
                    Else
                        strSQL = strSQL & grdTeamMemberList.Item(4, I).Value & ","
                    End If
                    If grdTeamMemberList.Item(5, I).Value Is Nothing Then
                        strSQL = strSQL & "-1,"
                    Else
                        strSQL = strSQL & grdTeamMemberList.Item(5, I).Value & ","
                    End If
                    ' The insothu column always gets a single space.
                    strSQL = strSQL & "' ');"
                    bRet = FP_SetSQL1(strSQL, "メンバー情報追加", "チーム詳細テーブル")
                    ' The first failed insert ends the loop. Rows inserted before it stay in the
                    ' table, and the dialog stays open with the grid unchanged.
                    If bRet = False Then
                        Exit Do
                    End If
                    I = I + 1
                Loop
            End If
            '失敗時はエラー表示済み。入力内容を残したまま画面に戻る
            If bRet = False Then Exit Sub
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The check runs only when the row count matches strIniData. Both lists are sorted before
    ''' comparison, so moving rows without editing them still counts as unchanged, and the dialog
    ''' closes without a prompt. A different row count always leads to the prompt.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Dim temp_ArrayList As ArrayList = New ArrayList
        Dim flgMatch As Boolean = True
        If strIniData.Count = grdTeamMemberList.Rows.Count - 1 Then
            strIniData.Sort()
            Dim I As Integer = 0
            temp_ArrayList.Clear()

            Dim strWK As String
            Do While I < grdTeamMemberList.Rows.Count - 1
                ' Joins the columns in the same order as the strings made at load, so an untouched
                ' row gives the same string.
                strWK = grdTeamMemberList.Item(0, I).Value & grdTeamMemberList.Item(1, I).Value & grdTeamMemberList.Item(2, I).Value & grdTeamMemberList.Item(3, I).Value & grdTeamMemberList.Item(4, I).Value & grdTeamMemberList.Item(5, I).Value & grdTeamMemberList.Item(6, I).Value
                temp_ArrayList.Add(strWK)
                I = I + 1
            Loop
            temp_ArrayList.Sort()
            I = 0
            Do While I < grdTeamMemberList.Rows.Count - 1
                If strIniData(I) <> temp_ArrayList(I) Then
                    flgMatch = False
                    Exit Do
                End If
                I = I + 1
            Loop
            If flgMatch = True Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            flgMatch = False
        End If

        If flgMatch = False Then
            If Windows.Forms.MessageBox.Show("メンバー情報をキャンセルし、編集内容を破棄します。宜しいですか？" _
                                , "確認", Windows.Forms.MessageBoxButtons.OKCancel _
                                , Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            Else
                ' None keeps the dialog open when the user declines, even if the button carries a
                ' DialogResult of its own.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the current rows of frmMAINMENU.GrdTailaiList and team_set.grdTeamList, so both grids
    ''' must have a current row before this dialog opens.
    ''' </summary>
    Private Sub member_set_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intTaikaiRow As Integer = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        Dim intTeamRow As Integer = team_set.grdTeamList.CurrentRow.Index
        'プロダクトＩＤを取得（トップ専用）
        Dim mkReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Ekiden\ProductKey", False)
        If mkReg Is Nothing Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, intTaikaiRow).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, intTaikaiRow).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, intTaikaiRow).Value

        txtTeamID.Text = team_set.grdTeamList.Item(0, intTeamRow).Value
        txtTeamName.Text = team_set.grdTeamList.Item(1, intTeamRow).Value


        Dim dtWK As New DataTable("kukanTable")
        dtWK.Columns.Add("kukan", GetType(Integer))
        dtWK.Columns.Add("kukan_no", GetType(String))
        Dim dataTable As DataTable

        Dim I1 As Integer


        Dim strERR_MSG As String
        Dim strSQL As String


        '区間情報を取得する（選手入りコンボ）
        strERR_MSG = "区間情報の取得失敗"
        ' Gets the leg numbers for this team's division. The query joins the leg details to the
        ' division table on kukan_id, taikai_id and kaisu, and filters by the selected
        ' competition, edition and division number.
        strSQL = "SELECT A.kukan_no FROM 区間詳細テーブル A, 部門テーブル B WHERE " & _
                            "A.taikai_id = " & txtTaikai_id.Text & _
                            " AND A.kaisu = " & txtKaisu.Text & _
                            " AND A.kukan_id = B.kukan_id " & _
                            " AND A.taikai_id = B.taikai_id " & _
                            " AND A.kaisu = B.kaisu " & _
                            " AND B.bumon_no = " & team_set.grdTeamList.Item(2, intTeamRow).Value & _
                            " ORDER BY 1;"
        dataTable = FP_GetDataAdapter(strSQL, "wkKUKAN_NO", strERR_MSG)
        '処理可否チェック
        If strERR_MSG <> "" Then
            MessageBox.Show(strERR_MSG, g_cnsTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        ' With no legs no runner could be given one, so the dialog closes at once.
        If dataTable.Rows.Count <= 0 Then
            MessageBox.Show("区間が設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If
        I1 = 0
        ' The blank entry, with value -1 shown as a space, goes first. -1 stands for "no leg" in
        ' the validation, the save and the change handler.
        dtWK.Rows.Add(-1, " ")
        Do While I1 < dataTable.Rows.Count

            ' Value and display both come from the leg number, so leg 3 has value 3 and text "3".
            dtWK.Rows.Add(dataTable.Rows(I1)(0), dataTable.Rows(I1)(0).ToString)
            I1 = I1 + 1
        Loop
        BindComboColumns(grdTeamMemberList)
        Dim cbc As New DataGridViewComboBoxColumn()
        cbc.DataPropertyName = "kukan"
        cbc.DataSource = dtWK                '値をセットします
        cbc.ValueMember = "kukan"            '内部的に保持する値
        cbc.DisplayMember = "kukan_no"          '表示される値
        ' The combo is inserted at the old column's index, so the leg stays at index 5 for the
        ' code that uses column numbers. It is named only after Remove, so Columns("kukan") still
        ' finds the old column when it is removed.
        grdTeamMemberList.Columns.Insert(grdTeamMemberList.Columns("kukan").Index, cbc)
        grdTeamMemberList.Columns.Remove("kukan")
        cbc.Name = "kukan"
        cbc.HeaderText = "区間"
        ' A leg is chosen only for a runner: CellValueChanged opens or locks each row's leg cell as
        ' the runner box changes, and CellBeginEdit keeps a new row's leg closed until its box is
        ' ticked. (Under Mono a cell of a read-only column stays read-only whatever the cell says.)
        ' CellValueChanged acts only when this column's ValueType is Boolean.
        grdTeamMemberList.Columns(4).ValueType = GetType(Boolean)
        '性別テーブルを設定する
        Dim dtSEX As New DataTable("sexTable")
        dtSEX.Columns.Add("val", GetType(Integer))
        dtSEX.Columns.Add("dsp", GetType(String))
        ' Sex values are 0 and 1. OK also stores a blank sex cell as 0.
        dtSEX.Rows.Add(0, "男")
        dtSEX.Rows.Add(1, "女")

        Dim cbcSEX As New DataGridViewComboBoxColumn()
        cbcSEX.DataPropertyName = "sex"
        cbcSEX.DataSource = dtSEX
        cbcSEX.ValueMember = "val"
        cbcSEX.DisplayMember = "dsp"
        grdTeamMemberList.Columns.Insert(grdTeamMemberList.Columns("sex").Index, cbcSEX)
        grdTeamMemberList.Columns.Remove("sex")
        cbcSEX.Name = "sex"
        cbcSEX.HeaderText = "性別"
        '該当チームのメンバー情報を取得する
        strERR_MSG = "チーム詳細情報の取得失敗"
        strSQL = "SELECT [name], sex, age, gakunen, player_flg, kukan_no, seq FROM チーム詳細テーブル WHERE " & _
                            "taikai_id = " & txtTaikai_id.Text & _
                            " AND kaisu = " & txtKaisu.Text & _
                            " AND bumon_no = " & team_set.grdTeamList.Item(2, intTeamRow).Value & _
                            " AND team_id = " & txtTeamID.Text & _
                            " ORDER BY seq;"
        dataTable = FP_GetDataAdapter(strSQL, "wkTEAM_LIST", strERR_MSG)
        '処理可否チェック
        If strERR_MSG <> "" Then
            MessageBox.Show(strERR_MSG, g_cnsTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        ' More than one row means data rows exist beyond the new-row line, so they are cleared
        ' before filling.
        If grdTeamMemberList.Rows.Count > 1 Then
            grdTeamMemberList.Rows.Clear()
        End If
        I1 = 0
        Dim strItem As String
        strIniData.Clear()
        Do While I1 < dataTable.Rows.Count
            ' Grid columns 0 to 6 follow the SELECT order: name, sex, age, grade, runner, leg,
            ' seq.
            grdTeamMemberList.Rows.Add()
            grdTeamMemberList.Item(0, I1).Value = dataTable.Rows(I1).Item(0)              '名前
            grdTeamMemberList.Item(1, I1).Value = dataTable.Rows(I1).Item(1)         '性別  
            grdTeamMemberList.Item(2, I1).Value = dataTable.Rows(I1).Item(2)            '年齢
            grdTeamMemberList.Item(3, I1).Value = dataTable.Rows(I1).Item(3)         '学年
            ' The runner value is set before the leg because setting it fires CellValueChanged,
            ' which resets the leg to -1. Setting the leg afterwards keeps the stored value.
            grdTeamMemberList.Item(4, I1).Value = dataTable.Rows(I1).Item(4)          '選手区分
            grdTeamMemberList.Item(5, I1).Value = dataTable.Rows(I1).Item(5)           '区間
            grdTeamMemberList.Item(6, I1).Value = dataTable.Rows(I1).Item(6)            'SEQ
            'ソート処理の為に
            strItem = dataTable.Rows(I1)(0) & dataTable.Rows(I1)(1).ToString & dataTable.Rows(I1)(2).ToString & dataTable.Rows(I1)(3).ToString & dataTable.Rows(I1)(4).ToString & dataTable.Rows(I1)(5).ToString & dataTable.Rows(I1)(6).ToString
            strIniData.Add(strItem)
            I1 = I1 + 1
        Loop

    End Sub

    Private Sub grdTeamMemberList_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTeamMemberList.CellEnter
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        '編集可否チェック
        If dgv.Columns(e.ColumnIndex).Name = "sex" Or dgv.Columns(e.ColumnIndex).Name = "kukan" Then
            ' The type check skips the drop-down when the column with that name is not a combo
            ' column.
            If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                ' The combo list drops open as soon as a sex or leg cell is entered.
                DropDownComboCell(dgv)
            End If
        End If
    End Sub

    Private Sub grdTeamMemberList_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTeamMemberList.CellValueChanged


        If e.ColumnIndex = 4 AndAlso _
            grdTeamMemberList.Columns(e.ColumnIndex).ValueType Is _
            GetType(Boolean) Then
            ' Either branch clears the leg to -1, so every toggle of the runner box forces a new
            ' leg choice. Only the read-only state differs: unticked locks the cell, ticked opens
            ' it.
            If grdTeamMemberList.Item(e.ColumnIndex, e.RowIndex).Value = 0 Then
                grdTeamMemberList.Item(5, e.RowIndex).Value = -1
                grdTeamMemberList.Item(5, e.RowIndex).ReadOnly = True
            Else
                grdTeamMemberList.Item(5, e.RowIndex).Value = -1
                grdTeamMemberList.Item(5, e.RowIndex).ReadOnly = False
            End If
        End If
    End Sub
    Private Sub grdTeamMemberList_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdTeamMemberList.CellBeginEdit
        ' The leg of a row whose runner box is not ticked is not edited.
        e.Cancel = (e.ColumnIndex = 5 AndAlso grdTeamMemberList.Item(4, e.RowIndex).Value = 0)
    End Sub

    ''' <summary>
    ''' Commits a checkbox edit as soon as the box is clicked, so CellValueChanged runs at once
    ''' instead of when the cell is left.
    ''' </summary>
    Private Sub grdTeamMemberList_CurrentCellDirtyStateChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles grdTeamMemberList.CurrentCellDirtyStateChanged

        If grdTeamMemberList.CurrentCellAddress.X = 4 AndAlso _
            grdTeamMemberList.IsCurrentCellDirty Then
            grdTeamMemberList.CommitEdit( _
                DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
End Class
