''' <summary>
''' Lets the user pick section entries for the tournament that is currently selected in the main
''' menu grid, and opens the result editing dialog from that selection. On load, the tournament
''' name, count and id are copied from the grid's current row into text boxes, and every later query
''' filters on those boxes. The section-count combo drives the section-number combo through its
''' change handler. g_IX tracks how many rows the selection list holds and enables or disables the
''' clear and OK buttons. The two settings buttons set a mode value in txtInFlg, open the start time
''' editor, and then reread the matching time.
''' </summary>
Public Class kekka_set

    ''' <summary>
    ''' Caption of the error message boxes on this form; the duplicate-section warning uses its own
    ''' caption.
    ''' </summary>
    Const g_cnsTitle As String = "結果入力画面"               'ガイドメッセージ用

    ''' <summary>
    ''' Number of rows added to grdSelectList, and so the index that btnSet writes the next row to;
    ''' zero means the list is empty.
    ''' </summary>
    Private g_IX As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Opens the result editor modally and leaves this form open, without setting DialogResult.
        kekka_edit.ShowDialog()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub kekka_set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sResult As String
        Dim sSql As String
        ' Needs a current row in the main menu grid; columns 0, 1 and 3 of that row give the name,
        ' count and id.
        Dim CuRow As Integer = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        Dim dtbTime As New DataTable


        '   ダイアログの初期設定
        Dim dtbKukan As New DataTable

        Me.Text = "09:区間選択画面（記録入力）"

        Label3.Text = "中継区"

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList.Item(0, CuRow).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList.Item(1, CuRow).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList.Item(3, CuRow).Value

        ' 選択一覧
        grdSelectList.Rows.Clear()
        btnSelClear.Enabled = False
        OK_Button.Enabled = False
        btnAllClear.Enabled = False
        ' Starts with an empty list, so g_IX matches the row count and the list buttons stay
        ' disabled.
        g_IX = 0

        ' 区間情報の取得
        sResult = "区間情報の取得失敗"
        sSql = "SELECT kukan_id, kukan_su FROM 区間テーブル " & _
                "WHERE taikai_id = " & txtTaikai_id.Text & " " & _
                    "AND kaisu = " & txtKaisu.Text & "  " & _
                "ORDER BY 1;"
        ' A non-empty sResult after the call is treated as failure: it is shown, and the form
        ' closes.
        dtbKukan = FP_GetDataAdapter(sSql, "部門情報", sResult)

        If sResult <> "" Then
            MessageBox.Show(sResult, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        cmbKukan_Su.ValueMember = "kukan_id"
        cmbKukan_Su.DisplayMember = "kukan_su"
        ' The members are set before DataSource, so SelectedValue yields kukan_id while the combo
        ' shows kukan_su.
        cmbKukan_Su.DataSource = dtbKukan

        ' Called directly so the section-number combo is filled for the first section count right
        ' after binding.
        cmbKukan_Su_SelectedIndexChanged(sender, e)

        ' SWタイムの取得
        sResult = "スタートタイムの取得失敗"
        ' The database formats both times as hh時mm分ss秒 strings; column 0 is the stopwatch start
        ' and column 1 the tournament start.
        sSql = "SELECT format([start_sw_time],'hh時mm分ss秒'), format([start_taikai_time],'hh時mm分ss秒') FROM 大会テーブル " & _
            "WHERE taikai_id = " & txtTaikai_id.Text & _
            " AND kaisu = " & txtKaisu.Text & ";"
        dtbTime = FP_GetDataAdapter(sSql, "スタートタイム取得", sResult)

        If sResult <> "" Then
            MessageBox.Show(sResult, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If


        ' If there is no row or a value is blank, the text box keeps its current content.
        If dtbTime.Rows.Count > 0 Then
            ' SW
            If Trim(dtbTime.Rows(0).Item(0).ToString) <> "" Then
                txtStartSWTime.Text = dtbTime.Rows(0).Item(0)
            End If

            ' 大会
            If Trim(dtbTime.Rows(0).Item(1).ToString) <> "" Then
                txtTaikaiStartTime.Text = dtbTime.Rows(0).Item(1)
            End If

        End If


    End Sub

    Private Sub cmbKukan_Su_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKukan_Su.SelectedIndexChanged
        Dim sResult As String
        Dim sSql As String
        Dim dtbPoint As DataTable
        Dim CuRow As Integer = frmMAINMENU.GrdTailaiList.CurrentRow.Index
        ' 区間情報の取得
        sResult = "区間情報の取得失敗"
        ' Both columns are kukan_no, so the combo's value and its text are the same number.
        sSql = "SELECT kukan_no, kukan_no FROM 区間詳細テーブル " & _
                " WHERE taikai_id = " & txtTaikai_id.Text & _
            " AND kaisu = " & txtKaisu.Text & _
            " AND kukan_id = " & cmbKukan_Su.SelectedValue & _
            " ORDER BY 1;"
        dtbPoint = FP_GetDataAdapter(sSql, "区間情報", sResult)

        If sResult <> "" Then
            MessageBox.Show(sResult, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' When this runs from Load, a failure closes the form before the start times are read.
            Me.Close()
            Exit Sub
        End If

        cmbKukan.ValueMember = "kukan_no"
        cmbKukan.DisplayMember = "kukan_no"
        cmbKukan.DataSource = dtbPoint

    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim i As Integer

        ' Column 2 holds kukan_id and column 1 the section number. If the list holds (3, 5),
        ' picking id 3 with number 5 exits silently, id 3 with number 6 warns, and id 4 is added.
        For i = 0 To grdSelectList.Rows.Count - 1

            If grdSelectList(2, i).Value = cmbKukan_Su.SelectedValue And _
            grdSelectList(1, i).Value = cmbKukan.Text Then
                Exit Sub

            ElseIf grdSelectList(2, i).Value = cmbKukan_Su.SelectedValue Then
                MessageBox.Show("同一区間数の複数区間入力はできません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Next i
        grdSelectList.Rows.Add()
        ' Writing at g_IX relies on g_IX equalling the row count before Add.
        grdSelectList(0, g_IX).Value = cmbKukan_Su.Text
        grdSelectList(1, g_IX).Value = cmbKukan.Text
        grdSelectList(2, g_IX).Value = cmbKukan_Su.SelectedValue
        grdSelectList(0, g_IX).Selected = True

        btnSelClear.Enabled = True
        OK_Button.Enabled = True
        btnAllClear.Enabled = True
        g_IX = g_IX + 1
    End Sub

    Private Sub btnSelClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelClear.Click
        Dim x As Integer

        x = grdSelectList.CurrentRow.Index
        grdSelectList.Rows.RemoveAt(x)

        ' Keeps g_IX in step with the row count; reaching zero disables the list buttons again.
        g_IX = g_IX - 1
        If g_IX = 0 Then
            btnSelClear.Enabled = False
            OK_Button.Enabled = False
            btnAllClear.Enabled = False
        End If
    End Sub

    Private Sub btnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
        grdSelectList.Rows.Clear()
        g_IX = 0
        btnSelClear.Enabled = False
        OK_Button.Enabled = False
        btnAllClear.Enabled = False
    End Sub

    Private Sub btnSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettei.Click
        Dim sResult As String
        Dim sSql As String
        Dim dtbTime As New DataTable

        ' Mode 1 is set before the modal editor opens; afterwards only the stopwatch start time is
        ' reread.
        txtInFlg.Text = 1
        starttime_edit.ShowDialog()


        sResult = "スタートタイムの取得失敗"
        sSql = "SELECT format([start_sw_time],'hh時mm分ss秒') FROM 大会テーブル " & _
            "WHERE taikai_id = " & txtTaikai_id.Text & _
            " AND kaisu = " & txtKaisu.Text & ";"
        dtbTime = FP_GetDataAdapter(sSql, "スタートタイム取得", sResult)

        If sResult <> "" Then
            MessageBox.Show(sResult, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If


        If dtbTime.Rows.Count > 0 Then
            If Trim(dtbTime.Rows(0).Item(0).ToString) <> "" Then
                txtStartSWTime.Text = dtbTime.Rows(0).Item(0)
            End If
        End If

    End Sub


    Private Sub btnSettei2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettei2.Click
        Dim sResult As String
        Dim sSql As String
        Dim dtbTime As New DataTable

        ' Mode 2 is set; after the editor closes, only the tournament start time is reread into
        ' txtTaikaiStartTime.
        txtInFlg.Text = 2
        starttime_edit.ShowDialog()


        sResult = "スタートタイムの取得失敗"
        sSql = "SELECT format([start_taikai_time],'hh時mm分ss秒') FROM 大会テーブル " & _
            "WHERE taikai_id = " & txtTaikai_id.Text & _
            " AND kaisu = " & txtKaisu.Text & ";"
        dtbTime = FP_GetDataAdapter(sSql, "スタートタイム取得", sResult)

        If sResult <> "" Then
            MessageBox.Show(sResult, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If


        ' If there is no row or the value is blank, the previous text stays.
        If dtbTime.Rows.Count > 0 Then
            If Trim(dtbTime.Rows(0).Item(0).ToString) <> "" Then
                txtTaikaiStartTime.Text = dtbTime.Rows(0).Item(0)
            End If
        End If
    End Sub

End Class
