Imports System.Linq
Imports System.Text
Imports Ekiden

Public Class RecordTests
    Inherits Meet

    <Fact>
    Public Sub TimesEarlyStartAndWithdrawalAreStoredShownAgainAndListed()
        Seed()
        ' Times are typed as mmss digits, e.g. "1540" for 15:40; each save is confirmed with 確認.
        Write(1, 1, "", {"101", "1540"}, {"102", "1605"}, {"103", "1522"})
        Write(1, 2, "", {"101", "3310"}, {"102", "3245"}, {"103", "3400"})
        ' Mode 2 at point 2: the early start time is typed as hhmmss ("93000" is 9:30:00) with bib
        ' 103 and no time.
        Write(2, 2, "93000", {"103"})
        Write(3, 3, "", {"102"})

        ' Read returns bib/time/point per row, so each reopened time comes back as hh時mm分ss秒.
        Assert.Equal("101/00時15分40秒/1 102/00時16分05秒/1 103/00時15分22秒/1", Read(1, 1))
        Assert.Equal("101/00時33分10秒/2 102/00時32分45秒/2 103/00時34分00秒/2", Read(1, 2))
        ' The early start form shows its time first, then 103 with an empty time.
        Assert.Equal("09時30分00秒 103//2", Read(2, 2))
        Assert.Equal("102//3", Read(3, 3))
        Assert.Equal({"101", "102", "103"}, Query("SELECT number FROM 結果テーブル WHERE kukan_id = 1 AND kukan_no = 1 ORDER BY number"))
        Dim record As String = Query("SELECT record FROM 結果テーブル WHERE kukan_no = 1 AND number = 101").Single()
        ' The record is stored as a fraction of a day: 0:15:40 is 940 s / 86400 ≈ 0.010880,
        ' compared to 9 decimals.
        Assert.Equal(New TimeSpan(0, 15, 40).TotalDays, CDbl(record), 9)
        Assert.Equal(New TimeSpan(9, 30, 0).TotalDays, CDbl(Query("SELECT kuriage_time FROM 繰上テーブル WHERE kukan_no = 2").Single()), 9)
        ' Fields are taikai_id 1, kaisu 10, kukan_id 1, point 2, bib 103.
        Assert.Equal({"1,10,1,2,103"}, Query("SELECT * FROM 繰上選手テーブル"))
        Assert.Equal({"1,10,1,3,102"}, Query("SELECT * FROM 棄権選手テーブル"))

        Ui.Expect(Of kekka_output)(Sub(f)
                                       f.btnChkInput.PerformClick()
                                       f.Cancel_Button.PerformClick()
                                   End Sub)
        Ui.Run(Sub() Menu.btnKekka.PerformClick())
        ' Read from Folder; only the times are listed, ordered by point and then by record (103's
        ' 0:15:22 before 101's 0:15:40), with no early start or withdrawal.
        Dim lines As String() = File.ReadAllLines(Path.Combine(Folder, "Check_List.csv"), Encoding.Default)
        Assert.Equal({"TITLE"",""市民駅伝"",""10"",""入力記録確認表",
                      "DETAIL"",""3"",""1"",""103"",""0:15:22",
                      "DETAIL"",""3"",""1"",""101"",""0:15:40",
                      "DETAIL"",""3"",""1"",""102"",""0:16:05",
                      "DETAIL"",""3"",""2"",""102"",""0:32:45",
                      "DETAIL"",""3"",""2"",""101"",""0:33:10",
                      "DETAIL"",""3"",""2"",""103"",""0:34:00",
                      "END"}, lines)
        Assert.Equal({"excel.exe ChkList_base.xls"}, ExcelLog(1))
    End Sub

    <Fact>
    Public Sub UnknownOrRepeatedBibsAndMissingTimesAreRefused()
        Seed()
        ' Three saves are refused in turn (unknown bib 999, bib 101 twice, 102 with no time), each
        ' answered at its 注意 box, then Cancel closes without saving.
        Open(1, 1, Sub(f)
                       f.grdKekkaList.Rows.Add("999", "1540")
                       f.OK_Button.PerformClick()
                       f.grdKekkaList.Rows.Clear()
                       f.grdKekkaList.Rows.Add("101", "1540")
                       f.grdKekkaList.Rows.Add("101", "1600")
                       f.OK_Button.PerformClick()
                       f.grdKekkaList.Rows.Clear()
                       f.grdKekkaList.Rows.Add("101", "1540")
                       f.grdKekkaList.Rows.Add("102", "")
                       f.OK_Button.PerformClick()
                       f.grdKekkaList.Rows.Clear()
                       f.Cancel_Button.PerformClick()
                   End Sub, "注意", "注意", "注意")
        ' An out-of-range early start time (9:61:00) is refused when the box is left for OK, with no runner listed.
        Open(2, 2, Sub(f)
                       ' The focus moves in, then the text changes, then the focus moves out to
                       ' OK, so the check on leaving the box runs before the click.
                       f.txtKuriageTime.Focus()
                       f.txtKuriageTime.Text = "096100"
                       f.OK_Button.Focus()
                       f.OK_Button.PerformClick()
                       f.Cancel_Button.PerformClick()
                   End Sub, "注意")
        Assert.Equal({"注意: ゼッケンが登録されていません。", "注意: ゼッケンが重複しています。", "注意: 記録を入力してください。",
                      "注意: 繰上時刻を入力してください。"},
                     Ui.Messages.Where(Function(m) m.StartsWith("注意")))
        ' None of the refused saves wrote a row.
        Assert.Empty(Query("SELECT * FROM 結果テーブル"))
        Assert.Empty(Query("SELECT * FROM 繰上テーブル"))
    End Sub

    ''' <summary>Edition 1/10 with one division on course 1, three teams with bibs 101-103, the key registered.</summary>
    Private Sub Seed()
        Editions()
        Sql("INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)",
            "INSERT INTO チームテーブル VALUES (1, 10, 1, 'Aチーム', 1, 101, 1, '代表A', '係A')",
            "INSERT INTO チームテーブル VALUES (1, 10, 2, 'Bチーム', 1, 102, 1, '代表B', '係B')",
            "INSERT INTO チームテーブル VALUES (1, 10, 3, 'Cチーム', 1, 103, 2, '代表C', '係C')")
        Start()
        ' Saving forms need the key; the division test shows OK disabled before Register.
        Register()
    End Sub

    ''' <summary>記録入力 in mode 1 (times), 2 (early starts) or 3 (withdrawals) at a point of course 1; act handles kekka_edit, answering message boxes of these captions with OK.</summary>
    Private Sub Open(mode As Integer, point As Integer, act As Action(Of kekka_edit), ParamArray answers() As String)
        Ui.Expect(Of kekka_select)(Sub(f)
                                       Dim buttons As Button() = {f.btnKiroku, f.btnKuriage, f.btnKiken}
                                       ' Button index mode−1 gives 1 = 記録, 2 = 繰上, 3 = 棄権; Cancel
                                       ' then closes the selector.
                                       buttons(mode - 1).PerformClick()
                                       f.Cancel_Button.PerformClick()
                                   End Sub)
        Ui.Expect(Of kekka_set)(Sub(f)
                                    f.cmbKukan.SelectedIndex = point - 1
                                    ' Checks that combo index point−1 holds point itself, so the
                                    ' index-based choice picks the right point.
                                    Assert.Equal(point.ToString(), Convert.ToString(f.cmbKukan.SelectedValue))
                                    f.btnSet.PerformClick()
                                    f.OK_Button.PerformClick()
                                    f.Cancel_Button.PerformClick()
                                End Sub)
        Ui.Expect(act)
        ' One OK answer is queued per caption, in the order the boxes are expected.
        For Each caption As String In answers
            Ui.Answer(caption, DialogResult.OK)
        Next
        Ui.Run(Sub()
                   ' The first edition row must be current before 記録入力 is opened.
                   Menu.GrdTailaiList.CurrentCell = Menu.GrdTailaiList(0, 0)
                   Menu.btnKiroku.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Enters rows of bib (and time in mode 1) and the early start time, and saves them.</summary>
    Private Sub Write(mode As Integer, point As Integer, kuriage As String, ParamArray rows()() As String)
        Open(mode, point, Sub(f)
                              For Each row As String() In rows
                                  f.grdKekkaList.Rows.Add(row)
                              Next
                              f.txtKuriageTime.Text = kuriage
                              f.OK_Button.PerformClick()
                          End Sub, "確認")
    End Sub

    ''' <summary>What kekka_edit shows on opening: the early start time (mode 2) and rows "bib/time/point".</summary>
    Private Function Read(mode As Integer, point As Integer) As String
        Dim shown As New List(Of String)
        Open(mode, point, Sub(f)
                              If mode = 2 Then shown.Add(f.txtKuriageTime.Text)
                              ' Rows.Count−2 skips the grid's trailing new-row placeholder.
                              For i As Integer = 0 To f.grdKekkaList.Rows.Count - 2
                                  shown.Add(f.grdKekkaList(0, i).Value & "/" & f.grdKekkaList(1, i).Value & "/" & f.grdKekkaList(2, i).Value)
                              Next
                              f.Cancel_Button.PerformClick()
                          End Sub)
        Return String.Join(" ", shown)
    End Function
End Class
