Imports System.Collections.Generic
Imports Microsoft.Win32

''' <summary>
''' 結果入力画面。kekka_set で選択した中継区について、kekka_select.txtMode のモード
''' （1:記録、2:繰上出走、3:棄権）の登録内容を一覧で編集し、中継区ごとに削除～追加で登録する。
''' </summary>
Public Class kekka_edit

    Private Const g_cnsTitle As String = "結果入力画面"              'ガイドメッセージ用

    Private intMode As Integer                                          '1:記録 2:繰上 3:棄権
    Private intTaikaiID As Integer                                      '大会ID
    Private intKaisu As Integer                                         '回数
    ''' <summary>
    ''' Filled by LoadMap from the team table; when a number appears twice, the first row read is
    ''' kept.
    ''' </summary>
    Private dicTeam As New Dictionary(Of Integer, Integer)              'ゼッケン → 部門番号
    ''' <summary>
    ''' Filled by LoadMap from the division table, giving the one section ID used for each division.
    ''' </summary>
    Private dicBumon As New Dictionary(Of Integer, Integer)             '部門番号 → 区間ID
    ''' <summary>
    ''' Filled in Load from kekka_set's selection grid: the key is column 2, the value is column 1's
    ''' text, which is also used as kukan_no; only the first selected row for an ID sets the text.
    ''' </summary>
    Private dicPoint As New Dictionary(Of Integer, String)              '区間ID → 選択された中継区
    ''' <summary>
    ''' Holds sorted "number&lt;Tab&gt;record" strings followed by one "繰上" line, compared item by
    ''' item in Cancel_Button_Click.
    ''' </summary>
    Private strIniData As New ArrayList                                 '初期表示データ（キャンセル時の変更確認用）

    '****************************************
    '　処理概要：時刻の書式編集（starttime_edit と同じ）
    '　数字を hh時mm分ss秒 に整形する。範囲外は "" を返す
    '****************************************
    Private Sub Format_NumTextBox(ByVal strText As String, ByRef strRetText As String)
        Dim lngHour As Long
        Dim lngMinit As Long
        Dim lngSecond As Long
        Dim strWork As String

        ' Separators are stripped first, so raw digits and already formatted text both work, e.g.
        ' "09時30分00秒" becomes "093000" and formats back to itself.
        strWork = strText.Replace("時", "")
        strWork = strWork.Replace("分", "")
        strWork = strWork.Replace("秒", "")

        '数字以外が含まれる場合は不正（グリッドへの貼り付け等）
        If strWork Like "*[!0-9]*" Then
            strRetText = ""
            Exit Sub
        End If

        '全長が6桁を超えた場合6桁になるように左から削除
        If strWork.Length() > 6 Then
            ' Only the last six digits are kept: "1234567" becomes "234567", which reads as 23, 45
            ' and 67, and the 67 seconds fail the range check below, giving "".
            strWork = strWork.Substring(strWork.Length() - 6, 6)
        End If

        '全長6桁になるように先頭に"0"を連結
        strWork = strWork.PadLeft(6, "0"c)

        '各値を取得
        lngHour = CLng(Mid(strWork, 1, 2))
        ' Digits are read as fixed pairs after left padding, e.g. "930" pads to "000930" and gives
        ' 00, 09 and 30, shown as "00時09分30秒".
        lngMinit = CLng(Mid(strWork, 3, 2))
        lngSecond = CLng(Mid(strWork, 5, 2))

        '時、分、秒数が所定範囲内なら表示セット
        If (lngHour >= 0 And lngHour <= 24) And (lngMinit >= 0 And lngMinit <= 59) And (lngSecond >= 0 And lngSecond <= 59) Then
            ' The hour may be 24, so "240000" is accepted as "24時00分00秒"; ToSwTime has a separate
            ' branch for it.
            strRetText = String.Format("{0:00}時{1:00}分{2:00}秒", lngHour, lngMinit, lngSecond)
        Else
            strRetText = ""
        End If

    End Sub

    '****************************************
    '　処理概要：入力値を整形する。空欄は空欄のまま（未入力として扱う）
    '****************************************
    Private Function FormatTime(ByVal objText As Object) As String
        Dim strRet As String = ""

        ' Invalid input also ends as "", so callers cannot tell a blank entry from an invalid one
        ' and treat both as missing.
        If objText IsNot Nothing AndAlso Trim(objText.ToString) <> "" Then
            Format_NumTextBox(Trim(objText.ToString), strRet)
        End If
        Return strRet
    End Function

    '****************************************
    '　処理概要：hh時mm分ss秒 を登録用の時刻（日付部なし）に変換する
    '****************************************
    Private Function ToSwTime(ByVal strTime As String) As Date
        ' Relies on the fixed "hh時mm分ss秒" layout from FormatTime or the SQL Format calls:
        ' characters 1-2, 4-5 and 7-8 are hour, minute and second; any other layout makes CInt
        ' throw.
        Dim tsTime As New TimeSpan(CInt(Mid(strTime, 1, 2)), CInt(Mid(strTime, 4, 2)), CInt(Mid(strTime, 7, 2)))

        ' 24時00分00秒は日付の1日目（1899/12/31 0:00）として登録
        If tsTime.Days > 0 Then
            Return Date.FromOADate(tsTime.TotalDays)
        End If
        ' All other times are added to Date.MinValue, so only the time of day carries meaning;
        ' e.g. "09時30分00秒" becomes Date.MinValue plus 9.5 hours.
        Return Date.MinValue.Add(tsTime)
    End Function

    '****************************************
    '　処理概要：ゼッケンから中継区の区間IDを求める
    '　戻り値：区間ID、-1:ゼッケン未登録、-2:区間未選択
    '****************************************
    Private Function GetKukanID(ByVal objNumber As Object, ByRef intNumber As Integer) As Integer
        Dim intKukanID As Integer

        ' intNumber is set by TryParse before the later lookups, so OK_Button_Click can use it for
        ' the duplicate check; a blank or non-numeric value returns -1.
        If objNumber Is Nothing OrElse Not Integer.TryParse(objNumber.ToString, intNumber) Then
            Return -1
        End If
        If Not dicTeam.ContainsKey(intNumber) Then
            Return -1
        End If
        ' チーム → 部門 → 区間 → 選択中継区
        If Not dicBumon.TryGetValue(dicTeam(intNumber), intKukanID) OrElse Not dicPoint.ContainsKey(intKukanID) Then
            ' -2 covers a division with no section mapping and a section that is not among those
            ' selected in kekka_set, e.g. number 12 in division 3 mapped to section 5, with
            ' section 5 not selected.
            Return -2
        End If
        Return intKukanID
    End Function

    '****************************************
    '　処理概要：変更確認用に現在の入力内容を取得する（行の並びは問わない）
    '****************************************
    Private Function GetEditData() As ArrayList
        Dim arrData As New ArrayList
        Dim i As Integer

        ' Rows.Count - 1 で末尾の新規入力行を除く
        For i = 0 To grdKekkaList.Rows.Count - 2
            ' A Nothing cell joins as "", so an empty cell and a blank string compare equal.
            arrData.Add(grdKekkaList.Item(0, i).Value & vbTab & grdKekkaList.Item(1, i).Value)
        Next
        arrData.Sort()
        ' Added after the sort so the 繰上 line is always last; outside mode 2 the box is cleared in
        ' Load and stays "".
        arrData.Add("繰上" & vbTab & txtKuriageTime.Text)
        Return arrData
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim intNumber As Integer
        Dim intKukanID As Integer
        Dim intKukanNo As Integer
        Dim strTime As String
        Dim strKuriage As String = ""
        Dim strTable As String
        Dim strSQL As String
        Dim bRet As Boolean
        Dim intRowCnt As Integer
        Dim intNumbers() As Integer
        Dim intRowKukan() As Integer

        '編集中のセルを確定
        grdKekkaList.EndEdit()

        ' Rows.Count includes the new-row placeholder. ReDim takes an upper bound, so each array
        ' gets intRowCnt + 1 slots, of which only 0 to intRowCnt - 1 are used.
        intRowCnt = grdKekkaList.Rows.Count - 1           '新規入力行を除く
        ReDim intNumbers(intRowCnt)
        ReDim intRowKukan(intRowCnt)

        '----------------------------------------
        ' 入力データチェック
        '----------------------------------------
        For i = 0 To intRowCnt - 1
            ' Rows are checked in order, and the first failure shows a message, selects the cell
            ' and leaves without writing anything to the database.
            intKukanID = GetKukanID(grdKekkaList.Item(0, i).Value, intNumber)
            If intKukanID = -1 Then
                MessageBox.Show("ゼッケンが登録されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdKekkaList.Item(0, i).Selected = True
                Exit Sub
            End If
            If intKukanID = -2 Then
                MessageBox.Show("ゼッケンの区間が選択されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdKekkaList.Item(0, i).Selected = True
                Exit Sub
            End If
            ' Each number is compared with the rows before it, e.g. for rows 12, 7 and 12 the
            ' third row finds 12 in intNumbers(0).
            For j = 0 To i - 1
                If intNumbers(j) = intNumber Then
                    MessageBox.Show("ゼッケンが重複しています。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    grdKekkaList.Item(0, i).Selected = True
                    Exit Sub
                End If
            Next j
            intNumbers(i) = intNumber
            intRowKukan(i) = intKukanID
            ' Column 2 is refreshed so the section shown matches the section the row will be
            ' written to.
            grdKekkaList.Item(2, i).Value = dicPoint(intKukanID)

            '記録入力時は記録必須
            If intMode = 1 Then
                ' The formatted value is written back even when blank, so an invalid record is
                ' cleared before the message asks for it.
                strTime = FormatTime(grdKekkaList.Item(1, i).Value)
                grdKekkaList.Item(1, i).Value = strTime
                If strTime = "" Then
                    MessageBox.Show("記録を入力してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    grdKekkaList.Item(1, i).Selected = True
                    Exit Sub
                End If
            End If
        Next i

        '繰上出走時は繰上時刻（選手がいる場合は必須）
        If intMode = 2 Then
            ' A blank time is accepted only when the list is empty and the box is blank; then each
            ' selected section just has its stored time deleted. Invalid text is cleared before
            ' the message.
            strKuriage = FormatTime(txtKuriageTime.Text)
            If strKuriage = "" AndAlso (intRowCnt > 0 OrElse Trim(txtKuriageTime.Text) <> "") Then
                txtKuriageTime.Text = strKuriage
                MessageBox.Show("繰上時刻を入力してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtKuriageTime.Focus()
                Exit Sub
            End If
            txtKuriageTime.Text = strKuriage
        End If

        '----------------------------------------
        ' 確認メッセージ
        '----------------------------------------
        If MessageBox.Show("登録して宜しいですか。", "確認", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then
            '閉じずに戻る
            Exit Sub
        End If

        Select Case intMode
            Case 2
                strTable = "繰上選手テーブル"
            Case 3
                strTable = "棄権選手テーブル"
            Case Else
                strTable = "結果テーブル"
        End Select

        '----------------------------------------
        ' 中継区ごとに削除～追加
        '----------------------------------------
        bRet = True
        ' The loop runs over kekka_set's selected rows, not the grid: each selected section is
        ' wiped and rewritten, so a section whose rows were all removed ends up empty. Each call
        ' opens its own connection, so a failure part way leaves the earlier sections already
        ' rewritten.
        For k = 0 To kekka_set.grdSelectList.Rows.Count - 1
            intKukanID = CInt(kekka_set.grdSelectList.Item(2, k).Value)
            intKukanNo = CInt(kekka_set.grdSelectList.Item(1, k).Value)

            '登録済み情報の削除
            strSQL = "DELETE FROM " & strTable & " WHERE taikai_id = ? AND kaisu = ? AND kukan_id = ? AND kukan_no = ?;"
            ' The key includes kukan_no from column 1 of the selection grid, the same value used
            ' when loading.
            bRet = FP_SetSQL1(strSQL, "結果情報削除", strTable, intTaikaiID, intKaisu, intKukanID, intKukanNo)

            '繰上時刻の削除～追加
            If bRet AndAlso intMode = 2 Then
                strSQL = "DELETE FROM 繰上テーブル WHERE taikai_id = ? AND kaisu = ? AND kukan_id = ? AND kukan_no = ?;"
                bRet = FP_SetSQL1(strSQL, "繰上情報削除", "繰上テーブル", intTaikaiID, intKaisu, intKukanID, intKukanNo)
                If bRet AndAlso strKuriage <> "" Then
                    strSQL = "INSERT INTO 繰上テーブル (taikai_id, kaisu, kukan_id, kukan_no, kuriage_time) VALUES (?, ?, ?, ?, ?);"
                    ' strKuriage comes from FormatTime, so ToSwTime gets the fixed layout it
                    ' needs.
                    bRet = FP_SetSQL1(strSQL, "繰上情報追加", "繰上テーブル", intTaikaiID, intKaisu, intKukanID, intKukanNo, ToSwTime(strKuriage))
                End If
            End If

            '一覧のうち、この中継区のゼッケンを追加
            i = 0
            Do While bRet AndAlso i < intRowCnt
                ' Rows are matched to the section by section ID alone, using the IDs saved during
                ' the check loop.
                If intRowKukan(i) = intKukanID Then
                    If intMode = 1 Then
                        strSQL = "INSERT INTO 結果テーブル (taikai_id, kaisu, kukan_id, kukan_no, number, record) VALUES (?, ?, ?, ?, ?, ?);"
                        ' In mode 1 the check loop already normalised this cell to a non-blank
                        ' "hh時mm分ss秒" string.
                        bRet = FP_SetSQL1(strSQL, "結果情報追加", strTable, intTaikaiID, intKaisu, intKukanID, intKukanNo, intNumbers(i), ToSwTime(grdKekkaList.Item(1, i).Value.ToString))
                    Else
                        ' Modes 2 and 3 write the same columns and differ only in the table name.
                        strSQL = "INSERT INTO " & strTable & " (taikai_id, kaisu, kukan_id, kukan_no, number) VALUES (?, ?, ?, ?, ?);"
                        bRet = FP_SetSQL1(strSQL, "結果情報追加", strTable, intTaikaiID, intKaisu, intKukanID, intKukanNo, intNumbers(i))
                    End If
                End If
                i = i + 1
            Loop

            'エラー内容は既に FP_SetSQL1 でメッセージ表示済み。閉じずに戻る
            If bRet = False Then
                Exit Sub
            End If
        Next k

        ' Reached only when every section's delete and insert succeeded.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Dim arrData As ArrayList
        Dim bChange As Boolean = False
        Dim i As Integer

        '編集中のセルを確定
        grdKekkaList.EndEdit()

        ' 初期表示と比較
        arrData = GetEditData()
        ' A different count means rows were added or removed; otherwise the sorted lists are
        ' compared position by position.
        If arrData.Count <> strIniData.Count Then
            bChange = True
        Else
            For i = 0 To arrData.Count - 1
                If arrData(i) <> strIniData(i) Then
                    bChange = True
                    Exit For
                End If
            Next
        End If

        '変更がなければそのまま閉じる
        If bChange = False Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        If MessageBox.Show("入力結果情報をキャンセルし、編集内容を破棄します。宜しいですか？", "確認", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Else
            'Noなら、閉じずに戻る
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If

    End Sub

    '****************************************
    '　処理概要：フォームロード時処理
    '****************************************
    Private Sub kekka_edit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Idx As Integer
        Dim k As Integer
        Dim i As Integer
        Dim intKukanID As Integer
        Dim intKukanNo As Integer
        Dim strMsg As String
        Dim strSQL As String
        Dim strTable As String
        Dim dtTable As DataTable
        Dim intRow As Integer

        '管理者以外不可
        Dim ProdKey As RegistryKey
        ' Only whether the key exists matters; no value is read. Without it, the form still opens
        ' and allows editing, but OK stays disabled.
        ProdKey = Registry.CurrentUser.OpenSubKey("Software\Ekiden\ProductKey", False)
        If ProdKey Is Nothing Then
            OK_Button.Enabled = False '登録不可
        Else
            OK_Button.Enabled = True  '登録可
        End If

        'メインメニュー画面の大会情報
        Idx = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, Idx).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, Idx).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, Idx).Value
        ' Val returns 0 for non-numeric text, so a bad entry gives ID 0 instead of an exception.
        intTaikaiID = CInt(Val(txtTaikai_id.Text))
        intKaisu = CInt(Val(txtKaisu.Text))

        'モード別の表示
        intMode = CInt(Val(kekka_select.txtMode.Text))
        Select Case intMode
            Case 2
                Me.Text = "11:繰上出走入力"
                GroupBox1.Text = "繰上出走選手一覧"
                strTable = "繰上選手テーブル"
            Case 3
                Me.Text = "11:棄権選手入力"
                GroupBox1.Text = "棄権選手一覧"
                strTable = "棄権選手テーブル"
            Case Else
                intMode = 1
                Me.Text = "11:記録入力"
                GroupBox1.Text = "記録一覧"
                strTable = "結果テーブル"
        End Select
        ' The record column is shown only in mode 1 and the 繰上 time box only in mode 2, matching
        ' the checks in OK_Button_Click.
        grdKekkaList.Columns("record").Visible = (intMode = 1)
        lblKuriageTime.Visible = (intMode = 2)
        txtKuriageTime.Visible = (intMode = 2)

        '初期化（画面は再利用されるため）
        grdKekkaList.Rows.Clear()
        ' Must be cleared here, because the loop below fills the box only while it is still blank.
        txtKuriageTime.Clear()
        dicTeam.Clear()
        dicBumon.Clear()
        dicPoint.Clear()
        strIniData.Clear()

        'ゼッケン → 部門、部門 → 区間
        If Not LoadMap("SELECT number, bumon_no FROM チームテーブル WHERE taikai_id = ? AND kaisu = ?;", "チーム情報の取得失敗", dicTeam) OrElse _
           Not LoadMap("SELECT bumon_no, kukan_id FROM 部門テーブル WHERE taikai_id = ? AND kaisu = ?;", "部門情報の取得失敗", dicBumon) Then
            ' Either map failing closes the form; with OrElse the division map is not loaded when
            ' the team map fails.
            Me.Close()
            Exit Sub
        End If

        '選択された中継区ごとに登録済み情報を表示
        For k = 0 To kekka_set.grdSelectList.Rows.Count - 1
            intKukanID = CInt(kekka_set.grdSelectList.Item(2, k).Value)
            intKukanNo = CInt(kekka_set.grdSelectList.Item(1, k).Value)
            If Not dicPoint.ContainsKey(intKukanID) Then
                ' The displayed text is column 1 of the selection grid, the same value used as
                ' kukan_no.
                dicPoint.Add(intKukanID, kekka_set.grdSelectList.Item(1, k).Value.ToString)
            End If

            If intMode = 1 Then
                strMsg = "結果情報の取得失敗"
                ' The database formats the record in the same "hh時mm分ss秒" layout that FormatTime
                ' produces, so an untouched row compares equal in GetEditData and parses in
                ' ToSwTime.
                strSQL = "SELECT number, Format(record,'hh時mm分ss秒') FROM 結果テーブル " & _
                         "WHERE taikai_id = ? AND kaisu = ? AND kukan_id = ? AND kukan_no = ? ORDER BY 1;"
            Else
                strMsg = "結果情報の取得失敗"
                strSQL = "SELECT number FROM " & strTable & " " & _
                         "WHERE taikai_id = ? AND kaisu = ? AND kukan_id = ? AND kukan_no = ? ORDER BY 1;"
            End If
            ' strMsg starts as the label and is cleared on success, so a non-blank value means the
            ' query failed.
            dtTable = FP_GetDataAdapter(strSQL, "結果情報", strMsg, intTaikaiID, intKaisu, intKukanID, intKukanNo)
            If strMsg <> "" Then
                MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            For i = 0 To dtTable.Rows.Count - 1
                intRow = grdKekkaList.Rows.Add()
                grdKekkaList.Item(0, intRow).Value = dtTable.Rows(i).Item(0).ToString
                ' A NULL record leaves the cell empty, and OK in mode 1 then asks for a record.
                If intMode = 1 AndAlso Not IsDBNull(dtTable.Rows(i).Item(1)) Then
                    grdKekkaList.Item(1, intRow).Value = dtTable.Rows(i).Item(1).ToString
                End If
                grdKekkaList.Item(2, intRow).Value = dicPoint(intKukanID)
            Next

            '繰上時刻は最初に見つかった中継区のものを表示
            If intMode = 2 AndAlso txtKuriageTime.Text = "" Then
                ' Runs only while the box is blank, so the first selected section with a stored
                ' time fills it; OK then writes that one time to every selected section.
                strMsg = "繰上情報の取得失敗"
                strSQL = "SELECT Format(kuriage_time,'hh時mm分ss秒') FROM 繰上テーブル " & _
                         "WHERE taikai_id = ? AND kaisu = ? AND kukan_id = ? AND kukan_no = ?;"
                dtTable = FP_GetDataAdapter(strSQL, "繰上情報", strMsg, intTaikaiID, intKaisu, intKukanID, intKukanNo)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If
                If dtTable.Rows.Count > 0 Then
                    If Not IsDBNull(dtTable.Rows(0).Item(0)) Then
                        txtKuriageTime.Text = Trim(dtTable.Rows(0).Item(0).ToString)
                    End If
                End If
            End If
        Next k

        '現在の値を退避　キャンセル時に変更有無確認のため
        strIniData = GetEditData()

    End Sub

    '****************************************
    '　処理概要：大会・回数の2列の結果を辞書（1列目 → 2列目）にする。失敗時はエラーを表示して False
    '****************************************
    Private Function LoadMap(ByVal strSQL As String, ByVal strMsg As String, ByVal dic As Dictionary(Of Integer, Integer)) As Boolean
        ' strMsg is passed ByVal, so each call starts from its own label. Both queries use
        ' intTaikaiID and intKaisu, which Load sets before calling this.
        Dim dtTable As DataTable = FP_GetDataAdapter(strSQL, "wkMAP", strMsg, intTaikaiID, intKaisu)

        If strMsg <> "" Then
            MessageBox.Show(strMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        For Each row As DataRow In dtTable.Rows
            ' Rows with a NULL in either column are skipped, and a repeated key keeps its first
            ' value.
            If Not IsDBNull(row(0)) AndAlso Not IsDBNull(row(1)) AndAlso Not dic.ContainsKey(CInt(row(0))) Then
                dic.Add(CInt(row(0)), CInt(row(1)))
            End If
        Next
        Return True
    End Function

    '****************************************
    '　処理概要：セル編集終了時、記録を整形し中継区を表示
    '****************************************
    Private Sub grdKekkaList_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKekkaList.CellEndEdit
        Dim intNumber As Integer
        Dim intKukanID As Integer
        Dim strWork As String

        ' The new-row placeholder is skipped, so leaving it does not format an empty record or set
        ' a section.
        If e.RowIndex < 0 OrElse grdKekkaList.Rows(e.RowIndex).IsNewRow Then
            Exit Sub
        End If

        If e.ColumnIndex = 1 Then
            '記録を hh時mm分ss秒 に整形（範囲外は空欄）
            If grdKekkaList.Item(1, e.RowIndex).Value IsNot Nothing Then
                ' Invalid input becomes "", and OK in mode 1 then asks for a record.
                grdKekkaList.Item(1, e.RowIndex).Value = FormatTime(grdKekkaList.Item(1, e.RowIndex).Value)
            End If
        ElseIf e.ColumnIndex = 0 Then
            'ゼッケンの中継区を表示
            intKukanID = GetKukanID(grdKekkaList.Item(0, e.RowIndex).Value, intNumber)
            strWork = ""
            ' -1 and -2 both leave the section column blank; OK_Button_Click reports which case
            ' applies.
            If intKukanID >= 0 Then
                strWork = dicPoint(intKukanID)
            End If
            grdKekkaList.Item(2, e.RowIndex).Value = strWork
        End If
    End Sub

    '****************************************
    '　処理概要：グリッドは数字、BackSpace以外の入力を許さない
    '****************************************
    Private Sub grdKekkaList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdKekkaList.EditingControlShowing
        ' The editing control is reused across cells, so removing before adding keeps one KeyPress
        ' handler; it applies to every column, the number and the record alike.
        RemoveHandler e.Control.KeyPress, AddressOf grdKekkaList_EditKeyPress
        AddHandler e.Control.KeyPress, AddressOf grdKekkaList_EditKeyPress
    End Sub

    Private Sub grdKekkaList_EditKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Separators cannot be typed, so records are entered as digits, e.g. "93000" formats to
        ' "09時30分00秒"; pasted text skips KeyPress and is checked in Format_NumTextBox.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtKuriageTime_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKuriageTime.KeyPress
        Dim strWork As String

        '区切り文字を除去した文字数が9を超える場合、入力を許さない(BackSpaceを除く)
        strWork = txtKuriageTime.Text.Replace("時", "")
        strWork = strWork.Replace("分", "")
        strWork = strWork.Replace("秒", "")
        ' The length is that of the text before this key, so a tenth digit is still accepted and
        ' an eleventh is blocked; formatting later keeps the last six.
        If e.KeyChar <> vbBack And strWork.Length() > 9 Then
            e.Handled = True
        End If

        '数字、BackSpace以外の文字を許さない
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtKuriageTime_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKuriageTime.Leave

        '数字書式の編集（範囲外はそのまま残し、OK で繰上時刻の入力を求める）
        Dim strTime As String = FormatTime(txtKuriageTime.Text)
        ' Invalid text is left as typed; OK then clears it and asks for the time.
        If strTime <> "" Then txtKuriageTime.Text = strTime

        'カーソルを末尾へシフト
        txtKuriageTime.SelectionStart = txtKuriageTime.TextLength

    End Sub

End Class
