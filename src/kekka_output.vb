' Builds report files for the tournament row selected on frmMAINMENU and opens Excel on a matching
' workbook template. The load handler copies that row's name, kaisu and taikai_id into text boxes,
' and every SQL string in the form embeds txtKaisu and txtTaikai_id. Three report buttons first
' call Data_Calc, which rebuilds 結果計算テーブル through a fixed sequence of inserts, updates and rank
' passes. bLoadFlg lets that rebuild run once per load. Each button disables all buttons, reports
' progress through prgbD_Update and writes a tagged line file (TITLE, headers, DETAIL, END).
' Buttons are re-enabled only on success; a failed query closes the form.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class kekka_output

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Caption for every error box this form shows.
    ''' </summary>
    Const g_cnsTitle = "結果印刷画面"
    ''' <summary>
    ''' Set by the load handler and cleared at the end of a completed Data_Calc. While it is False,
    ''' Data_Calc returns True without touching the database, so later reports in the same session
    ''' reuse the table already computed.
    ''' </summary>
    Dim bLoadFlg As Boolean

    ''' <summary>
    ''' Drives the progress window prgbD. With bClr True it zeroes the bar, blanks the label and
    ''' ignores par and LblTxt. Otherwise par is clamped to 100, so 120 shows as 100, and LblTxt
    ''' becomes the label. There is no lower clamp; every caller passes values of zero or more.
    ''' </summary>
    Private Sub prgbD_Update(ByVal par As Integer, ByVal LblTxt As String, ByVal bClr As Boolean)

        If bClr = True Then
            prgbD.prgb.Value = 0
            prgbD.lblSintyoku.Text = ""
        Else
            If par > 100 Then
                prgbD.prgb.Value = 100
            Else
                prgbD.prgb.Value = par
            End If
            prgbD.lblSintyoku.Text = LblTxt
        End If
        ' The callers run long synchronous loops on the UI thread, so the bar and label are
        ' repainted explicitly here. Without this the window would stay stale until the loop ends.
        prgbD.prgb.Refresh()
        prgbD.lblSintyoku.Refresh()
        ' DoEvents processes queued window messages mid-run. This is why each caller disables
        ' every button before its first progress update.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds 結果計算テーブル for the current taikai_id and kaisu in stages whose order matters. It
    ''' copies results, adds 棄権選手 rows, derives sttime and lap, corrects laps for 繰上選手 and re-chains
    ''' sttime and split after those corrections. It then zeroes the 棄権 rows and finally sets point
    ''' ranks and division ranks. Each stage reads values written by the stages before it. On the
    ''' first failed query or statement it closes prgbD and returns False, leaving the table partly
    ''' rebuilt. It returns True when finished or when bLoadFlg shows it already ran.
    ''' </summary>
    Private Function Data_Calc() As Boolean

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim myTable03 As New DataTable
        ' i, j and k index the three nested result tables; cj, hi, cnt and jyun carry state from
        ' one iteration to the next, as described where each is set.
        Dim i, j, k, cj, hi, cnt, jyun As Integer
        Dim bumon_no, kukan_id, kukan_no, number As Integer
        Dim strSttime, strLap, strSplit, strPreSplit, strCur, strPre As String
        Dim bolRet As Boolean

        Data_Calc = True

        ' A skipped run still reports success, so callers go on to write their files from the rows
        ' left by the earlier run.
        If bLoadFlg = False Then
            Exit Function
        End If

        'ステータスバーの表示
        prgbD_Update(0, "計算処理中（計算用テーブルの削除）", False)

        '計算用テーブル削除
        strErrMsg = "結果計算処理(削除)の失敗"

        strErrMsg = ""
        ' Only rows for this taikai_id and kaisu are removed. Both text box values go into the SQL
        ' unquoted, so they must hold numbers for the statement to parse.
        strSQL = "DELETE FROM 結果計算テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & ";"
        bolRet = False
        bolRet = FP_SetSQL1(strSQL, "結果計算処理(削除)", "結果計算テーブル")

        ' FP_SetSQL1 failures are signalled only by its return value. No message box is raised
        ' here, unlike the FP_GetDataAdapter checks further down.
        If bolRet = False Then
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        'ステータスバーの表示
        prgbD_Update(10, "計算処理中（Splitタイムの計算）", False)

        '計算用テーブルへインサート
        strErrMsg = "結果計算処理(追加)の失敗"

        strErrMsg = ""
        ' Seeds one row per 結果テーブル entry, with split equal to record minus the offset
        ' (start_taikai_time - start_sw_time) from 大会テーブル. For example, start_taikai_time 9:00:10
        ' and start_sw_time 9:00:00 give an offset of 0:00:10, so a record of 0:30:10 becomes
        ' split 0:30:00. sttime and lap start at 0:00:00 and every rank column starts at 0 until
        ' later stages fill them.
        strSQL = "INSERT INTO 結果計算テーブル ( taikai_id, kaisu, kukan_id, kukan_no, [number], sttime, lap, split, jyun, ku_jyun, team_jyun, team_ku_jyun ) " & _
                 "SELECT A.taikai_id, A.kaisu, A.kukan_id, A.kukan_no, A.number, '0:00:00', '0:00:00', A.record - (B.start_taikai_time - B.start_sw_time), 0, 0, 0, 0 " & _
                 "FROM 結果テーブル A, 大会テーブル B " & _
                 "WHERE A.taikai_id = B.taikai_id AND A.kaisu = B.kaisu AND A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & ";"

        bolRet = False
        bolRet = FP_SetSQL1(strSQL, "結果計算処理(追加)", "結果テーブル")

        If bolRet = False Then
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        'ステータスバーの表示
        prgbD_Update(20, "計算処理中（棄権選手のデータ補正）", False)

        '棄権選手をinsert
        strErrMsg = "結果計算処理(追加)の失敗"

        strErrMsg = ""
        ' 棄権選手テーブル rows enter with split 0:00:00 as well, so later stages have a row to update for
        ' these numbers.
        strSQL = "INSERT INTO 結果計算テーブル ( taikai_id, kaisu, kukan_id, kukan_no, [number], sttime, lap, split, jyun, ku_jyun, team_jyun, team_ku_jyun ) " & _
                 "SELECT taikai_id, kaisu, kukan_id, kukan_no, number, '0:00:00', '0:00:00', '0:00:00', 0, 0, 0, 0 " & _
                 "FROM 棄権選手テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & ";"

        bolRet = False
        bolRet = FP_SetSQL1(strSQL, "結果計算処理(追加)", "結果テーブル")

        If bolRet = False Then
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        'ステータスバーの表示
        prgbD_Update(30, "計算処理中（Lapタイムの計算）", False)

        'Lapタイム
        strErrMsg = "結果情報の取得失敗"
        ' Distinct kukan_id values drive the lap stage. Each is handled on its own because lap is
        ' measured between consecutive kukan_no points of the same kukan_id.
        strSQL = "SELECT DISTINCT kukan_id FROM 結果計算テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1

            kukan_id = myTable01.Rows(i)(0)

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT DISTINCT kukan_no FROM 結果計算テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " ORDER BY 1;"
            ' Ascending kukan_no order matters: the lap for each point is taken against the point
            ' processed just before it.
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            For j = 0 To myTable02.Rows.Count - 1

                kukan_no = myTable02.Rows(j)(0)

                strErrMsg = "結果情報の取得失敗"

                ' The first kukan_no of a kukan_id has no earlier point, so its lap is its own
                ' split and its sttime is 0:00:00.
                If j = 0 Then
                    strSQL = "SELECT number, " & _
                             "'0:00:00' AS sttime, Format(split,'h:mm:ss') AS lap " & _
                             "FROM 結果計算テーブル  " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " " & _
                             "ORDER BY 1;"
                Else
                    ' For later points, sttime is the split at the previous point cj and lap is
                    ' the difference. A split of 0:45:00 here and 0:20:00 at cj gives sttime
                    ' 0:20:00 and lap 0:25:00. The inner join on number means a number with no row
                    ' at cj returns nothing here and keeps the 0:00:00 lap from the insert.
                    strSQL = "SELECT tbl1.number, tbl2.split AS sttime, Format(tbl1.split-tbl2.split,'h:mm:ss') AS lap " & _
                              "FROM [SELECT number, split FROM 結果計算テーブル  WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & "]. AS tbl1, " & _
                              "[SELECT number, split FROM 結果計算テーブル  WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & cj & "]. AS tbl2 " & _
                              "WHERE (((tbl1.number)=[tbl2].[number])) " & _
                              "ORDER BY 1;"
                End If
                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

                For k = 0 To myTable03.Rows.Count - 1

                    number = myTable03.Rows(k)(0)
                    ' CStr on the formatted columns yields h:mm:ss text, which is written back as
                    ' a quoted literal.
                    strSttime = CStr(myTable03.Rows(k)(1))
                    strLap = CStr(myTable03.Rows(k)(2))
                    strErrMsg = "結果計算処理(更新)の失敗"

                    ' Each row is written back individually, keyed by kukan_id, kukan_no and
                    ' number.
                    strSQL = "UPDATE 結果計算テーブル SET sttime = '" & strSttime & "', lap = '" & strLap & "' " & _
                              "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                Next

                ' cj carries this kukan_no into the next j pass. It is not reset per kukan_id, and
                ' the j = 0 branch does not read it, so a value left from the previous kukan_id is
                ' never used.
                cj = kukan_no

            Next

            'ステータスバーの表示
            prgbD_Update(30, "計算処理中（Lapタイムの計算）" & "-" & (i + 1).ToString, False)

        Next

        'ステータスバーの表示
        prgbD_Update(40, "計算処理中（繰上時間のLapタイム補正）", False)

        '繰上時間補正 2001/04/20
        strErrMsg = "繰上情報の取得失敗"
        ' Each 繰上選手 entry is shifted to kukan_no + 1, the point after the one recorded; that is
        ' the row whose lap this stage replaces.
        strSQL = "SELECT kukan_id, (kukan_no + 1) as kukan_no, [number] FROM 繰上選手テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1, 2, 3;"
        myTable01 = FP_GetDataAdapter(strSQL, "繰上情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1
            kukan_id = myTable01.Rows(i)(0)
            kukan_no = myTable01.Rows(i)(1)
            number = myTable01.Rows(i)(2)

            strErrMsg = "結果情報の取得失敗"
            ' The replacement lap is split minus the 繰上テーブル kuriage_time for the original
            ' kukan_no, with kuriage_time first reduced by the same start offset as split. For
            ' example, kuriage_time 1:10:00, offset 0:00:10 and split 1:40:00 give 1:40:00 -
            ' 1:09:50 = 0:30:10. When no 繰上テーブル row matches, nothing is returned and the lap from
            ' the previous stage stays.
            strSQL = "SELECT Format(A.split - (B.kuriage_time - (C.start_taikai_time - C.start_sw_time)),'h:mm:ss') AS lap " & _
                     "FROM 結果計算テーブル A, 繰上テーブル B, 大会テーブル C " & _
                     "WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " AND A.kukan_id = " & kukan_id & " " & _
                     "AND A.kukan_no = " & kukan_no & " AND A.[number] = " & number & " " & _
                     "AND A.taikai_id = C.taikai_id " & _
                     " AND A.kaisu = C.kaisu " & _
                     " AND A.taikai_id = B.taikai_id " & _
                     " AND A.kaisu = B.kaisu " & _
                     " AND A.kukan_id = B.kukan_id " & _
                     " AND B.kukan_no = " & (kukan_no - 1) & " " & _
                     "ORDER BY 1;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            For j = 0 To myTable02.Rows.Count - 1
                strLap = CStr(myTable02.Rows(j)(0))
                strErrMsg = "結果計算処理(更新)の失敗"

                ' Only lap changes here. sttime still holds the previous point's split, so sttime
                ' + lap no longer matches split until the next stage recomputes it.
                strSQL = "UPDATE 結果計算テーブル SET lap = '" & strLap & "' WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                bolRet = False
                bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                If bolRet = False Then
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

            Next

            'ステータスバーの表示
            prgbD_Update(40, "計算処理中（繰上時間のLapタイム補正）" & i + 1, False)

        Next

        'ステータスバーの表示
        prgbD_Update(50, "計算処理中（Splitタイムの補正）", False)

        '前の処理で発生していないSplitタイムの計算（計算用テーブルより）
        strErrMsg = "繰上情報の取得失敗"
        ' The same 繰上選手 list is read again so that splits can be rebuilt from the corrected laps.
        strSQL = "SELECT kukan_id, (kukan_no + 1) as kukan_no, [number] FROM 繰上選手テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1, 2, 3;"
        myTable01 = FP_GetDataAdapter(strSQL, "繰上情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1
            kukan_id = myTable01.Rows(i)(0)
            kukan_no = myTable01.Rows(i)(1)
            number = myTable01.Rows(i)(2)

            strErrMsg = "結果情報の取得失敗"
            ' Takes the shifted point and every later kukan_no for this number in ascending order,
            ' because a corrected lap changes every split after it.
            strSQL = "SELECT kukan_no FROM 結果計算テーブル A " & _
                     "WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " AND A.kukan_id = " & kukan_id & " " & _
                     "AND A.kukan_no >= " & kukan_no & " AND A.[number] = " & number & " ORDER BY 1;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            ' Holds the split just written for the previous point in this chain. The first point
            ' (j = 0) keeps its existing sttime; each later point takes strPreSplit as its sttime.
            strPreSplit = ""
            For j = 0 To myTable02.Rows.Count - 1
                ' hi is the kukan_no being rewritten in this pass.
                hi = myTable02.Rows(j)(0)
                If j > 0 Then 'splitスタータイム insert
                    strErrMsg = "結果計算処理(更新)の失敗"

                    strSQL = "UPDATE 結果計算テーブル SET sttime = '" & strPreSplit & "' " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & hi & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If
                End If

                'ｽﾀ-ﾄﾀｲﾑ格納
                strErrMsg = "結果情報の取得失敗"

                ' split is recomputed as sttime + lap. For example, sttime 0:20:00 and a corrected
                ' lap of 0:30:10 give split 0:50:10, which then becomes the next point's sttime
                ' before that point's split is summed.
                strSQL = "SELECT Format(A.sttime+A.lap,'h:mm:ss') AS split " & _
                         "FROM 結果計算テーブル A WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " AND A.kukan_id = " & kukan_id & " " & _
                         "AND A.kukan_no = " & hi & " AND A.[number] = " & number & " ORDER BY 1;"

                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If
                For k = 0 To myTable03.Rows.Count - 1
                    strSplit = CStr(myTable03.Rows(k)(0))

                    strErrMsg = "結果計算処理(更新)の失敗"

                    strSQL = "UPDATE 結果計算テーブル SET split = '" & strSplit & "' " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & hi & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                    ' strPreSplit changes only when a split row was found. If this select returns
                    ' nothing, the next point takes the last split that was found.
                    strPreSplit = strSplit
                Next
            Next

            'ステータスバーの表示
            prgbD_Update(50, "計算処理中（Splitタイムの補正）" & i + 1, False)

        Next  ' for i.. (繰上処理)

        'ステータスバーの表示
        prgbD_Update(60, "計算処理中（棄権選手のLapタイム/Splitタイム補正）", False)

        '棄権選手のlap.splitタイミングをゼロ 2001/04/20
        strErrMsg = "棄権選手情報の取得失敗"
        ' 棄権選手 rows are read at their own kukan_no, without the +1 shift used for 繰上選手.
        strSQL = "SELECT kukan_id, kukan_no, [number] FROM 棄権選手テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1, 2, 3;"
        myTable01 = FP_GetDataAdapter(strSQL, "棄権選手情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1
            kukan_id = myTable01.Rows(i)(0)
            kukan_no = myTable01.Rows(i)(1)
            number = myTable01.Rows(i)(2)
            strErrMsg = "結果情報の取得失敗"

            ' Every point from the recorded kukan_no onward for this number is visited in
            ' ascending order.
            strSQL = "SELECT kukan_no FROM 結果計算テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " " & _
                     "AND kukan_no >= " & kukan_no & " AND [number] = " & number & " " & _
                     "ORDER BY 1;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            For j = 0 To myTable02.Rows.Count - 1
                hi = myTable02.Rows(j)(0)
                strErrMsg = "結果計算処理(更新)の失敗"

                '最初のポイントだけ補正 4/21
                If j = 0 Then
                    ' Only the first point has its lap zeroed as well; later points lose only
                    ' their split and keep whatever lap earlier stages gave them. The rank passes
                    ' skip zero values, so a zeroed time gets no rank in that column.
                    strSQL = "UPDATE 結果計算テーブル SET lap = '0:00:00', split = '0:00:00' " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & hi & " AND number = " & number & ";"
                Else
                    strSQL = "UPDATE 結果計算テーブル SET split = '0:00:00' " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & hi & " AND number = " & number & ";"
                End If
                bolRet = False
                bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                If bolRet = False Then
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If
            Next

            'ステータスバーの表示
            prgbD_Update(60, "計算処理中（棄権選手のLapタイム/Splitタイム補正）" & i + 1, False)

        Next

        'ステータスバーの表示
        prgbD_Update(70, "計算処理中（区間順位の設定）", False)

        '区間順位の設定 4/21追加
        strErrMsg = "結果情報の取得失敗"
        ' Point ranks are set per kukan_id and kukan_no: ku_jyun from lap and team_ku_jyun from
        ' split, across all numbers at that point.
        strSQL = "SELECT DISTINCT kukan_id FROM 結果計算テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY kukan_id;"
        myTable01 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1
            kukan_id = myTable01.Rows(i)(0)

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT DISTINCT kukan_no FROM 結果計算テーブル " & _
                     "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " " & _
                     "ORDER BY kukan_no;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            For j = 0 To myTable02.Rows.Count - 1

                kukan_no = myTable02.Rows(j)(0)
                ' cnt counts the rows seen so far (1-based) and jyun is the rank written. Both are
                ' reset for each point.
                cnt = 1
                jyun = 1
                strCur = ""
                strPre = ""
                strErrMsg = "結果情報の取得失敗"
                ' lap <> 0 drops zeroed rows, which keep rank 0 from the insert. ORDER BY sorts on
                ' the stored lap, while ties are judged on its h:mm:ss text.
                strSQL = "SELECT number, Format(lap,'h:mm:ss') AS lap FROM 結果計算テーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND lap <> 0 " & _
                         " ORDER BY lap;"

                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

                For k = 0 To myTable03.Rows.Count - 1
                    number = myTable03.Rows(k)(0)
                    strCur = CStr(myTable03.Rows(k)(1))

                    ' Standard competition ranking: a row equal to the previous one keeps that
                    ' rank, otherwise it takes its position. Laps 0:10:00, 0:10:00 and 0:11:00 get
                    ' ranks 1, 1 and 3. Because text is compared, times that format to the same
                    ' h:mm:ss tie. Ordering keeps equal values adjacent, so comparing with the
                    ' previous row is enough.
                    If k > 0 Then
                        If strPre <> strCur Then
                            jyun = cnt
                        End If
                    End If

                    strSQL = "UPDATE 結果計算テーブル SET ku_jyun=" & jyun & " WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                    strPre = strCur
                    cnt += 1
                Next k

                ' The split pass reuses the same counters, so they are reset before it.
                cnt = 1
                jyun = 1
                strCur = ""
                strPre = ""

                strErrMsg = "結果情報の取得失敗"
                ' The same ranking over split fills team_ku_jyun; zero splits, such as those set
                ' for 棄権選手, are left out.
                strSQL = "SELECT number, Format(split,'h:mm:ss') AS split FROM 結果計算テーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND split <> 0 " & _
                         " ORDER BY split;"
                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

                ' This While loop with a manual k counter steps through the rows exactly as the
                ' For loop above does.
                k = 0
                While k < myTable03.Rows.Count
                    number = myTable03.Rows(k)(0)
                    strCur = CStr(myTable03.Rows(k)(1))

                    If k > 0 Then
                        If strPre <> strCur Then
                            jyun = cnt
                        End If
                    End If

                    strSQL = "UPDATE 結果計算テーブル SET team_ku_jyun=" & jyun & " WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                    strPre = strCur
                    k += 1
                    cnt += 1
                End While

            Next j

            'ステータスバーの表示
            prgbD_Update(70, "計算処理中（区間順位の設定）" & (i + 1).ToString, False)

        Next i


        'ステータスバーの表示
        prgbD_Update(80, "計算処理中（部門順位の設定）", False)

        '部門順位の設定 4/21追加
        strErrMsg = "部門情報の取得失敗"
        ' Each 部門テーブル row pairs a bumon_no with one kukan_id. jyun and team_jyun are then ranked
        ' only among the numbers that チームテーブル lists under that bumon_no.
        strSQL = "SELECT bumon_no, kukan_id FROM 部門テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " ORDER BY 1, 2;"
        myTable01 = FP_GetDataAdapter(strSQL, "部門情報1", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            Data_Calc = False
            Exit Function
        End If

        For i = 0 To myTable01.Rows.Count - 1
            bumon_no = myTable01.Rows(i)(0)
            kukan_id = myTable01.Rows(i)(1)

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT DISTINCT kukan_no FROM 結果計算テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " " & _
                     "ORDER BY 1;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                Data_Calc = False
                Exit Function
            End If

            For j = 0 To myTable02.Rows.Count - 1
                kukan_no = myTable02.Rows(j)(0)

                cnt = 1
                jyun = 1
                strCur = ""
                strPre = ""
                strErrMsg = "結果情報の取得失敗"
                ' The IN subquery limits rows to this division. With the same tie rule as above, a
                ' number's jyun is its lap rank inside its division at this point.
                strSQL = "SELECT number, Format(lap,'h:mm:ss') AS lap FROM 結果計算テーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " " & _
                         "AND number IN ( SELECT number FROM チームテーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND bumon_no = " & bumon_no & ") " & _
                         "AND lap <> 0  ORDER BY lap;"
                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

                k = 0
                While k < myTable03.Rows.Count
                    number = myTable03.Rows(k)(0)
                    strCur = CStr(myTable03.Rows(k)(1))

                    If k > 0 Then
                        If strPre <> strCur Then
                            jyun = cnt
                        End If
                    End If

                    strSQL = "UPDATE 結果計算テーブル SET jyun=" & jyun & " WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                    strPre = strCur
                    k += 1
                    cnt += 1
                End While

                cnt = 1
                jyun = 1
                strCur = ""
                strPre = ""
                strErrMsg = "結果情報の取得失敗"
                ' team_jyun is the split rank within the division, again skipping zero splits.
                strSQL = "SELECT number, Format(split,'h:mm:ss') AS split FROM 結果計算テーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " " & _
                         "AND number IN ( SELECT number FROM チームテーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND bumon_no = " & bumon_no & ") " & _
                         "AND split <> 0  ORDER BY split;"
                myTable03 = FP_GetDataAdapter(strSQL, "結果情報3", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    prgbD.Close()
                    Data_Calc = False
                    Exit Function
                End If

                k = 0
                While k < myTable03.Rows.Count
                    number = myTable03.Rows(k)(0)
                    strCur = CStr(myTable03.Rows(k)(1))

                    If k > 0 Then
                        If strPre <> strCur Then
                            jyun = cnt
                        End If
                    End If

                    strSQL = "UPDATE 結果計算テーブル SET team_jyun=" & jyun & " WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & kukan_id & " AND kukan_no = " & kukan_no & " AND number = " & number & ";"
                    bolRet = False
                    bolRet = FP_SetSQL1(strSQL, "結果計算処理(更新)", "結果テーブル")

                    If bolRet = False Then
                        prgbD.Close()
                        Data_Calc = False
                        Exit Function
                    End If

                    strPre = strCur
                    k += 1
                    cnt += 1
                End While

            Next j

            'ステータスバーの表示
            prgbD_Update(80, "計算処理中（部門順位の設定）" & (i + 1).ToString, False)
        Next i

        'ステータスバーの表示
        prgbD_Update(90, "", False)

        ' Cleared only when every stage completed. Failure paths return earlier and the caller
        ' closes the form.
        bLoadFlg = False
    End Function


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes with DialogResult.Cancel. The button is disabled while a report runs.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes Ekiden.csv with one HEADER block per 部門テーブル row, filled from BU別最終結果クエリ, then opens
    ''' base.xls in Excel. Data_Calc runs first so 結果計算テーブル is current before the query is read.
    ''' </summary>
    Private Sub btnBUList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBUList.Click

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim objXls As Object
        Dim strTemp As String
        Dim bolRet As Boolean
        Dim i, j, iBU As Integer

        Dim col As Cursor
        ' The current cursor is saved so every exit path can restore it.
        col = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        btnBUList.Enabled = False
        btnKukanList.Enabled = False
        btnMemberList.Enabled = False
        btnNyusyou.Enabled = False
        btnChkInput.Enabled = False
        Cancel_Button.Enabled = False

        prgbD.Show()
        ' TopMost keeps the progress window above this form while it updates.
        prgbD.TopMost = True
        Application.DoEvents()

        ' On failure Data_Calc has already closed prgbD, so only the cursor is restored before the
        ' form closes.
        If Data_Calc() = False Then
            System.Windows.Forms.Cursor.Current = col
            Me.Close()
            Exit Sub
        End If

        prgbD_Update(90, "部門別成績一覧ファイル作成中", False)

        '成績印刷
        File.Delete("Ekiden.csv")
        ' Deleting first and then opening in append mode means each run starts from an empty file,
        ' named relative to the working directory and written with Encoding.Default.
        Dim s As New StreamWriter("Ekiden.csv", True, System.Text.Encoding.Default)

        ' Each line is its fields joined by the three characters "," with no quote at the start or
        ' end, for example TITLE","<name>","<kaisu>","部門別成績一覧.
        s.WriteLine("TITLE"",""" & txtTaikai_name.Text & """,""" & txtKaisu.Text & """,""" & "部門別成績一覧")

        '各種情報の取得
        strErrMsg = "部門情報の取得失敗"
        strSQL = "SELECT bumon_no, bumon_name FROM 部門テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "BU情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            System.Windows.Forms.Cursor.Current = col
            s.Close()
            Me.Close()
            Exit Sub
        End If

        '部門数分の繰り返し
        For i = 0 To myTable01.Rows.Count - 1

            ' strTemp holds bumon_name only until the HEADER line; the DETAIL loop then reuses it
            ' as the line buffer.
            iBU = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1)

            strErrMsg = "出力パラメタ(削除)の失敗"

            ' 出力パラメタ is emptied and given one row (this bumon_no, kukan_id 0) before each query.
            ' The select below has no filter of its own, so this row is the only per-division
            ' input the code changes.
            strSQL = "DELETE FROM 出力パラメタ; "

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(削除)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "出力パラメタ(追加)の失敗"

            strErrMsg = ""
            strSQL = "INSERT INTO 出力パラメタ ( taikai_id, kaisu, bumon_no, kukan_id ) VALUES (" & _
                     txtTaikai_id.Text & "," & _
                     txtKaisu.Text & "," & _
                     iBU.ToString & ",0);"

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(追加)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT * FROM BU別最終結果クエリ;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            ' An empty result still writes a HEADER with zero counts. Otherwise the second count
            ' is Rows.Count / 5, a Double under VB's / operator (10 rows give 2), and the third is
            ' Columns.Count - 7 (12 columns give 5).
            If myTable02.Rows.Count = 0 Then
                s.WriteLine("HEADER"",""" & strTemp & """,""" & 0 & """,""" & 0)
            Else
                s.WriteLine("HEADER"",""" & strTemp & """,""" & myTable02.Rows.Count / 5 & """,""" & myTable02.Columns.Count - 7)
            End If

            ' Each DETAIL line takes column 0 and then columns 5 onward, skipping columns 1 to 4.
            ' A 12-column row yields 8 fields after the tag.
            For j = 0 To myTable02.Rows.Count - 1
                Dim k As Integer = 0
                strTemp = ""
                While k < myTable02.Columns.Count
                    If k = 0 Then
                        strTemp = "DETAIL"",""" & myTable02.Rows(j)(k).ToString
                    ElseIf k >= 5 Then
                        strTemp = strTemp & """,""" & myTable02.Rows(j)(k).ToString
                    End If
                    k += 1
                End While

                s.WriteLine(strTemp)
            Next

        Next
        ' END follows the last division and marks the end of data.
        s.WriteLine("END")
        s.Close()

        prgbD_Update(100, "ファイル作成完了", False)

        'Excel起動
        objXls = CreateObject("Excel.Application")

        ' Only the Path property of the Excel.Application COM object is used, to locate excel.exe.
        ' Shell then starts that program with base.xls passed as a relative name.
        Shell(objXls.path & "\excel.exe " & "base.xls", AppWinStyle.NormalFocus)

        ' The buttons come back only on this success path.
        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True

        prgbD.Close()

        System.Windows.Forms.Cursor.Current = col

    End Sub

    ''' <summary>
    ''' Reads the current row of frmMAINMENU.GrdTailaiList: column 0 into txtTaikai_name, column 1
    ''' into txtKaisu and column 3 into txtTaikai_id. These three fields identify the tournament for
    ''' every query and title line in this form.
    ''' </summary>
    Private Sub kekka_output_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim index As Integer

        'Gridの選択行のIndexを取得
        index = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        'GridのIndex位置からtxtに値をセット
        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, index).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, index).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, index).Value

        ' Arms Data_Calc so the first result report after opening recomputes 結果計算テーブル.
        bLoadFlg = True

        ' A report that stopped on an error closed this form with its buttons still disabled.
        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True

    End Sub

    ''' <summary>
    ''' Follows the same flow as btnBUList_Click but per 区間テーブル row. 出力パラメタ gets bumon_no 0 and the
    ''' kukan_id, rows come from 区間別最終結果クエリ, and the header label is kukan_su followed by 区間.
    ''' </summary>
    Private Sub btnKukanList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKukanList.Click

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim objXls As Object
        Dim strTemp As String
        Dim bolRet As Boolean
        Dim i, j, iKukan As Integer

        Dim col As Cursor
        col = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        btnBUList.Enabled = False
        btnKukanList.Enabled = False
        btnMemberList.Enabled = False
        btnNyusyou.Enabled = False
        btnChkInput.Enabled = False
        Cancel_Button.Enabled = False

        prgbD.Show()
        prgbD.TopMost = True
        Application.DoEvents()

        If Data_Calc() = False Then
            System.Windows.Forms.Cursor.Current = col
            Me.Close()
            Exit Sub
        End If

        prgbD_Update(90, "区間別成績一覧ファイル作成中", False)

        '成績印刷
        File.Delete("Ekiden.csv")
        ' Uses the same Ekiden.csv name as the division report, so running either report replaces
        ' the other's file.
        Dim s As New StreamWriter("Ekiden.csv", True, System.Text.Encoding.Default)

        s.WriteLine("TITLE"",""" & txtTaikai_name.Text & """,""" & txtKaisu.Text & """,""" & "区間別成績一覧")

        '各種情報の取得
        strErrMsg = "区間情報の取得失敗"
        strSQL = "SELECT kukan_id, kukan_su FROM 区間テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "区間情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = col
            prgbD.Close()
            s.Close()
            Me.Close()
            Exit Sub
        End If

        '区間数分の繰り返し
        For i = 0 To myTable01.Rows.Count - 1

            ' kukan_su is taken as text for the header label.
            iKukan = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1).ToString

            strErrMsg = "出力パラメタ(削除)の失敗"

            strSQL = "DELETE FROM 出力パラメタ; "

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(削除)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "出力パラメタ(追加)の失敗"

            strErrMsg = ""
            strSQL = "INSERT INTO 出力パラメタ ( taikai_id, kaisu, bumon_no, kukan_id ) VALUES (" & _
                     txtTaikai_id.Text & "," & _
                     txtKaisu.Text & ",0," & _
                     iKukan.ToString & ");"

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(追加)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT * FROM 区間別最終結果クエリ;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            If myTable02.Rows.Count = 0 Then
                ' Same count rules as the division report: Rows.Count / 5 as a Double, and
                ' Columns.Count - 7.
                s.WriteLine("HEADER"",""" & strTemp & "区間"",""" & 0 & """,""" & 0)
            Else
                s.WriteLine("HEADER"",""" & strTemp & "区間"",""" & myTable02.Rows.Count / 5 & """,""" & myTable02.Columns.Count - 7)
            End If

            ' The DETAIL layout matches the division report: column 0, then columns 5 onward.
            For j = 0 To myTable02.Rows.Count - 1
                Dim k As Integer = 0
                strTemp = ""
                While k < myTable02.Columns.Count
                    If k = 0 Then
                        strTemp = "DETAIL"",""" & myTable02.Rows(j)(k).ToString
                    ElseIf k >= 5 Then
                        strTemp = strTemp & """,""" & myTable02.Rows(j)(k).ToString
                    End If
                    k += 1
                End While

                s.WriteLine(strTemp)
            Next

        Next
        s.WriteLine("END")
        s.Close()

        prgbD_Update(100, "ファイル作成完了", False)

        'Excel起動
        objXls = CreateObject("Excel.Application")

        Shell(objXls.path & "\excel.exe " & "base.xls", AppWinStyle.NormalFocus)

        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True
        prgbD.Close()

        System.Windows.Forms.Cursor.Current = col

    End Sub

    ''' <summary>
    ''' Writes Teamlist.csv listing teams and members per division straight from チームテーブル, チーム詳細テーブル
    ''' and 学校マスタ, then opens teamlist_base.xls. It does not call Data_Calc, so it neither reads nor
    ''' rebuilds 結果計算テーブル.
    ''' </summary>
    Private Sub btnMemberList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemberList.Click

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim myTable03 As New DataTable
        Dim objXls As Object
        Dim i, j, k, iBU, iPro_step As Integer
        Dim strTemp, strTemp2, strTemp3, strTemp4 As String

        Dim col As Cursor
        col = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        btnBUList.Enabled = False
        btnKukanList.Enabled = False
        btnMemberList.Enabled = False
        btnNyusyou.Enabled = False
        btnChkInput.Enabled = False
        Cancel_Button.Enabled = False

        prgbD.Show()
        prgbD.TopMost = True
        Application.DoEvents()

        prgbD_Update(0, "出場チーム一覧データ抽出中", False)

        '出場チーム一覧印刷
        File.Delete("Teamlist.csv")
        ' The file is recreated each run, as with the result reports.
        Dim s As New StreamWriter("Teamlist.csv", True, System.Text.Encoding.Default)

        s.WriteLine("TITLE"",""" & txtTaikai_name.Text & """,""" & txtKaisu.Text & """,""" & "出場チーム一覧")

        '各種情報の取得
        strErrMsg = "部門情報の取得失敗"
        strSQL = "SELECT bumon_no, bumon_name FROM 部門テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "BU情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = col
            prgbD.Close()
            s.Close()
            Me.Close()
            Exit Sub
        End If

        prgbD_Update(10, "出場チーム一覧データ抽出中", False)

        ' Progress step per division, added to a base of 10. For example, 180 divisions give
        ' CInt(2.0) = 2. 45 or fewer give 0, since CInt rounds 0.5 to even, and the bar then stays
        ' at 10 until the final update.
        iPro_step = CInt(myTable01.Rows.Count / 90)

        '部門数分の繰り返し
        For i = 0 To myTable01.Rows.Count - 1

            iBU = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1)
            strErrMsg = "チーム情報の取得失敗"

            ' Returns one row per team in this bumon_no. Column 6 is MAX(B.seq) + 1 over the
            ' joined チーム詳細テーブル rows, and column 7 is school_id, which later chooses between age
            ' and gakunen.
            strSQL = "SELECT A.team_id, A.team_name, A.number, C.school_name, A.daihyou, A.sensyukakari, MAX(B.seq) + 1, A.school_id " & _
                     "FROM チームテーブル A, チーム詳細テーブル B, 学校マスタ C " & _
                     "WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " AND A.bumon_no = " & iBU & " " & _
                     "AND A.taikai_id = B.taikai_id AND A.kaisu = B.kaisu AND A.bumon_no = B.bumon_no AND A.school_id = C.school_id " & _
                     "GROUP BY A.team_id, A.team_name, A.number, C.school_name, A.daihyou, A.sensyukakari, A.school_id"

            myTable02 = FP_GetDataAdapter(strSQL, "チーム情報", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            For j = 0 To myTable02.Rows.Count - 1

                ' HEADER is written inside the loop on its first pass, with the team count and row
                ' 0's column 6, so a division with no teams writes no HEADER at all.
                If j = 0 Then
                    If myTable02.Rows.Count = 0 Then
                        s.WriteLine("HEADER"",""" & strTemp & """,""" & 0 & """,""" & 0)
                    Else
                        s.WriteLine("HEADER"",""" & strTemp & """,""" & myTable02.Rows.Count & """,""" & myTable02.Rows(j)(6).ToString)
                    End If
                End If

                If myTable02.Rows.Count > 0 Then
                    ' TIAM_HEADER fields in order: number, team_name, school_name, daihyou,
                    ' sensyukakari, school_id.
                    s.WriteLine("TIAM_HEADER"",""" & myTable02.Rows(j)(2).ToString & """,""" & _
                                                  myTable02.Rows(j)(1).ToString & """,""" & _
                                                  myTable02.Rows(j)(3).ToString & """,""" & _
                                                  myTable02.Rows(j)(4).ToString & """,""" & _
                                                  myTable02.Rows(j)(5).ToString & """,""" & _
                                                  myTable02.Rows(j)(7).ToString)

                    strErrMsg = "チームメンバー情報の取得失敗"
                    ' Members with kukan_no > 0 keep it and the rest are relabelled 99. ORDER BY
                    ' 5, 6 then lists assigned points in order, followed by the relabelled group,
                    ' each sorted by seq.
                    strSQL = "SELECT name, sex, age, gakunen, kukan_no, seq " & _
                             "FROM チーム詳細テーブル " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND bumon_no = " & iBU & " AND team_id = " & myTable02.Rows(j)(0).ToString & " " & _
                             "AND kukan_no > 0 " & _
                             "UNION ALL " & _
                             "SELECT name, sex, age, gakunen, 99 as kukan_no, seq " & _
                             "FROM チーム詳細テーブル " & _
                             "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND bumon_no = " & iBU & " AND team_id = " & myTable02.Rows(j)(0).ToString & " " & _
                             "AND kukan_no <= 0 " & _
                             "ORDER BY 5, 6"

                    myTable03 = FP_GetDataAdapter(strSQL, "メンバー情報", strErrMsg)
                    If strErrMsg <> "" Then
                        MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Cursor.Current = col
                        prgbD.Close()
                        s.Close()
                        Me.Close()
                        Exit Sub
                    End If

                    For k = 0 To myTable03.Rows.Count - 1

                        ' 99, the relabelled group from the union, prints as 補欠; any other
                        ' kukan_no n prints as n followed by 区.
                        If myTable03.Rows(k)(4) = 99 Then
                            strTemp2 = "補欠"
                        Else
                            strTemp2 = myTable03.Rows(k)(4).ToString & "区"
                        End If

                        ' sex 0 prints 男 and any other value prints 女.
                        If myTable03.Rows(k)(1) = 0 Then
                            strTemp4 = "男"
                        Else
                            strTemp4 = "女"
                        End If

                        ' A team school_id of 0 selects age for the last field; any other
                        ' school_id selects gakunen.
                        If myTable02.Rows(j)(7) = 0 Then
                            strTemp3 = myTable03.Rows(k)(2).ToString
                        Else
                            strTemp3 = myTable03.Rows(k)(3).ToString
                        End If

                        s.WriteLine("DETAIL"",""" & strTemp2 & _
                                            """,""" & myTable03.Rows(k)(0) & _
                                            """,""" & strTemp4 & _
                                            """,""" & strTemp3)
                    Next
                End If

            Next

            'ステータスバーの表示
            prgbD_Update(10 + iPro_step * (i + 1), "出場チーム一覧データ抽出中", False)

        Next

        s.WriteLine("END")
        s.Close()

        prgbD_Update(100, "データ抽出完了", False)

        'Excel起動
        objXls = CreateObject("Excel.Application")

        Shell(objXls.path & "\excel.exe " & "teamlist_base.xls", AppWinStyle.NormalFocus)

        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True

        prgbD.Close()

        System.Windows.Forms.Cursor.Current = col

    End Sub

    ''' <summary>
    ''' Writes Result.csv in three sections, then opens Result_base.xls. The TOTAL section holds the
    ''' first-placed team for each 区間テーブル row. The BU section holds the top iNyusyo teams per
    ''' division. The KUKAN section holds, per division and point, the numbers whose value at that
    ''' point is 1. Data_Calc runs first so the result queries see current ranks.
    ''' </summary>
    Private Sub btnNyusyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNyusyou.Click

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim myTable03 As New DataTable
        Dim myTable04 As New DataTable
        Dim objXls As Object
        Dim strTemp, strTemp2 As String
        Dim bolRet As Boolean
        Dim i, j, k, l, m, n, iBU As Integer
        Dim iNyusyo As Integer

        Dim col As Cursor
        ' The cursor is saved here but changed only after the input checks, so the early exits
        ' leave it untouched.
        col = System.Windows.Forms.Cursor.Current

        ' Cleared before the dialog so a value from a previous run is not reused if the dialog
        ' leaves the box unchanged.
        txtBU_Nyusyo.Text = ""
        If dlg_bunyusyo.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Cancel, a blank entry or a non-integer entry ends the click before any button is
        ' disabled or any file is touched.
        If Trim(txtBU_Nyusyo.Text) = "" Then
            Exit Sub
        End If

        ' Parsed after Trim: " 3 " gives 3 and "3位" fails. iNyusyo is the number of places listed
        ' per division.
        If Not Integer.TryParse(Trim(txtBU_Nyusyo.Text), iNyusyo) Then
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        btnBUList.Enabled = False
        btnKukanList.Enabled = False
        btnMemberList.Enabled = False
        btnNyusyou.Enabled = False
        btnChkInput.Enabled = False
        Cancel_Button.Enabled = False

        prgbD.Show()
        prgbD.TopMost = True
        Application.DoEvents()

        If Data_Calc() = False Then
            System.Windows.Forms.Cursor.Current = col
            Me.Close()
            Exit Sub
        End If

        'ステータスバーの表示
        prgbD_Update(90, "入賞一覧ファイル作成中", False)

        '入賞印刷
        File.Delete("Result.csv")
        ' Result.csv is recreated from empty on each run.
        Dim s As New StreamWriter("Result.csv", True, System.Text.Encoding.Default)

        s.WriteLine("TITLE"",""" & txtTaikai_name.Text & """,""" & txtKaisu.Text & """,""" & "入賞一覧")

        '各種情報の取得
        strErrMsg = "区間情報の取得失敗"
        strSQL = "SELECT kukan_id, kukan_su FROM 区間テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "区間情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = col
            prgbD.Close()
            s.Close()
            Me.Close()
            Exit Sub
        End If
        For i = 0 To myTable01.Rows.Count - 1

            ' m is the kukan_id, and strTemp is the kukan_su text, which also names the column
            ' read below.
            m = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1).ToString

            strErrMsg = "出力パラメタ(削除)の失敗"

            strSQL = "DELETE FROM 出力パラメタ; "

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(削除)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "出力パラメタ(追加)の失敗"

            strErrMsg = ""
            strSQL = "INSERT INTO 出力パラメタ ( taikai_id, kaisu, bumon_no, kukan_id ) VALUES (" & _
                     txtTaikai_id.Text & "," & _
                     txtKaisu.Text & ",0," & _
                     m.ToString & ");"

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(追加)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "結果情報の取得失敗"
            ' The third column is chosen by putting the kukan_su text in brackets. Only rows with
            ' チーム順位 = 1 and seq = 2 qualify, and only row 0 is written, so any further rows are
            ' not output.
            strSQL = "SELECT number, team_name, [" & strTemp & "] FROM 区間別最終結果クエリ WHERE チーム順位 = 1 AND seq = 2;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()

                s.Close()
                Me.Close()
                Exit Sub
            End If

            ' A missing first-placed row for any 区間 aborts the whole file with an error and closes
            ' the form.
            If myTable02.Rows.Count = 0 Then
                MessageBox.Show("総合優勝データの取得に失敗しました。", g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            ' TOTAL precedes the first DETAIL and carries the number of 区間テーブル rows, which matches
            ' the DETAIL lines written when no row aborts.
            If i = 0 Then
                strTemp2 = "TOTAL"",""" & myTable01.Rows.Count
                s.WriteLine(strTemp2)
            End If
            ' Fields: kukan_su, then number, team_name and the value from the kukan_su column.
            strTemp2 = "DETAIL"",""" & _
                       strTemp & """,""" & _
                       myTable02.Rows(0)(0).ToString & """,""" & _
                       myTable02.Rows(0)(1).ToString & """,""" & _
                       myTable02.Rows(0)(2).ToString
            s.WriteLine(strTemp2)
        Next
        strErrMsg = "部門情報の取得失敗"
        strSQL = "SELECT bumon_no, bumon_name FROM 部門テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "BU情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            System.Windows.Forms.Cursor.Current = col
            s.Close()
            Me.Close()
            Exit Sub
        End If
        For i = 0 To myTable01.Rows.Count - 1

            iBU = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1)

            strErrMsg = "出力パラメタ(削除)の失敗"

            strSQL = "DELETE FROM 出力パラメタ; "

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(削除)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "出力パラメタ(追加)の失敗"

            strErrMsg = ""
            strSQL = "INSERT INTO 出力パラメタ ( taikai_id, kaisu, bumon_no, kukan_id ) VALUES (" & _
                     txtTaikai_id.Text & "," & _
                     txtKaisu.Text & "," & _
                     iBU.ToString & ",0);"

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(追加)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "結果情報の取得失敗"
            ' iNyusyo goes in as a number: rows are limited to チーム順位 up to it and to seq = 2.
            strSQL = "SELECT * FROM BU別最終結果クエリ WHERE チーム順位 <= " & iNyusyo.ToString & " AND seq = 2;"

            myTable02 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            ' BU is written once, carrying the row count of the first division only.
            If i = 0 Then
                strTemp2 = "BU"",""" & myTable02.Rows.Count
                s.WriteLine(strTemp2)

            End If
            For j = 0 To myTable02.Rows.Count - 1
                ' BMN takes column 4 of the first row as the division label, so a division with no
                ' rows gets neither a BMN nor any DETAIL lines.
                If j = 0 Then
                    strTemp2 = "BMN"",""" & myTable02.Rows(j)(4).ToString
                    s.WriteLine(strTemp2)
                End If

                ' The place written is the row position j + 1, not the チーム順位 value. It is followed
                ' by columns 5 and 6 and the last column.
                strTemp2 = "DETAIL"",""" & _
                           (j + 1) & """,""" & _
                           myTable02.Rows(j)(5).ToString & """,""" & _
                           myTable02.Rows(j)(6).ToString & """,""" & _
                           myTable02.Rows(j)(myTable02.Columns.Count - 1).ToString
                s.WriteLine(strTemp2)

            Next

        Next
        strErrMsg = "部門情報の取得失敗"
        ' kukan_id is read as well, so each division is paired with the points of its own kukan_id
        ' from 区間詳細テーブル.
        strSQL = "SELECT bumon_no, bumon_name, kukan_id FROM 部門テーブル " & _
                 "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " " & _
                 "ORDER BY 1;"
        myTable01 = FP_GetDataAdapter(strSQL, "BU情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prgbD.Close()
            System.Windows.Forms.Cursor.Current = col
            s.Close()
            Me.Close()
            Exit Sub
        End If
        For i = 0 To myTable01.Rows.Count - 1

            iBU = myTable01.Rows(i)(0)
            strTemp = myTable01.Rows(i)(1)
            m = myTable01.Rows(i)(2)

            strErrMsg = "出力パラメタ(削除)の失敗"

            strSQL = "DELETE FROM 出力パラメタ; "

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(削除)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "出力パラメタ(追加)の失敗"

            strErrMsg = ""
            ' 出力パラメタ again carries the division with kukan_id 0 for the BU別最終結果クエリ lookups below.
            strSQL = "INSERT INTO 出力パラメタ ( taikai_id, kaisu, bumon_no, kukan_id ) VALUES (" & _
                     txtTaikai_id.Text & "," & _
                     txtKaisu.Text & "," & _
                     iBU.ToString & ",0);"

            bolRet = False
            bolRet = FP_SetSQL1(strSQL, "出力パラメタ(追加)", "出力パラメタ")

            If bolRet = False Then
                System.Windows.Forms.Cursor.Current = col
                prgbD.Close()
                s.Close()
                Me.Close()
                Exit Sub
            End If

            strErrMsg = "結果情報の取得失敗"
            strSQL = "SELECT kukan_no FROM 区間詳細テーブル WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " AND kukan_id = " & m.ToString & " ORDER BY 1;"
            myTable02 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                prgbD.Close()
                System.Windows.Forms.Cursor.Current = col
                s.Close()
                Me.Close()
                Exit Sub
            End If

            For j = 0 To myTable02.Rows.Count - 1

                ' k is a kukan_no of this division's kukan_id and is also used as a column name
                ' below.
                k = myTable02.Rows(j)(0)

                strErrMsg = "結果情報の取得失敗"
                ' For k = 3 the filter is [3] = 1 on seq 3 rows. DISTINCT returns each matching
                ' number once, and each number later gets its own DETAIL line.
                strSQL = "SELECT DISTINCT [number] FROM BU別最終結果クエリ WHERE [" & k.ToString & "] =1 AND seq = 3;"
                myTable03 = FP_GetDataAdapter(strSQL, "結果情報1", strErrMsg)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    System.Windows.Forms.Cursor.Current = col
                    prgbD.Close()
                    s.Close()
                    Me.Close()
                    Exit Sub
                End If
                ' An empty match for any point aborts the whole report.
                If myTable03.Rows.Count = 0 Then
                    MessageBox.Show("区間賞データの取得に失敗しました。", g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    System.Windows.Forms.Cursor.Current = col
                    prgbD.Close()
                    s.Close()
                    Me.Close()
                    Exit Sub
                End If
                For l = 0 To myTable03.Rows.Count - 1
                    strErrMsg = "結果情報の取得失敗"
                    ' For each matching number, the seq 0 and seq 1 rows supply team_name and the
                    ' value in column k.
                    strSQL = "SELECT team_name, [" & k.ToString & "] FROM BU別最終結果クエリ WHERE [number] =" & myTable03.Rows(l)(0).ToString & " AND seq IN (0,1);"
                    myTable04 = FP_GetDataAdapter(strSQL, "結果情報2", strErrMsg)
                    If strErrMsg <> "" Then
                        MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Cursor.Current = col
                        prgbD.Close()
                        s.Close()
                        Me.Close()
                        Exit Sub
                    End If
                    If myTable04.Rows.Count = 0 Then
                        MessageBox.Show("区間賞データの取得に失敗しました。", g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Cursor.Current = col
                        prgbD.Close()
                        s.Close()
                        Me.Close()
                        Exit Sub
                    End If

                    ' KUKAN is written once, with the point count of the first division only, and
                    ' BMN once per division, however many teams tie at its first point.
                    If i = 0 And j = 0 And l = 0 Then
                        strTemp2 = "KUKAN"",""" & myTable02.Rows.Count
                        s.WriteLine(strTemp2)
                    End If
                    If j = 0 And l = 0 Then
                        strTemp2 = "BMN"",""" & strTemp
                        s.WriteLine(strTemp2)
                    End If
                    ' DETAIL carries k and the first row's team_name once, then column k from
                    ' every row. With two rows it reads DETAIL","3","<team>","<v0>","<v1>.
                    n = 0
                    strTemp2 = "DETAIL"
                    While n < myTable04.Rows.Count
                        If n = 0 Then
                            strTemp2 = strTemp2 & """,""" & _
                                       k.ToString & """,""" & _
                                       myTable04.Rows(n)(0).ToString
                        End If
                        strTemp2 = strTemp2 & """,""" & _
                                   myTable04.Rows(n)(1).ToString
                        n += 1
                    End While
                    s.WriteLine(strTemp2)
                Next
            Next
        Next
        s.WriteLine("END")
        s.Close()

        prgbD_Update(100, "ファイル作成完了", False)

        'Excel起動
        objXls = CreateObject("Excel.Application")

        Shell(objXls.path & "\excel.exe " & "Result_base.xls", AppWinStyle.NormalFocus)

        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True

        prgbD.Close()

        System.Windows.Forms.Cursor.Current = col

    End Sub

    ''' <summary>
    ''' Writes Check_List.csv with every 結果テーブル record for this tournament joined to its 区間テーブル row,
    ''' then opens ChkList_base.xls. It reads the raw records rather than 結果計算テーブル and does not call
    ''' Data_Calc.
    ''' </summary>
    Private Sub btnChkInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkInput.Click

        Dim strSQL As String
        Dim strErrMsg As String
        Dim myTable01 As New DataTable
        Dim myTable02 As New DataTable
        Dim objXls As Object
        Dim strTemp As String
        Dim i As Integer
        Dim ik As Integer

        Dim col As Cursor
        col = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        btnBUList.Enabled = False
        btnKukanList.Enabled = False
        btnMemberList.Enabled = False
        btnNyusyou.Enabled = False
        btnChkInput.Enabled = False
        Cancel_Button.Enabled = False

        prgbD.Show()
        prgbD.TopMost = True
        Application.DoEvents()

        'ステータスバーの表示
        prgbD_Update(0, "入力記録確認表ファイル作成中", False)

        '成績印刷
        File.Delete("Check_List.csv")
        Dim s As New StreamWriter("Check_List.csv", True, System.Text.Encoding.Default)

        s.WriteLine("TITLE"",""" & txtTaikai_name.Text & """,""" & txtKaisu.Text & """,""" & "入力記録確認表")

        '各種情報の取得
        strErrMsg = "結果情報の取得失敗"
        ' Each DETAIL holds kukan_su, kukan_no, number and the record formatted as h:mm:ss. ORDER
        ' BY uses the stored record, so the list runs from the smallest record upward.
        strSQL = "SELECT B.kukan_su, A.kukan_no, A.number, Format(A.record,'h:mm:ss') as record " & _
                 "FROM 結果テーブル A, 区間テーブル B " & _
                 "WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " " & _
                 "AND A.taikai_id = B.taikai_id AND A.kaisu = B.kaisu AND A.kukan_id = B.kukan_id ORDER BY A.record;"
        myTable01 = FP_GetDataAdapter(strSQL, "結果情報", strErrMsg)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = col
            prgbD.Close()
            s.Close()
            Me.Close()
            Exit Sub
        End If

        ' Progress multiplier. 250 rows give CInt(2.5) = 2 (half rounds to even), so the bar
        ' reaches 100 at row 50 and prgbD_Update clamps the rest. 50 or fewer rows give 0, and the
        ' bar stays at 0 until the final update.
        ik = CInt(myTable01.Rows.Count / 100)

        For i = 0 To myTable01.Rows.Count - 1
            strTemp = "DETAIL"",""" & _
                      myTable01.Rows(i)(0).ToString & """,""" & _
                      myTable01.Rows(i)(1).ToString & """,""" & _
                      myTable01.Rows(i)(2).ToString & """,""" & _
                      myTable01.Rows(i)(3).ToString

            s.WriteLine(strTemp)

            'ステータスバーの表示
            prgbD_Update(ik * (i + 1), "入力記録確認表ファイル作成中", False)

        Next

        s.WriteLine("END")
        s.Close()

        prgbD_Update(100, "ファイル作成完了", False)

        'Excel起動
        objXls = CreateObject("Excel.Application")

        ' Same launch as the other reports: Excel's install path from the COM object, with
        ' ChkList_base.xls passed as a relative name.
        Shell(objXls.path & "\excel.exe " & "ChkList_base.xls", AppWinStyle.NormalFocus)

        btnBUList.Enabled = True
        btnKukanList.Enabled = True
        btnMemberList.Enabled = True
        btnNyusyou.Enabled = True
        btnChkInput.Enabled = True
        Cancel_Button.Enabled = True

        prgbD.Close()

        System.Windows.Forms.Cursor.Current = col

    End Sub

End Class
