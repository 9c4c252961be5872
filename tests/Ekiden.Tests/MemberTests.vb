Imports System.Linq
Imports Ekiden

''' <summary>
''' Each test queues its form handlers and message-box answers with Ui.Expect and Ui.Answer, in the
''' order the forms and boxes appear. It then clicks the main-menu button that starts the chain.
''' </summary>
Public Class MemberTests
    Inherits Meet

    ''' <summary>Edition (1,10) with division 1 on course 1 and team 7 in it.</summary>
    Private Sub Team()
        Editions()
        ' Division 1 is on course 1, whose three points give the team three legs. Team 7 starts
        ' with no members.
        Sql("INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)",
            "INSERT INTO チームテーブル VALUES (1, 10, 7, '青葉クラブ', 1, 101, 1, '代表', '係')")
    End Sub

    ''' <summary>Queues team_set (opened from the main menu), where act runs before it is closed.</summary>
    Private Sub ExpectTeamSet(act As Action(Of team_set))
        Ui.Expect(Of team_set)(Sub(t)
                                   ' Team 7 is the only team inserted, so the grid must list
                                   ' exactly one row. Cancel closes team_set once act is done.
                                   Assert.Equal(1, t.grdTeamList.Rows.Count)
                                   act(t)
                                   t.Cancel_Button.PerformClick()
                               End Sub)
    End Sub

    ''' <summary>Adds a member row to member_set's grid as a user fills it in, sex and leg chosen as shown.</summary>
    Private Sub AddMember(grid As DataGridView, name As String, sex As String, age As Object, runner As Boolean, leg As String)
        ' Cells by index are 0 name, 1 sex, 2 age, 3 gakunen (always 2), 4 runner tick and 5 leg.
        ' A leg is chosen only for a runner, so a non-runner's leg cell is left untouched.
        Dim r As Integer = grid.Rows.Add()
        grid(0, r).Value = name
        DivisionTests.Choose(grid, 1, r, sex)
        grid(2, r).Value = age
        grid(3, r).Value = 2
        grid(4, r).Value = runner
        If runner Then DivisionTests.Choose(grid, 5, r, leg)
    End Sub

    <Fact>
    Public Sub MembersEnteredInMemberSetAreSavedWithTheirLegs()
        Team()
        Start()
        Register()
        Dim count As Object = Nothing
        Dim shown As String = Nothing
        ' The three clicks on メンバー入力 use the three member_set handlers below, in order. count is
        ' read after the first save, so it must already show the three members.
        ExpectTeamSet(Sub(t)
                          Assert.Equal("メンバー入力", t.btnMember.Text)
                          t.btnMember.PerformClick()
                          count = t.grdTeamList(7, 0).Value
                          t.btnMember.PerformClick()
                          t.btnMember.PerformClick()
                      End Sub)
        ' Saving asks 確認, which the first Ui.Answer accepts. The rows get seq 0, 1 and 2 in entry
        ' order.
        Ui.Expect(Of member_set)(Sub(m)
                                     Assert.Equal("青葉クラブ", m.txtTeamName.Text)
                                     AddMember(m.grdTeamMemberList, "山田", "男", 20, True, "2")
                                     AddMember(m.grdTeamMemberList, "佐藤", "女", 19, True, "1")
                                     AddMember(m.grdTeamMemberList, "鈴木", "男", 18, False, Nothing)
                                     m.OK_Button.PerformClick()
                                 End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Expect(Of member_set)(Sub(m)
                                     Dim g As DataGridView = m.grdTeamMemberList
                                     ' Rows.Count - 1 leaves out the grid's empty new row. Each
                                     ' entry is sex/runner/leg as the reopened form shows it.
                                     shown = String.Join(" ", Enumerable.Range(0, g.Rows.Count - 1).Select(Function(i) g(1, i).FormattedValue & "/" & g(4, i).FormattedValue & "/" & g(5, i).FormattedValue))
                                     m.Cancel_Button.PerformClick()
                                 End Sub)
        ' A row replaced by one with only a name keeps the row count; キャンセル asks before discarding it.
        Ui.Expect(Of member_set)(Sub(m)
                                     m.grdTeamMemberList.Rows.RemoveAt(2)
                                     m.grdTeamMemberList(0, m.grdTeamMemberList.Rows.Add()).Value = "高橋"
                                     m.Cancel_Button.PerformClick()
                                 End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnTeam.PerformClick())
        ' 男 and 女 are saved as 0 and 1, and the non-runner's kukan_no is saved as -1. 高橋 is absent
        ' because the second 確認 confirmed discarding the edit.
        Assert.Equal({"1,7,0,山田,0,20,2,True,2", "1,7,1,佐藤,1,19,2,True,1", "1,7,2,鈴木,0,18,2,False,-1"},
                     Query("SELECT bumon_no, team_id, seq, name, sex, age, gakunen, player_flg, kukan_no FROM チーム詳細テーブル ORDER BY seq"))
        Assert.Equal("3", Convert.ToString(count))
        ' The non-runner's leg cell is shown as a single space.
        Assert.Equal("男/True/2 女/True/1 男/False/ ", shown)
    End Sub

    <Fact>
    Public Sub MemberSetRefusesMissingNameBadAgeRunnerWithoutLegAndSharedLeg()
        Team()
        Start()
        Register()
        ExpectTeamSet(Sub(t) t.btnMember.PerformClick())
        Ui.Expect(Of member_set)(Sub(m)
                                     Dim g As DataGridView = m.grdTeamMemberList
                                     ' Each OK meets one fault in turn: no name, the age '二十' that
                                     ' is not a number, a ticked runner with no leg, and then two
                                     ' runners on leg 1. Each fault shows a 注意 box, answered by
                                     ' the four queued OKs.
                                     AddMember(g, Nothing, "男", 20, False, Nothing)
                                     m.OK_Button.PerformClick()
                                     g(0, 0).Value = "山田"
                                     g(2, 0).Value = "二十"
                                     m.OK_Button.PerformClick()
                                     g(2, 0).Value = 20
                                     g(4, 0).Value = True
                                     m.OK_Button.PerformClick()
                                     DivisionTests.Choose(g, 5, 0, "1")
                                     AddMember(g, "佐藤", "女", 19, True, "1")
                                     m.OK_Button.PerformClick()
                                     ' The new row's runner box is not ticked, so its leg cell
                                     ' must refuse to enter edit mode.
                                     g.CurrentCell = g(5, g.NewRowIndex)
                                     g.BeginEdit(False)
                                     Assert.False(g.IsCurrentCellInEditMode, "leg of a row whose runner box is not ticked")
                                     m.Close()
                                 End Sub)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Run(Sub() Menu.btnTeam.PerformClick())
        Assert.Equal({"注意: 氏名が入力されていません。", "注意: 年齢を数値に直してください。",
                      "注意: 区間が設定されていません。", "注意: 区間が重複しています。"},
                     Ui.Messages.GetRange(0, 4))
        ' m.Close leaves without a successful save, so the table stays empty.
        Assert.Equal({"0"}, Query("SELECT COUNT(*) FROM チーム詳細テーブル"))
    End Sub

    <Fact>
    Public Sub MemberSetStaysOpenWhenTheSaveFails()
        Team()
        ' The trigger aborts every insert into チーム詳細テーブル, so the save fails after 確認 and shows an
        ' エラー box.
        Sql("CREATE TRIGGER 追加拒否 BEFORE INSERT ON チーム詳細テーブル BEGIN SELECT RAISE(ABORT, '拒否'); END")
        Start()
        Register()
        ' result starts as OK, so the check below passes only if the handler ran and read None,
        ' which shows that OK did not close the form.
        Dim result As DialogResult = DialogResult.OK
        ExpectTeamSet(Sub(t) t.btnMember.PerformClick())
        Ui.Expect(Of member_set)(Sub(m)
                                     AddMember(m.grdTeamMemberList, "山田", "男", 20, False, Nothing)
                                     m.OK_Button.PerformClick()
                                     result = m.DialogResult
                                     m.Close()
                                 End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Answer("エラー", DialogResult.OK)
        Ui.Run(Sub() Menu.btnTeam.PerformClick())
        Assert.Equal(DialogResult.None, result)
    End Sub

    <Fact>
    Public Sub RegularChgSavesAOneLegDivisionAndClosesWhenTheDivisionIsGone()
        Editions()
        ' Course 2 has a single point and division 2 uses it. Team 8's only member, 山田, is not yet
        ' a runner (player_flg 0, kukan_no -1).
        Sql("INSERT INTO 区間テーブル VALUES (1, 10, 2, 1)",
            "INSERT INTO 区間詳細テーブル VALUES (1, 10, 2, 1)",
            "INSERT INTO 部門テーブル VALUES (1, 10, 2, '短距離', 2)",
            "INSERT INTO チームテーブル VALUES (1, 10, 8, '若葉', 2, 201, 1, '代表', '係')",
            "INSERT INTO チーム詳細テーブル VALUES (1, 10, 2, 8, 0, '山田', 0, 20, 2, 0, -1, ' ')")
        Start()
        Register()
        Ui.Expect(Of team_set)(Sub(t)
                                   ' With members present, the button opens Regular_Chg, handled
                                   ' below. The second click comes after the division is gone, and
                                   ' it must only show the 注意 box, because just one Regular_Chg
                                   ' handler is queued.
                                   t.btnMember.PerformClick()
                                   ' The division is deleted elsewhere while the team is still listed.
                                   FP_SetSQL1("DELETE FROM 部門テーブル", "test", "test")
                                   t.btnMember.PerformClick()
                                   t.Cancel_Button.PerformClick()
                               End Sub)
        Ui.Expect(Of Regular_Chg)(Sub(r)
                                      DivisionTests.Choose(r.grdKukanList, 3, 0, "山田")
                                      r.OK_Button.PerformClick()
                                  End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Run(Sub() Menu.btnSensyu.PerformClick())
        ' Exactly two messages appear: the save confirmation and the missing-division notice.
        Assert.Equal({"確認: 選手変更設定を登録して宜しいですか。", "注意: 部門が設定されていません。"}, Ui.Messages)
        ' Choosing 山田 for the single leg makes him a runner on kukan_no 1.
        Assert.Equal({"0,True,1"}, Query("SELECT seq, player_flg, kukan_no FROM チーム詳細テーブル"))
    End Sub

    <Fact>
    Public Sub RegularChgMovesRunnersBetweenLegsAfterRefusingADuplicate()
        Team()
        ' Legs 1 to 3 are run by 山田, 佐藤 and 鈴木, and 田中 (seq 3) does not run.
        Sql("INSERT INTO チーム詳細テーブル VALUES (1, 10, 1, 7, 0, '山田', 0, 20, 2, 1, 1, ' ')",
            "INSERT INTO チーム詳細テーブル VALUES (1, 10, 1, 7, 1, '佐藤', 0, 20, 2, 1, 2, ' ')",
            "INSERT INTO チーム詳細テーブル VALUES (1, 10, 1, 7, 2, '鈴木', 0, 20, 2, 1, 3, ' ')",
            "INSERT INTO チーム詳細テーブル VALUES (1, 10, 1, 7, 3, '田中', 0, 20, 2, 0, -1, ' ')")
        Start()
        Register()
        ExpectTeamSet(Sub(t)
                          Assert.Equal("選手変更", t.btnMember.Text)
                          t.btnMember.PerformClick()
                      End Sub)
        Dim legs As String = Nothing
        Ui.Expect(Of Regular_Chg)(Sub(r)
                                      Dim g As DataGridView = r.grdKukanList
                                      legs = String.Join(" ", Enumerable.Range(0, g.Rows.Count).Select(Function(i) g(0, i).Value & ":" & g(3, i).FormattedValue))
                                      ' Putting 佐藤 on leg 1 while he still holds leg 2 is refused
                                      ' with 注意. The next choices give leg 1 to 佐藤, leg 2 to 山田
                                      ' and leg 3 to 田中, and the save is confirmed.
                                      DivisionTests.Choose(g, 3, 0, "佐藤")
                                      r.OK_Button.PerformClick()
                                      DivisionTests.Choose(g, 3, 1, "山田")
                                      DivisionTests.Choose(g, 3, 2, "田中")
                                      r.OK_Button.PerformClick()
                                  End Sub)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnSensyu.PerformClick())
        Assert.Equal("1:山田 2:佐藤 3:鈴木", legs)
        Assert.Equal("注意: 選手が重複しています。", Ui.Messages(0))
        ' 鈴木 loses his leg and is saved as a non-runner with kukan_no -1, while 田中 takes leg 3.
        Assert.Equal({"0,True,2", "1,True,1", "2,False,-1", "3,True,3"},
                     Query("SELECT seq, player_flg, kukan_no FROM チーム詳細テーブル ORDER BY seq"))
    End Sub

    ''' <summary>Queues kekka_select → 記録入力 → kekka_set, where act runs before both are closed.</summary>
    Private Sub ExpectKekkaSet(act As Action(Of kekka_set))
        ' kekka_set opens from kekka_select's 記録入力 button, and kekka_select is cancelled after
        ' kekka_set closes, so the two handlers are queued in that order.
        Ui.Expect(Of kekka_select)(Sub(s)
                                       s.btnKiroku.PerformClick()
                                       s.Cancel_Button.PerformClick()
                                   End Sub)
        Ui.Expect(Of kekka_set)(Sub(k)
                                    act(k)
                                    k.Cancel_Button.PerformClick()
                                End Sub)
    End Sub

    ''' <summary>Queues starttime_edit with these digits typed and OK pressed.</summary>
    Private Sub ExpectStartTime(digits As String, opened As List(Of String))
        Ui.Expect(Of starttime_edit)(Sub(s)
                                         ' opened records the time the form shows before anything
                                         ' is typed. The digits are typed with no separators.
                                         opened.Add(s.txtStartSwTime.Text)
                                         s.txtStartSwTime.Text = digits
                                         s.OK_Button.PerformClick()
                                     End Sub)
    End Sub

    <Fact>
    Public Sub StartTimesAreSavedAsDayFractionsAndShownInKekkaSet()
        Editions()
        ' With both start times cleared, each starttime_edit must open showing 0時00分00秒.
        Sql("UPDATE 大会テーブル SET start_sw_time = NULL, start_taikai_time = NULL")
        Start()
        Register()
        Dim shown As String = Nothing
        Dim opened As New List(Of String)
        ExpectKekkaSet(Sub(k)
                           ' btnSettei uses the first ExpectStartTime (start_sw_time) and
                           ' btnSettei2 uses the second (start_taikai_time). Each save is followed
                           ' by a 確認 answer.
                           k.btnSettei.PerformClick()
                           k.btnSettei2.PerformClick()
                           shown = k.txtStartSWTime.Text & "/" & k.txtTaikaiStartTime.Text
                       End Sub)
        ExpectStartTime("90000", opened)
        Ui.Answer("確認", DialogResult.OK)
        ExpectStartTime("103000", opened)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnKiroku.PerformClick())
        Assert.Equal("09時00分00秒/10時30分00秒", shown)
        Assert.Equal({"0時00分00秒", "0時00分00秒"}, opened)
        Assert.Equal({"確認: 登録して宜しいですか。", "確認: 登録して宜しいですか。"}, Ui.Messages)
        ' '90000' becomes 9:00:00, which is 9/24 = 0.375 of a day. '103000' becomes 10:30:00,
        ' which is 10.5/24 = 0.4375.
        Assert.Equal({"0.375,0.4375"},
                     Query("SELECT start_sw_time, start_taikai_time FROM 大会テーブル WHERE taikai_id = 1"))
    End Sub

    <Fact>
    Public Sub StartTimeOutOfRangeIsRefused()
        Editions()
        Start()
        Register()
        ExpectKekkaSet(Sub(k) k.btnSettei2.PerformClick())
        Ui.Expect(Of starttime_edit)(Sub(s)
                                         s.txtStartSwTime.Focus()
                                         ' '096100' has 61 minutes, so the box's Leave handler
                                         ' clears it.
                                         s.txtStartSwTime.Text = "096100"
                                         ' Focus moves to OK as a click on it moves it, and the box's Leave runs.
                                         s.OK_Button.Focus()
                                         Assert.Equal("", s.txtStartSwTime.Text)
                                         s.OK_Button.PerformClick()
                                         s.Close()
                                     End Sub)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Run(Sub() Menu.btnKiroku.PerformClick())
        ' OK on the emptied box gives this 注意 notice, with its text ending in 。。.
        Assert.Equal("注意: 時刻を入力してください。。", Ui.Messages(0))
        ' Nothing is saved, so both times stay at the 0 they had after Editions.
        Assert.Equal({"0,0"}, Query("SELECT start_sw_time, start_taikai_time FROM 大会テーブル WHERE taikai_id = 1"))
    End Sub
End Class
