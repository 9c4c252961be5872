''' <summary>
''' Lets the user edit the department list of one tournament and run, which is picked from the
''' current row of the main menu's tournament grid. On load, the form reads the sections of that run
''' into a drop-down column and fills the grid with the stored departments. It also keeps a snapshot
''' of each row in strIniData. The OK button checks every row, deletes all stored departments for
''' the run and inserts the grid rows again. The Cancel button compares the grid with the snapshot
''' and asks for confirmation only when something differs.
''' </summary>
Public Class bumon_dtl_set
    Private Const g_cnsTitle As String = "部門詳細設定画面"        ' タイトル
    ''' <summary>
    ''' One string per loaded row: department number, name and section ID joined together.
    ''' Cancel_Button_Click compares the grid against these strings.
    ''' </summary>
    Dim strIniData As New ArrayList                             ' 初期表示データ
    ''' <summary>
    ''' OKボタン：部門テーブルの削除、追加SQLを実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim bRet As Boolean
        Dim iBumonNo As Integer
        '----------------------------------------
        ' 入力データチェック
        '----------------------------------------

        '部門№が空白、数字に変換できない場合はエラーにする
        Dim i As Integer = 0
        ' Each loop stops before the last grid row, which the code treats as the blank entry row
        ' rather than as data.
        While i < grdBumonList.Rows.Count - 1
            If grdBumonList.Item(0, i).Value Is Nothing Then
                MessageBox.Show("部門№が入力されていません。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdBumonList.Item(0, i).Selected = True
                Exit Sub
            Else
                If Validation.IsNumeric(grdBumonList.Item(0, i).Value.ToString) = False Then
                    MessageBox.Show("部門№を数値に直してください。", _
                                    "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    grdBumonList.Item(0, i).Selected = True
                    Exit Sub
                End If
            End If
            i = i + 1
        End While

        i = 0
        ' Each number is compared with every other row's number. With numbers 3, 5, 3, the check
        ' for row 0 finds a match at row 2, so row 0 is selected and the save stops.
        While i < grdBumonList.Rows.Count - 1
            iBumonNo = CInt(grdBumonList.Item(0, i).Value)
            For j As Integer = 0 To grdBumonList.Rows.Count - 2
                If j <> i Then
                    If iBumonNo = grdBumonList.Item(0, j).Value Then
                        MessageBox.Show("部門№が重複しています。", _
                                        "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        grdBumonList.Item(0, i).Selected = True
                        Exit Sub
                    End If
                End If
            Next

            ' 部門№が重複しておらず、その他の項目が空白の場合はエラーにする
            If grdBumonList.Item(1, i).Value Is Nothing Then
                MessageBox.Show("部門名称が入力されていません。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdBumonList.Item(0, i).Selected = True
                Exit Sub
            End If

            ' 区間数が空白の場合はエラーにする
            If grdBumonList.Item(2, i).Value Is Nothing Then
                MessageBox.Show("区間が選択されていません。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdBumonList.Item(0, i).Selected = True
                Exit Sub
            End If
            i = i + 1
        End While

        '----------------------------------------
        ' 確認メッセージ
        '----------------------------------------
        If MessageBox.Show("部門詳細情報を登録して宜しいですか。", _
                            "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then


            Dim strERR_MSG As String
            Dim strSQL As String

            '----------------------------------------
            ' 既存データの削除
            '----------------------------------------
            strERR_MSG = "部門詳細情報削除処理失敗"

            ' The save replaces everything for this tournament and run: all existing rows are
            ' deleted, then each grid row is inserted.
            strSQL = "DELETE FROM 部門テーブル WHERE taikai_id =" & _
                     txtTaikaiID.Text & _
                     " AND kaisu =" & _
                    txtKaisuu.Text & ";"

            bRet = False
            bRet = FP_SetSQL1(strSQL, "部門詳細削除", "部門テーブル")

            '----------------------------------------
            ' 部門テーブルの書き込み
            '----------------------------------------
            If bRet = True Then
                ' With no data rows, only the delete runs, and bRet keeps the delete's result.
                If grdBumonList.Rows.Count - 1 > 0 Then
                    strERR_MSG = "部門詳細情報登録処理失敗"

                    Dim j As Integer = 0
                    While j < grdBumonList.Rows.Count - 1
                        strSQL = "INSERT INTO 部門テーブル " & _
                                 "(taikai_id,kaisu,bumon_no,bumon_name,kukan_id) " & _
                                 "VALUES ("
                        strSQL = strSQL & txtTaikaiID.Text & ","
                        strSQL = strSQL & txtKaisuu.Text & ","
                        strSQL = strSQL & CInt(grdBumonList.Item(0, j).Value).ToString() & ","
                        ' Single quotes are doubled so that a name such as O'Neil becomes O''Neil
                        ' inside the SQL literal.
                        strSQL = strSQL & "'" & Replace(grdBumonList.Item(1, j).Value.ToString, "'", "''") & "',"
                        ' The stored value is the section ID, because the drop-down column uses
                        ' kukan_id as its ValueMember.
                        strSQL = strSQL & CInt(grdBumonList.Item(2, j).Value).ToString() & ")"

                        bRet = FP_SetSQL1(strSQL, "部門詳細追加", "部門テーブル")
                        ' Rows inserted before a failure stay in the table, and the loop stops at
                        ' the failing row.
                        If bRet = False Then
                            Exit While
                        End If
                        j = j + 1
                    End While
                End If
            End If

            '失敗時はエラー表示済み。入力内容を残したまま画面に戻る
            If bRet = False Then Exit Sub
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' キャンセルボタン：変更の有無を確認して画面を閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Dim strData As New ArrayList
        Dim flg As Boolean = True

        ' 変更がある場合のみ
        If strIniData.Count = grdBumonList.Rows.Count - 1 Then
            strIniData.Sort()
            Dim i As Integer = 0
            strData.Clear()
            While i < grdBumonList.Rows.Count - 1
                ' Builds strings in the same form as the load snapshot (number, name, section ID
                ' joined), so equal rows give equal strings.
                strData.Add(grdBumonList.Item(0, i).Value & _
                            grdBumonList.Item(1, i).Value & _
                            grdBumonList.Item(2, i).Value)
                i = i + 1
            End While
            strData.Sort()

            i = 0

            While i < grdBumonList.Rows.Count - 1
                If strIniData.Item(i) <> strData.Item(i) Then
                    flg = False
                    Exit While
                End If
                i = i + 1
            End While

            ' 一致していたらキャンセルして閉じる
            If flg = True Then
                ' When nothing has changed, the form closes without a prompt.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            flg = False
        End If

        ' 変更がある場合は破棄してよいか問い合わせ
        If flg = False Then
            If MessageBox.Show("部門詳細情報をキャンセルし、編集内容を破棄します。宜しいですか？", _
                                    "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            Else
                ' None keeps the form open with its edits.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' 画面初期表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bumon_dtl_set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objtab As New DataTable("WeekTable")
        Dim clm As DataGridViewComboBoxColumn
        Dim ret As DataTable
        Dim rCnt, wkCnt As Integer

        Dim reg As Microsoft.Win32.RegistryKey
        ' When the key does not open, the form still loads, but saving is disabled.
        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Ekiden\ProductKey", False)
        'キーが存在しないときは、Nothingが返される'

        If reg Is Nothing Then
            'キーが存在しない' 
            OK_Button.Enabled = False
        Else
            'キーが存在する' 
            OK_Button.Enabled = True
        End If


        ' Needs a current row in the main menu grid. Columns 0, 1 and 3 of that row give the
        ' tournament name, run number and tournament ID.
        wkCnt = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        txtTaikaiName.Text = frmMAINMENU.GrdTailaiList.Item(0, wkCnt).Value
        txtKaisuu.Text = frmMAINMENU.GrdTailaiList.Item(1, wkCnt).Value
        txtTaikaiID.Text = frmMAINMENU.GrdTailaiList.Item(3, wkCnt).Value

        ' データの作成
        objtab.Columns.Add("kukan_su", GetType(Integer))
        ' This table becomes the drop-down's source. kukan_su is what the user sees and kukan_id
        ' is what is stored.
        objtab.Columns.Add("kukan_id", GetType(Integer))

        ' 区間情報の取得
        Dim strERR_MSG As String = "区間情報の取得失敗"
        Dim strSQL As String

        strSQL = "SELECT kukan_su, kukan_id FROM 区間テーブル WHERE taikai_id = " & _
                  txtTaikaiID.Text & _
                  " AND kaisu = " & _
                  txtKaisuu.Text & " ;"

        ret = FP_GetDataAdapter(strSQL, "wkKUKAN_LIST", strERR_MSG)
        ' The call counts as failed whenever strERR_MSG comes back non-empty, and the form then
        ' closes.
        If strERR_MSG <> "" Then
            MessageBox.Show(strERR_MSG, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' Without sections the drop-down would have no choices, so the form closes.
        If ret.Rows.Count <= 0 Then
            MessageBox.Show("区間が設定されていません。", _
               "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        For i As Integer = 0 To ret.Rows.Count - 1
            objtab.Rows.Add(ret.Rows(i).Item(0), ret.Rows(i).Item(1))
        Next

        ' 初期化
        BindComboColumns(grdBumonList)
        clm = New DataGridViewComboBoxColumn
        ' 区間情報の設定
        clm.DataPropertyName = "kukan"       ' クエリー内のフィードに一致しないといけません。
        clm.DataSource = objtab
        clm.ValueMember = "kukan_id"
        clm.DisplayMember = "kukan_su"
        'データ・グリッドに追加
        grdBumonList.Columns.Insert(grdBumonList.Columns("kukan").Index, clm)     ' 列の挿入位置を指します。
        grdBumonList.Columns.Remove("kukan")                 ' 古い列を削除します。
        clm.Name = "kukan"                                     ' 新しい列に再度名前を付けます。
        clm.HeaderText = "区間数"

        ' バリュー情報の設定
        strERR_MSG = "部門間情報の取得失敗"

        ' K.kukan_su is fetched but not placed in the grid. The section cell gets B.kukan_id (item
        ' 3), which matches the combo's ValueMember.
        strSQL = "SELECT B.bumon_no, B.bumon_name, K.kukan_su, B.kukan_id FROM 部門テーブル " & _
                                    "B, 区間テーブル K " & _
                                    "WHERE K.taikai_id = B.taikai_id " & _
                                    " AND K.kaisu = B.kaisu " & _
                                    " AND B.taikai_id = " & _
                                     txtTaikaiID.Text & _
                                    " AND B.kaisu = " & _
                                    txtKaisuu.Text & " AND K.kukan_id = B.kukan_id ORDER BY 1;"
        ret = FP_GetDataAdapter(strSQL, "wkBUMONDTL_LIST", strERR_MSG)
        If strERR_MSG <> "" Then
            MessageBox.Show(strERR_MSG, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' グリッドに初期値を格納
        ' クリア
        If grdBumonList.Rows.Count > 1 Then
            grdBumonList.Rows.Clear()
        End If

        rCnt = 0
        strIniData.Clear()

        While rCnt < ret.Rows.Count
            grdBumonList.Rows.Add()

            grdBumonList.Item(0, rCnt).Value = ret.Rows(rCnt).Item(0)
            grdBumonList.Item(1, rCnt).Value = ret.Rows(rCnt).Item(1)
            grdBumonList.Item(2, rCnt).Value = ret.Rows(rCnt).Item(3)
            ' 初期表示保持
            strIniData.Add(ret.Rows(rCnt).Item(0).ToString & _
                          ret.Rows(rCnt).Item(1) & _
                          ret.Rows(rCnt).Item(3).ToString)
            rCnt = rCnt + 1
        End While

    End Sub

    Private Sub grdBumonList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdBumonList.CellContentClick

    End Sub

    Private Sub grdBumonList_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdBumonList.CellEnter
        Dim gridData As DataGridView = DirectCast(sender, DataGridView)

        ' 選択されたセルが、区間数のセルであればドロップダウンを表示する
        If gridData.Columns(e.ColumnIndex).Name = "kukan" Then
            ' Checks the column type as well as its name, so the helper is only called once load
            ' has replaced the plain section column with the combo column.
            If TypeOf gridData.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                ' The entered combo cell is edited with its drop-down open, so one click shows the
                ' choices.
                DropDownComboCell(gridData)
            End If
        End If
    End Sub
End Class
