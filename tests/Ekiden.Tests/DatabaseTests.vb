Imports Ekiden

''' <summary>The database module's failure paths and the Jet rules the forms rely on, through the stand-in.</summary>
Public Class DatabaseTests
    Inherits Meet

    ''' <summary>
    ''' A failed read leaves msg starting with the caller's text with more added. A failed write
    ''' returns False and shows an エラー box naming the process and table, which the OK queued
    ''' beforehand answers.
    ''' </summary>
    <Fact>
    Public Sub FailuresKeepTheMessageOrShowTheError()
        Dim msg As String = "区間情報の取得失敗"
        Ui.Run(Sub() FP_GetDataAdapter("SELECT nothing FROM 区間テーブル", "wk", msg))
        Assert.StartsWith("区間情報の取得失敗", msg)
        Assert.NotEqual("区間情報の取得失敗", msg)
        Dim ok As Boolean = True
        Ui.Answer("エラー", DialogResult.OK)
        Ui.Run(Sub() ok = FP_SetSQL1("DELETE FROM 無いテーブル", "削除処理", "無いテーブル"))
        Assert.False(ok)
        Assert.StartsWith("エラー: 削除処理（無いテーブル）", Ui.Messages.Single())
    End Sub

    <Fact>
    Public Sub TimesAreDayFractionsFormattedToTheNearestSecond()
        Sql("INSERT INTO 結果テーブル VALUES (1, 10, 1, 1, 101, '1:05:30')",
            "INSERT INTO 結果テーブル VALUES (1, 10, 1, 2, 101, 0.0454803)")
        ' '1:05:30' is stored as 3930/86400 of a day. 0.0454803 is 3929.498 seconds, which rounds
        ' to 1:05:29.
        Assert.Equal({"0.0454861111111111,1:05:30,01時05分30秒", "0.0454803,1:05:29,01時05分29秒"},
                     Query("SELECT record, Format(record,'h:mm:ss'), Format(record,'hh時mm分ss秒') FROM 結果テーブル ORDER BY kukan_no"))
        ' 3930 − 330 = 3600 seconds, or 0.041667 days, so only that row falls under 0.045.
        Sql("UPDATE 結果テーブル SET record = record - '0:05:30' WHERE kukan_no = 1")
        Assert.Equal({"1:00:00"}, Query("SELECT Format(record,'h:mm:ss') FROM 結果テーブル WHERE record < 0.045"))
    End Sub
End Class
