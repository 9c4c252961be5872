Imports System.Text
Imports Ekiden

''' <summary>
''' 結果出力 on a meet with two divisions on one three-point course: the stopwatch starts at 9:00:00 and the
''' race at 9:00:30, so each split is the record less 0:00:30. Team 201 starts early at point 2 (0:34:00)
''' and team 202 withdraws at point 3. The expected laps, splits and places are worked out by hand.
''' </summary>
Public Class OutputTests
    Inherits Meet

    ''' <summary>
    ''' Each team row carries bumon, bib and school id; each member row uses seq leg−1, the name
    ''' Name&amp;leg and the values leg−1, 14+leg and leg. The expected team list shows 14+leg
    ''' (15–17) only for team B, whose school is 0, and leg (1–3) for the others.
    ''' </summary>
    Private Sub Results()
        Editions()
        Dim rows As New List(Of String) From {
            "UPDATE 大会テーブル SET start_sw_time = '9:00:00', start_taikai_time = '9:00:30' WHERE taikai_id = 1",
            "INSERT INTO 学校マスタ VALUES (0, '一般', 0)",
            "INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)",
            "INSERT INTO 部門テーブル VALUES (1, 10, 2, '高校', 1)",
            "INSERT INTO 繰上テーブル VALUES (1, 10, 1, 2, '0:34:00')",
            "INSERT INTO 繰上選手テーブル VALUES (1, 10, 1, 2, 201)",
            "INSERT INTO 棄権選手テーブル VALUES (1, 10, 1, 3, 202)"}
        ' Times are stopwatch records at points 1–3. For B, 0:15:30 gives a first split of
        ' 0:15:00, and 0:31:00−0:15:30 gives a second lap of 0:15:30. D's blank third time stands
        ' for its withdrawal and gets no 結果テーブル row.
        Dim teams = {New With {.Id = 1, .Name = "A", .Bumon = 1, .Bib = 101, .School = 1, .Times = {"0:16:00", "0:32:00", "0:48:00"}},
                     New With {.Id = 2, .Name = "B", .Bumon = 1, .Bib = 102, .School = 0, .Times = {"0:15:30", "0:31:00", "0:47:00"}},
                     New With {.Id = 3, .Name = "C", .Bumon = 2, .Bib = 201, .School = 2, .Times = {"0:17:00", "0:35:00", "0:52:00"}},
                     New With {.Id = 4, .Name = "D", .Bumon = 2, .Bib = 202, .School = 2, .Times = {"0:16:30", "0:33:30", ""}}}
        For Each t In teams
            rows.Add(String.Format("INSERT INTO チームテーブル VALUES (1, 10, {0}, '{1}', {2}, {3}, {4}, '代{1}', '係{1}')", t.Id, t.Name, t.Bumon, t.Bib, t.School))
            For leg As Integer = 1 To 3
                rows.Add(String.Format("INSERT INTO チーム詳細テーブル VALUES (1, 10, {0}, {1}, {2}, '{3}{4}', {5}, {6}, {7}, 1, {4}, ' ')", t.Bumon, t.Id, leg - 1, t.Name, leg, leg - 1, 14 + leg, leg))
                ' Only non-blank times are inserted, so 11 result rows exist (12 less D's third),
                ' which is why the check list below has 11 DETAIL lines.
                If t.Times(leg - 1) <> "" Then rows.Add(String.Format("INSERT INTO 結果テーブル VALUES (1, 10, 1, {0}, {1}, '{2}')", leg, t.Bib, t.Times(leg - 1)))
            Next
        Next
        ' A fourth member for team A (seq 3, name A4) appears in the team list as 補欠 after the
        ' three leg runners, making 一般's largest team four members.
        rows.Add("INSERT INTO チーム詳細テーブル VALUES (1, 10, 1, 1, 3, 'A4', 1, 20, 2, 0, -1, ' ')")
        Sql(rows.ToArray())
    End Sub

    ''' <summary>Queues dlg_bunyusyo answered with 3 places and OK.</summary>
    Private Sub ExpectThreePrizes()
        Ui.Expect(Of dlg_bunyusyo)(Sub(f)
                                       f.txtNyusyo.Text = "3"
                                       f.OK_Button.PerformClick()
                                   End Sub)
    End Sub

    ''' <summary>
    ''' Reads with the system default ANSI code page and turns CRLF into LF, so the expected text
    ''' can be built with vbLf alone.
    ''' </summary>
    Private Function Csv(name As String) As String
        Return File.ReadAllText(name, Encoding.Default).Replace(vbCrLf, vbLf)
    End Function

    <Fact>
    Public Sub WritesTheFiveReports()
        Results()
        Start()
        Dim files As New Dictionary(Of String, String)
        Dim progressLeft As New List(Of Integer)
        ' Records how many prgbD forms are still open right after each click; the assert below
        ' needs zero each time, so every report must close its progress form before the click
        ' returns.
        Dim report = Sub(b As Button)
                         b.PerformClick()
                         progressLeft.Add(Application.OpenForms.OfType(Of prgbD)().Count())
                     End Sub
        ' BU and Kukan both write Ekiden.csv, so each is read straight after its click, before the
        ' next report overwrites it.
        Ui.Expect(Of kekka_output)(Sub(f)
                                       report(f.btnBUList)
                                       files("BU") = Csv("Ekiden.csv")
                                       report(f.btnKukanList)
                                       files("Kukan") = Csv("Ekiden.csv")
                                       report(f.btnMemberList)
                                       ' The award list takes the first queued dlg_bunyusyo (3
                                       ' places, OK), and the check list follows.
                                       report(f.btnNyusyou)
                                       report(f.btnChkInput)
                                       files("Result") = Csv("Result.csv")
                                       ' Result.csv is removed so the next two award clicks can be
                                       ' shown to write nothing. They take the second (Cancel) and
                                       ' third (OK with no number entered) queued dialogs, in that
                                       ' order.
                                       File.Delete("Result.csv")
                                       f.btnNyusyou.PerformClick()
                                       f.btnNyusyou.PerformClick()
                                       f.Cancel_Button.PerformClick()
                                   End Sub)
        ExpectThreePrizes()
        Ui.Expect(Of dlg_bunyusyo)(Sub(f) f.Cancel_Button.PerformClick())
        Ui.Expect(Of dlg_bunyusyo)(Sub(f) f.OK_Button.PerformClick())
        ' None of the handlers above has run yet; this menu click opens kekka_output, whose
        ' handler drives all five reports.
        Ui.Run(Sub() Menu.btnKekka.PerformClick())
        Assert.Equal({0, 0, 0, 0, 0}, progressLeft)

        ' Each team has five DETAIL rows: runners, laps, cumulative times, lap places and
        ' cumulative places. A's third lap 0:48:00−0:32:00 = 0:16:00 ties B's 0:47:00−0:31:00, so
        ' both are lap place 1. C's third lap counts from the early start: 0:52:00−0:34:00 =
        ' 0:18:00, so its total is 0:16:30+0:18:00+0:18:00 = 0:52:30. Withdrawn D has no division
        ' place, a third lap of 0:00:00 and place 0.
        Assert.Equal("TITLE"",""市民駅伝"",""10"",""部門別成績一覧" & vbLf &
            "HEADER"",""一般"",""2"",""3" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""B1"",""B2"",""B3" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""0:15:00"",""0:15:30"",""0:16:00" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""0:15:00"",""0:30:30"",""0:46:30" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""1"",""1"",""1" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""1"",""1"",""1" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""A1"",""A2"",""A3" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""0:15:30"",""0:16:00"",""0:16:00" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""0:15:30"",""0:31:30"",""0:47:30" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""2"",""2"",""1" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""2"",""2"",""2" & vbLf &
            "HEADER"",""高校"",""2"",""3" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""C1"",""C2"",""C3" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""0:16:30"",""0:18:00"",""0:18:00" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""0:16:30"",""0:34:30"",""0:52:30" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""2"",""2"",""1" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""2"",""2"",""1" & vbLf &
            "DETAIL"","""",""202"",""D"",""D1"",""D2"",""D3" & vbLf &
            "DETAIL"","""",""202"",""D"",""0:16:00"",""0:17:00"",""0:00:00" & vbLf &
            "DETAIL"","""",""202"",""D"",""0:16:00"",""0:33:00"",""0:00:00" & vbLf &
            "DETAIL"","""",""202"",""D"",""1"",""1"",""0" & vbLf &
            "DETAIL"","""",""202"",""D"",""1"",""1"",""0" & vbLf &
            "END" & vbLf, files("BU"))
        ' Same rows as the division report, but places are taken across all four teams of the
        ' course. C's second lap of 0:18:00 is the slowest (4). Its third lap and total are 3rd,
        ' because D has no third time.
        Assert.Equal("TITLE"",""市民駅伝"",""10"",""区間別成績一覧" & vbLf &
            "HEADER"",""3区間"",""4"",""3" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""B1"",""B2"",""B3" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""0:15:00"",""0:15:30"",""0:16:00" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""0:15:00"",""0:30:30"",""0:46:30" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""1"",""1"",""1" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""1"",""1"",""1" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""A1"",""A2"",""A3" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""0:15:30"",""0:16:00"",""0:16:00" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""0:15:30"",""0:31:30"",""0:47:30" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""2"",""2"",""1" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""2"",""2"",""2" & vbLf &
            "DETAIL"",""3"",""201"",""C"",""C1"",""C2"",""C3" & vbLf &
            "DETAIL"",""3"",""201"",""C"",""0:16:30"",""0:18:00"",""0:18:00" & vbLf &
            "DETAIL"",""3"",""201"",""C"",""0:16:30"",""0:34:30"",""0:52:30" & vbLf &
            "DETAIL"",""3"",""201"",""C"",""4"",""4"",""3" & vbLf &
            "DETAIL"",""3"",""201"",""C"",""4"",""4"",""3" & vbLf &
            "DETAIL"","""",""202"",""D"",""D1"",""D2"",""D3" & vbLf &
            "DETAIL"","""",""202"",""D"",""0:16:00"",""0:17:00"",""0:00:00" & vbLf &
            "DETAIL"","""",""202"",""D"",""0:16:00"",""0:33:00"",""0:00:00" & vbLf &
            "DETAIL"","""",""202"",""D"",""3"",""3"",""0" & vbLf &
            "DETAIL"","""",""202"",""D"",""3"",""3"",""0" & vbLf &
            "END" & vbLf, files("Kukan"))
        ' School 0 is inserted by Results as 一般, while the names for schools 1 and 2 come from the
        ' data Editions sets up. The header's third number follows the largest team (4 in 一般
        ' because of A4, 3 in 高校).
        Assert.Equal("TITLE"",""市民駅伝"",""10"",""出場チーム一覧" & vbLf &
            "HEADER"",""一般"",""2"",""4" & vbLf &
            "TIAM_HEADER"",""101"",""A"",""第一中学校"",""代A"",""係A"",""1" & vbLf &
            "DETAIL"",""1区"",""A1"",""男"",""1" & vbLf &
            "DETAIL"",""2区"",""A2"",""女"",""2" & vbLf &
            "DETAIL"",""3区"",""A3"",""女"",""3" & vbLf &
            "DETAIL"",""補欠"",""A4"",""女"",""2" & vbLf &
            "TIAM_HEADER"",""102"",""B"",""一般"",""代B"",""係B"",""0" & vbLf &
            "DETAIL"",""1区"",""B1"",""男"",""15" & vbLf &
            "DETAIL"",""2区"",""B2"",""女"",""16" & vbLf &
            "DETAIL"",""3区"",""B3"",""女"",""17" & vbLf &
            "HEADER"",""高校"",""2"",""3" & vbLf &
            "TIAM_HEADER"",""201"",""C"",""第二中学校"",""代C"",""係C"",""2" & vbLf &
            "DETAIL"",""1区"",""C1"",""男"",""1" & vbLf &
            "DETAIL"",""2区"",""C2"",""女"",""2" & vbLf &
            "DETAIL"",""3区"",""C3"",""女"",""3" & vbLf &
            "TIAM_HEADER"",""202"",""D"",""第二中学校"",""代D"",""係D"",""2" & vbLf &
            "DETAIL"",""1区"",""D1"",""男"",""1" & vbLf &
            "DETAIL"",""2区"",""D2"",""女"",""2" & vbLf &
            "DETAIL"",""3区"",""D3"",""女"",""3" & vbLf &
            "END" & vbLf, Csv("Teamlist.csv"))
        ' The division awards for 高校 list only C, since D withdrew. The point awards still rank
        ' D's first two laps, and the tie at 0:16:00 for point 3 in 一般 lists both B and A as 3.
        Assert.Equal("TITLE"",""市民駅伝"",""10"",""入賞一覧" & vbLf &
            "TOTAL"",""1" & vbLf &
            "DETAIL"",""3"",""102"",""B"",""0:46:30" & vbLf &
            "BU"",""2" & vbLf &
            "BMN"",""一般" & vbLf &
            "DETAIL"",""1"",""102"",""B"",""0:46:30" & vbLf &
            "DETAIL"",""2"",""101"",""A"",""0:47:30" & vbLf &
            "BMN"",""高校" & vbLf &
            "DETAIL"",""1"",""201"",""C"",""0:52:30" & vbLf &
            "KUKAN"",""3" & vbLf &
            "BMN"",""一般" & vbLf &
            "DETAIL"",""1"",""B"",""B1"",""0:15:00" & vbLf &
            "DETAIL"",""2"",""B"",""B2"",""0:15:30" & vbLf &
            "DETAIL"",""3"",""B"",""B3"",""0:16:00" & vbLf &
            "DETAIL"",""3"",""A"",""A3"",""0:16:00" & vbLf &
            "BMN"",""高校" & vbLf &
            "DETAIL"",""1"",""D"",""D1"",""0:16:00" & vbLf &
            "DETAIL"",""2"",""D"",""D2"",""0:17:00" & vbLf &
            "DETAIL"",""3"",""C"",""C3"",""0:18:00" & vbLf &
            "END" & vbLf, files("Result"))
        Assert.False(File.Exists("Result.csv"), "Cancel or a blank number wrote Result.csv")
        ' The file ends with LF, so Split leaves a trailing empty element, which is compared as
        ' the last item below.
        Dim check As String() = Csv("Check_List.csv").Split(vbLf)
        ' The first DETAIL is B's 0:15:30, the earliest raw record at point 1; records are listed
        ' unsplit.
        Assert.Equal({"TITLE"",""市民駅伝"",""10"",""入力記録確認表", "DETAIL"",""3"",""1"",""102"",""0:15:30"}, check.Take(2))
        ' The title plus 11 DETAIL lines put index 11 on the last DETAIL: C's raw 0:52:00 at point
        ' 3, followed by END and the empty tail.
        Assert.Equal({"DETAIL"",""3"",""3"",""201"",""0:52:00", "END", ""}, check.Skip(11))
        ' Five launches, one per report in click order; the two division and course reports share
        ' base.xls, and the refused award runs add none.
        Assert.Equal({"excel.exe base.xls", "excel.exe base.xls", "excel.exe teamlist_base.xls", "excel.exe Result_base.xls", "excel.exe ChkList_base.xls"},
                     ExcelLog(5))
    End Sub

    <Fact>
    Public Sub AwardListWritesKukanAndBmnOnceWhenTeamsTieAtTheFirstPoint()
        Results()
        ' Makes A's first record equal B's, so both split 0:15:00 and tie for first at point 1.
        Sql("UPDATE 結果テーブル SET record = '0:15:30' WHERE number = 101 AND kukan_no = 1")
        Start()
        Ui.Expect(Of kekka_output)(Sub(f)
                                       f.btnNyusyou.PerformClick()
                                       f.Cancel_Button.PerformClick()
                                   End Sub)
        ExpectThreePrizes()
        Ui.Run(Sub() Menu.btnKekka.PerformClick())
        Dim lines As List(Of String) = Csv("Result.csv").Split(vbLf).ToList()
        ' Taking eight lines from the first KUKAN line reaches the 高校 BMN line only if KUKAN and
        ' 一般's BMN are each written once with both tied teams under them.
        Dim first As Integer = lines.FindIndex(Function(l) l.StartsWith("KUKAN"))
        Assert.Equal({"KUKAN"",""3", "BMN"",""一般",
                      "DETAIL"",""1"",""B"",""B1"",""0:15:00", "DETAIL"",""1"",""A"",""A1"",""0:15:00",
                      "DETAIL"",""2"",""B"",""B2"",""0:15:30",
                      "DETAIL"",""3"",""B"",""B3"",""0:16:00", "DETAIL"",""3"",""A"",""A3"",""0:16:00",
                      "BMN"",""高校"}, lines.Skip(first).Take(8))
    End Sub

    <Fact>
    Public Sub AReportWhoseParameterTableFailsClosesWithItsFileWritten()
        Editions()
        ' With 出力パラメタ dropped, each report fails after its title line is written.
        Sql("INSERT INTO 部門テーブル VALUES (1, 10, 1, '一般', 1)", "DROP TABLE 出力パラメタ")
        Start()
        Dim files As New List(Of String)
        Dim reports As Func(Of kekka_output, Button)() = {Function(f) f.btnBUList, Function(f) f.btnKukanList, Function(f) f.btnNyusyou}
        For Each report As Func(Of kekka_output, Button) In reports
            Ui.Expect(Of kekka_output)(Sub(f) report(f).PerformClick())
            ' Only the third report (the award list) asks for the number of places, so the dialog
            ' is queued just for it.
            If files.Count = 2 Then ExpectThreePrizes()
            Ui.Answer("エラー", DialogResult.OK)
            Ui.Run(Sub() Menu.btnKekka.PerformClick())
            ' The count before Add tells which report just ran: 2 means the award list, which
            ' writes Result.csv; the others write Ekiden.csv.
            files.Add(Csv(If(files.Count = 2, "Result.csv", "Ekiden.csv")))
        Next
        ' Each file holds only the title line, with no END, and is still readable after the エラー
        ' box is answered.
        Assert.Equal({"TITLE"",""市民駅伝"",""10"",""部門別成績一覧" & vbLf, "TITLE"",""市民駅伝"",""10"",""区間別成績一覧" & vbLf,
                      "TITLE"",""市民駅伝"",""10"",""入賞一覧" & vbLf}, files)
        ' One error message per report, three in all.
        Assert.Equal(3, Ui.Messages.FindAll(Function(m) m.StartsWith("エラー: 出力パラメタ(削除)")).Count)
    End Sub
End Class
