' Lists the teams of the tournament and edition selected on the main menu, and lets the user add,
' change or delete a team or open member or player editing. Load copies the selected tournament
' from the main menu grid, sets the screen mode, checks whether a registry key exists to decide if
' deletion is allowed, and closes the form if no divisions are set. Activated rebuilds the grid
' only while g_blnReLoad is set or the grid is empty. Each button saves the current row in
' g_DispLine, sets g_blnReLoad, opens a modal dialog and then calls Activated itself to refresh
' and reselect a row.
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Win32

Public Class team_set
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Const g_cnsTitle = "チーム設定画面"
    ''' <summary>
    ''' Starts True so the first Activated fills the grid. Actions that change data set it again,
    ''' and Activated clears it after a full fill.
    ''' </summary>
    Private g_blnReLoad As Boolean = True
    ''' <summary>
    ''' Row index to reselect after a reload. Activated clamps it to the last row.
    ''' </summary>
    Private g_DispLine As Integer = 0
    ''' <summary>
    ''' Records whether the registry key was found in Load. Activated uses it so btnDel is enabled
    ''' only when teams exist and the key exists.
    ''' </summary>
    Private g_RegExist As Boolean = False

    ''' <summary>
    ''' Activated also fires on ordinary focus changes. Rebuilding only when flagged or empty keeps
    ''' the user's selection in those cases.
    ''' </summary>
    Private Sub team_set_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' 再表示処理
        If g_blnReLoad Or grdTeamList.Rows.Count = 0 Then
            ' リスト表示処理
            Dim strMessage As String = "チーム情報の取得失敗"
            Dim strSQL As String
            Dim rectTEAM_LIST As DataTable
            Dim rectTEAMDTL_LIST As DataTable

            ' The derived table joins teams to divisions on tournament id, edition and division
            ' number. Its constant use_flag of 1 means a school name is joined only from a master
            ' row whose use_flag is 1. Other teams still appear through the LEFT JOIN, with a null
            ' school_name. Columns 0 to 6 feed grid columns 0 to 6 in this order.
            strSQL = "SELECT SQL1.team_id, SQL1.team_name, SQL1.bumon_no, SQL1.bumon_name, SQL1.number, SQL1.school_id, 学校マスタ.school_name " & _
                   "FROM [SELECT A.team_id, A.team_name, A.bumon_no, B.bumon_name, A.number, A.school_id, 1 as use_flag " & _
                   "FROM チームテーブル A, 部門テーブル B " & _
                   "WHERE A.taikai_id = " & txtTaikai_id.Text & " AND A.kaisu = " & txtKaisu.Text & " AND A.taikai_id = B.taikai_id AND" & _
                     " A.kaisu = B.kaisu AND A.bumon_no = B.bumon_no]. AS SQL1 LEFT JOIN 学校マスタ ON (SQL1.school_id = 学校マスタ.school_id)" & _
                     " AND (SQL1.use_flag = 学校マスタ.use_flag) ORDER BY SQL1.team_id;"
            ' A non-empty strMessage after the call is treated as an error, so the form reports it
            ' and closes.
            rectTEAM_LIST = FP_GetDataAdapter(strSQL, "wkTEAM_LIST", strMessage)
            If strMessage <> "" Then
                MessageBox.Show(strMessage, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If

            ' The grid is emptied first, so each newly added row's index equals intCount in the
            ' loop below.
            If grdTeamList.Rows.Count > 0 Then
                grdTeamList.Rows.Clear()
            End If
            ' データを抽出できなかった場合
            If rectTEAM_LIST.Rows.Count <= 0 Then
                btnChg.Enabled = False
                btnDel.Enabled = False
                btnMember.Enabled = False
            Else
                ' ビューに表示
                btnChg.Enabled = True
                ' Delete needs both at least one team and the registry key found in Load.
                If g_RegExist = True Then
                    btnDel.Enabled = True
                Else
                    btnDel.Enabled = False
                End If
                btnMember.Enabled = True
            End If

            Dim intCount As Integer
            For intCount = 0 To rectTEAM_LIST.Rows.Count - 1
                ' 行追加処理
                grdTeamList.Rows.Add()
                grdTeamList.Item(0, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(0)
                grdTeamList.Item(1, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(1)
                grdTeamList.Item(2, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(2)
                grdTeamList.Item(3, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(3)
                grdTeamList.Item(4, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(4)
                grdTeamList.Item(5, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(5)
                grdTeamList.Item(6, intCount).Value = rectTEAM_LIST.Rows(intCount).Item(6)

                ' チーム詳細の有無を調査
                strMessage = "チーム詳細情報の取得失敗"
                ' This runs one count query per team, keyed by division and team id. A team with 5
                ' detail rows shows 5 in grid column 7.
                strSQL = "SELECT COUNT(seq) FROM チーム詳細テーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & _
                         " AND kaisu = " & txtKaisu.Text & _
                         " AND bumon_no = " & rectTEAM_LIST.Rows(intCount).Item(2) & _
                         " AND team_id = " & rectTEAM_LIST.Rows(intCount).Item(0) & ";"
                rectTEAMDTL_LIST = FP_GetDataAdapter(strSQL, "wkTEAMDTL_LIST", strMessage)
                If strMessage <> "" Then
                    MessageBox.Show(strMessage, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If

                ' COUNT with no GROUP BY yields one row even when nothing matches, so Rows(0)
                ' exists and holds 0.
                grdTeamList.Item(7, intCount).Value = rectTEAMDTL_LIST.Rows(0).Item(0)
            Next
            g_blnReLoad = False

            If grdTeamList.Rows.Count > 0 Then
                ' Example: g_DispLine is 4 but the reload leaves 4 rows (0 to 3), so row 3 is
                ' selected instead.
                If g_DispLine >= grdTeamList.Rows.Count Then
                    g_DispLine = grdTeamList.Rows.Count - 1
                End If
                grdTeamList.Item(1, g_DispLine).Selected = True
            End If
        End If
    End Sub

    Private Sub team_set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form needs a current row in the main menu grid. Columns 0, 1 and 3 of that row
        ' supply the tournament name, edition and id used by every query here.
        Dim intCurrent As Integer = frmMAINMENU.GrdTailaiList.CurrentRow.Index

        ''レジストリキーのオープン
        Dim rkey As RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
            "Software\Ekiden\ProductKey", False)
        ' The key is opened read-only and only its presence is checked. Without it, deletion is
        ' disabled.
        If rkey Is Nothing Then
            btnDel.Enabled = False
            g_RegExist = False
        Else
            btnDel.Enabled = True
            g_RegExist = True
        End If

        ' 部門設定有無の調査
        Dim strMessage As String = "部門情報の取得失敗"
        Dim strSQL As String
        Dim rectBUMON_LIST As DataTable

        txtTaikai_name.Text = frmMAINMENU.GrdTailaiList(0, intCurrent).Value
        txtKaisu.Text = frmMAINMENU.GrdTailaiList(1, intCurrent).Value
        txtTaikai_id.Text = frmMAINMENU.GrdTailaiList(3, intCurrent).Value

        ' A flag of 1 gives team-setting mode. Any other value gives player-change mode, which
        ' hides add, change and delete and relabels the member button.
        If frmMAINMENU.txtSelFlg.Text = 1 Then
            Me.Text = "05:チーム設定"
            btnAdd.Visible = True
            btnChg.Visible = True
            btnDel.Visible = True
            btnMember.Text = "メンバー入力"
        Else
            Me.Text = "05:選手変更"
            btnAdd.Visible = False
            btnChg.Visible = False
            btnDel.Visible = False
            btnMember.Text = "選手変更"
        End If

        strSQL = "SELECT COUNT(bumon_no) FROM 部門テーブル " & _
                  "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & " ;"
        rectBUMON_LIST = FP_GetDataAdapter(strSQL, "wkBUMON_LIST", strMessage)
        If strMessage <> "" Then
            MessageBox.Show(strMessage, g_cnsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' With no division rows, the join in Activated could list nothing, so the form warns and
        ' closes before any listing.
        If rectBUMON_LIST.Rows(0).Item(0) <= 0 Then
            MessageBox.Show("部門が設定されていません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If
        g_blnReLoad = True
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The mode value 1 is left in txtEditMode before team_edit opens. After the modal dialog
        ' closes, the grid is reloaded directly.
        g_blnReLoad = True
        txtEditMode.Text = 1     ' 追加モード
        ' 現在表示行を保存
        If grdTeamList.Rows.Count > 0 Then
            g_DispLine = grdTeamList.CurrentRow.Index
        End If
        team_edit.ShowDialog()
        team_set_Activated(sender, e)
    End Sub

    Private Sub btnChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChg.Click
        g_blnReLoad = True
        ' Same flow as add, but with mode value 2 for changing the selected team.
        txtEditMode.Text = 2     ' 変更モード
        ' 現在表示行を保存
        If grdTeamList.Rows.Count > 0 Then
            g_DispLine = grdTeamList.CurrentRow.Index
        End If
        team_edit.ShowDialog()
        team_set_Activated(sender, e)
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        txtEditMode.Text = 3     ' 削除モード

        Dim blnResult As Boolean
        Dim strMessage As String
        Dim strSQL As String
        Dim intRowNo As Integer
        ' 現在表示行を保存
        intRowNo = grdTeamList.CurrentRow.Index

        If MessageBox.Show("チーム情報を削除して宜しいですか。", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = vbOK Then

            strMessage = "チーム詳細情報削除処理失敗"
            ' Detail rows are deleted first. The team row is deleted only if that step returns
            ' True, so a failed detail delete leaves the team in place.
            strSQL = "DELETE FROM チーム詳細テーブル " & _
                  "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & _
                  " AND team_id = " & grdTeamList(0, intRowNo).Value & ";"
            blnResult = False
            blnResult = FP_SetSQL1(strSQL, "チーム詳細削除", "チーム詳細テーブル")

            If blnResult = True Then
                strMessage = "チーム情報削除処理失敗"
                strSQL = "DELETE FROM チームテーブル " & _
                         "WHERE taikai_id = " & txtTaikai_id.Text & " AND kaisu = " & txtKaisu.Text & _
                         " AND team_id = " & grdTeamList(0, intRowNo).Value & ";"
                blnResult = False
                blnResult = FP_SetSQL1(strSQL, "チーム削除", "チームテーブル")
            End If

            ' The reload runs whether or not the deletes succeeded. The selection moves up one
            ' row: deleting row 3 reselects row 2, while row 0 stays 0.
            g_blnReLoad = True
            ' 現在表示行を保存
            If grdTeamList.CurrentRow.Index > 0 Then
                g_DispLine = grdTeamList.CurrentRow.Index - 1
            Else
                g_DispLine = 0
            End If
            team_set_Activated(sender, e)
        End If
    End Sub
    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMember.Click
        g_blnReLoad = True
        ' 現在表示行を保存
        g_DispLine = grdTeamList.CurrentRow.Index
        ' The same flag as in Load picks the dialog: member entry in team-setting mode, player
        ' change otherwise. CurrentRow is read without a row-count check; with no rows, Activated
        ' disables this button.
        If frmMAINMENU.txtSelFlg.Text = 1 Then
            member_set.ShowDialog()
        Else
            Regular_Chg.ShowDialog()
        End If
        team_set_Activated(sender, e)
    End Sub
End Class
