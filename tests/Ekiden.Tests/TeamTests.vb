Imports Ekiden

''' <summary>部門設定 (bumon_dtl_set), opened from the main menu on the first edition.</summary>
Public Class DivisionTests
    Inherits Meet

    <Fact>
    Public Sub SavesTheDivisionsOfTheGridAndListsThemAgain()
        Editions()
        ' Adds course 2 with 5 points, so the course combo offers 3 (course 1) and 5 (course 2).
        Sql("INSERT INTO 区間テーブル VALUES (1, 10, 2, 5)")
        Start()
        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        Assert.False(f.OK_Button.Enabled, "OK without the product key")
                                        f.Cancel_Button.PerformClick()
                                    End Sub)
        Ui.Run(Sub() Menu.btnBumon.PerformClick())
        Register()

        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        Assert.True(f.OK_Button.Enabled)
                                        ' Rows are entered out of order; the query below shows
                                        ' them stored by bumon_no.
                                        f.grdBumonList.Rows.Add(2, "中学")
                                        f.grdBumonList.Rows.Add(1, "一般")
                                        ' The course column shows point counts, so "3" picks
                                        ' course 1 for both rows.
                                        Choose(f.grdBumonList, 2, 0, "3")
                                        Choose(f.grdBumonList, 2, 1, "3")
                                        f.OK_Button.PerformClick()
                                    End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnBumon.PerformClick())
        Assert.Equal({"1,10,1,一般,1", "1,10,2,中学,1"},
                     Query("SELECT taikai_id, kaisu, bumon_no, bumon_name, kukan_id FROM 部門テーブル ORDER BY bumon_no"))

        ' The course column shows each course's number of points (kukan_su) and keeps its kukan_id.
        Dim listed As New List(Of String)
        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        listed.AddRange(ShownDivisions(f.grdBumonList))
                                        ' Choosing 5 moves 中学 to course 2; the reopened grid and
                                        ' the table both show kukan_id 2.
                                        Choose(f.grdBumonList, 2, 1, "5")
                                        f.OK_Button.PerformClick()
                                    End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnBumon.PerformClick())
        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        listed.AddRange(ShownDivisions(f.grdBumonList))
                                        f.Cancel_Button.PerformClick()
                                    End Sub)
        Ui.Run(Sub() Menu.btnBumon.PerformClick())
        Assert.Equal({"1|一般|1|3", "2|中学|1|3", "1|一般|1|3", "2|中学|2|5"}, listed)
        Assert.Equal({"1,1", "2,2"}, Query("SELECT bumon_no, kukan_id FROM 部門テーブル ORDER BY bumon_no"))
    End Sub

    ''' <summary>Each filled row of 部門設定's grid: number, name, kukan_id and the course's shown number of points.</summary>
    Private Shared Function ShownDivisions(grid As DataGridView) As List(Of String)
        Dim rows As New List(Of String)
        For i As Integer = 0 To grid.Rows.Count - 2
            ' Value of column 2 is kukan_id, while FormattedValue is the shown point count, so
            ' both appear.
            rows.Add(Cells(grid, i, 0, 2) & "|" & Convert.ToString(grid(2, i).FormattedValue))
        Next
        Return rows
    End Function

    <Fact>
    Public Sub RefusesAMissingNonNumericOrDuplicateNumberAndWritesNothing()
        Editions()
        Sql("INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)")
        Start()
        Register()
        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        Dim grid As DataGridView = f.grdBumonList
                                        ' A row with no number is refused first; then "二" (not
                                        ' numeric) and then 1 (already used) are refused, one 注意
                                        ' box each.
                                        grid.Rows.Add(Nothing, "中学")
                                        Choose(grid, 2, 1, "3")
                                        f.OK_Button.PerformClick()
                                        grid(0, 1).Value = "二"
                                        f.OK_Button.PerformClick()
                                        grid(0, 1).Value = "1"
                                        f.OK_Button.PerformClick()
                                        ' The saved row replaced by one with no number: キャンセル still asks.
                                        grid(0, 1).Value = Nothing
                                        ' Leaving only an unsaved, numberless row still counts as
                                        ' a change, so Cancel asks 確認.
                                        grid.Rows.RemoveAt(0)
                                        f.Cancel_Button.PerformClick()
                                    End Sub)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnBumon.PerformClick())

        Assert.Equal({"注意: 部門№が入力されていません。", "注意: 部門№を数値に直してください。", "注意: 部門№が重複しています。"},
                     Ui.Messages.FindAll(Function(m) m.StartsWith("注意")))
        Assert.Equal({"1,一般,1"}, Query("SELECT bumon_no, bumon_name, kukan_id FROM 部門テーブル"))
        ' Pins the rule that an empty cell is not numeric, which the first refusal depends on.
        Assert.False(Validation.IsNumeric(CObj(Nothing)), "an empty cell's value is not a number")
    End Sub

    ''' <summary>
    ''' Chooses the entry shown as text in a combo cell as a user does: the cell is made current and edited,
    ''' the entry is picked in the grid's editing combo, and the edit is ended.
    ''' </summary>
    Friend Shared Sub Choose(grid As DataGridView, column As Integer, row As Integer, shown As String)
        grid.CurrentCell = grid(column, row)
        grid.BeginEdit(False)
        ' Without edit mode EditingControl is Nothing, and the selection below would throw instead
        ' of giving this message.
        Assert.True(grid.IsCurrentCellInEditMode, "edit of combo cell " & column & "," & row)
        Dim combo As ComboBox = DirectCast(grid.EditingControl, ComboBox)
        ' FindStringExact returns −1 for an entry that is not shown, which leaves nothing
        ' selected.
        combo.SelectedIndex = combo.FindStringExact(shown)
        ' EndEdit commits the picked entry to the cell and returns False if the commit fails.
        Assert.True(grid.EndEdit(), "end of edit of combo cell " & column & "," & row)
    End Sub

    ''' <summary>Cells first..last of a grid row, joined with "|".</summary>
    Friend Shared Function Cells(grid As DataGridView, row As Integer, first As Integer, last As Integer) As String
        Dim values As New List(Of String)
        For c As Integer = first To last
            ' Convert.ToString turns Nothing or DBNull into "", so empty cells join as empty
            ' fields.
            values.Add(Convert.ToString(grid(c, row).Value))
        Next
        Return String.Join("|", values)
    End Function
End Class

''' <summary>チーム設定 (team_set) and its add/change dialog (team_edit), on the first edition.</summary>
Public Class TeamTests
    Inherits Meet

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with two divisions on course
    ''' 1 and the key registered.
    ''' </summary>
    Public Sub New()
        Editions()
        Sql("INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)",
            "INSERT INTO 部門テーブル VALUES (1, 10, 2, '中学', 1)")
        Start()
        Register()
    End Sub

    <Fact>
    Public Sub AddsTwoTeamsAndMovesOneWithItsMembersToAnotherDivision()
        ' A member of the team that the first add will make (team_id 1, division 1).
        Sql("INSERT INTO チーム詳細テーブル (taikai_id, kaisu, bumon_no, team_id, seq, name) VALUES (1, 10, 1, 1, 1, '山田')")
        Dim listed As New List(Of String)
        Ui.Expect(Of team_set)(Sub(f)
                                   ' Each btnAdd opens team_edit and takes the next queued
                                   ' handler; the row count confirms each save before the next
                                   ' add.
                                   f.btnAdd.PerformClick()
                                   Assert.Equal(1, f.grdTeamList.Rows.Count)
                                   f.btnAdd.PerformClick()
                                   Assert.Equal(2, f.grdTeamList.Rows.Count)
                                   ' Selects 北チーム; btnChg opens the third team_edit, whose assert
                                   ' shows the stored values.
                                   f.grdTeamList.CurrentCell = f.grdTeamList(1, 0)
                                   f.btnChg.PerformClick()
                                   ' The team grid has no new-row placeholder, so all rows are
                                   ' read.
                                   For i As Integer = 0 To f.grdTeamList.Rows.Count - 1
                                       listed.Add(DivisionTests.Cells(f.grdTeamList, i, 0, 7))
                                   Next
                                   f.Cancel_Button.PerformClick()
                               End Sub)
        Ui.Expect(Of team_edit)(Sub(f) Fill(f, "北チーム", 1, "11", 1))
        Ui.Answer("確認", DialogResult.OK)
        Ui.Expect(Of team_edit)(Sub(f) Fill(f, "南チーム", 1, "12", 2))
        Ui.Answer("確認", DialogResult.OK)
        Ui.Expect(Of team_edit)(Sub(f)
                                    Assert.Equal("北チーム/1/11", f.txtTeamName.Text & "/" & f.cmbBumon.SelectedValue & "/" & f.txtNumber.Text)
                                    f.txtNumber.Text = "30"
                                    ' Moving the team to division 2 also moves its members
                                    ' (bumon_no 2 below).
                                    f.cmbBumon.SelectedValue = 2
                                    f.OK_Button.PerformClick()
                                End Sub)
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnTeam.PerformClick())

        ' Columns 0–7 after the change: id, name, bumon_no, division name, bib, school id, school
        ' name and the last value as shown.
        Assert.Equal({"1|北チーム|2|中学|30|1|第一中学校|1", "2|南チーム|1|一般|12|2|第二中学校|0"}, listed)
        Assert.Equal({"1,北チーム,2,30,1", "2,南チーム,1,12,2"},
                     Query("SELECT team_id, team_name, bumon_no, number, school_id FROM チームテーブル ORDER BY team_id"))
        Assert.Equal({"2,1,山田"}, Query("SELECT bumon_no, team_id, name FROM チーム詳細テーブル"))
    End Sub

    <Fact>
    Public Sub RefusesADuplicateBibOrEmptyNameAndDeletesATeamWithItsMembers()
        Sql("INSERT INTO チームテーブル (taikai_id, kaisu, team_id, team_name, bumon_no, number, school_id) VALUES (1, 10, 1, '北チーム', 1, 11, 1)",
            "INSERT INTO チームテーブル (taikai_id, kaisu, team_id, team_name, bumon_no, number, school_id) VALUES (1, 10, 2, '南チーム', 2, 12, 2)",
            "INSERT INTO チーム詳細テーブル (taikai_id, kaisu, bumon_no, team_id, seq, name) VALUES (1, 10, 1, 1, 1, '山田')",
            "INSERT INTO チーム詳細テーブル (taikai_id, kaisu, bumon_no, team_id, seq, name) VALUES (1, 10, 2, 2, 1, '佐藤')")
        Dim left As String = Nothing
        Ui.Expect(Of team_set)(Sub(f)
                                   Assert.Equal(2, f.grdTeamList.Rows.Count)
                                   ' The add dialog (handled at 528) is refused twice and then
                                   ' closed, leaving two teams before the delete.
                                   f.btnAdd.PerformClick()
                                   f.grdTeamList.CurrentCell = f.grdTeamList(1, 0)
                                   Assert.True(f.btnDel.Enabled)
                                   f.btnDel.PerformClick()
                                   left = DivisionTests.Cells(f.grdTeamList, 0, 0, 1) & " of " & f.grdTeamList.Rows.Count
                                   f.Cancel_Button.PerformClick()
                               End Sub)
        Ui.Expect(Of team_edit)(Sub(f)
                                    ' Bib 11 is already 北チーム's, so Fill's OK draws the first 注意.
                                    Fill(f, "西チーム", 1, "11", 1)
                                    f.txtTeamName.Text = ""
                                    ' Fixing the bib while clearing the name leaves the empty name
                                    ' as the only reason for the second 注意.
                                    f.txtNumber.Text = "13"
                                    f.OK_Button.PerformClick()
                                    ' Setting DialogResult closes the modal dialog without saving.
                                    f.DialogResult = DialogResult.Cancel
                                End Sub)
        Ui.Answer("注意", DialogResult.OK)
        Ui.Answer("注意", DialogResult.OK)
        ' The 確認 box belongs to the delete, which comes after the two refusals.
        Ui.Answer("確認", DialogResult.OK)
        Ui.Run(Sub() Menu.btnTeam.PerformClick())

        Assert.Equal({"注意: ゼッケンが重複しています。", "注意: チーム名が入力されていません。"},
                     Ui.Messages.FindAll(Function(m) m.StartsWith("注意")))
        ' After deleting row 0, the only row left is 南チーム.
        Assert.Equal("2|南チーム of 1", left)
        Assert.Equal({"2,南チーム"}, Query("SELECT team_id, team_name FROM チームテーブル"))
        ' The deleted team's member row is gone, and 南チーム's remains.
        Assert.Equal({"2,佐藤"}, Query("SELECT team_id, name FROM チーム詳細テーブル"))
    End Sub

    ''' <summary>Fills team_edit and clicks OK.</summary>
    Private Shared Sub Fill(f As team_edit, name As String, bumon As Integer, number As String, school As Integer)
        f.txtTeamName.Text = name
        ' Combos are set by SelectedValue, i.e. by division and school id, not by the shown text.
        f.cmbBumon.SelectedValue = bumon
        f.txtNumber.Text = number
        f.cmbSchool.SelectedValue = school
        f.OK_Button.PerformClick()
    End Sub
End Class
