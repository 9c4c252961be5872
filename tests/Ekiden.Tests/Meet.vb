Imports Ekiden

''' <summary>
''' Each test starts in a folder of its own, where the program makes its own Ekiden.db from Schema.sql,
''' with no product key registered and the main menu shown.
''' </summary>
Public MustInherit Class Meet
    Implements IDisposable
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ekiden-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Ekiden\ProductKey", False)
        Ui.Reset()
    End Sub

    ''' <summary>The main menu; on the UI thread only.</summary>
    Protected ReadOnly Property Menu As frmMAINMENU
        Get
            Return Ekiden.My.MyProject.Forms.frmMAINMENU
        End Get
    End Property

    ''' <summary>Writes through the program's own database module.</summary>
    Protected Sub Sql(ParamArray statements() As String)
        Ui.Run(Sub()
                   For Each statement As String In statements
                       Assert.True(FP_SetSQL1(statement, "test", "test"), statement)
                   Next
               End Sub)
    End Sub

    ''' <summary>Reads through the program's own database module.</summary>
    Protected Function Query(statement As String) As List(Of String)
        Dim msg As String = "failed"
        Dim rows As New List(Of String)
        For Each row As DataRow In FP_GetDataAdapter(statement, "test", msg).Rows
            rows.Add(String.Join(",", row.ItemArray))
        Next
        Assert.Equal("", msg)
        Return rows
    End Function

    ''' <summary>Two editions; the first with a course of three points (kukan_id 1) and two schools.</summary>
    Protected Sub Editions()
        Sql("INSERT INTO 大会テーブル (taikai_id, kaisu, taikai_name) VALUES (1, 10, '市民駅伝')",
            "INSERT INTO 大会テーブル (taikai_id, kaisu, taikai_name) VALUES (2, 3, '県駅伝')",
            "INSERT INTO 区間テーブル VALUES (1, 10, 1, 3)",
            "INSERT INTO 区間詳細テーブル VALUES (1, 10, 1, 1)",
            "INSERT INTO 区間詳細テーブル VALUES (1, 10, 1, 2)",
            "INSERT INTO 区間詳細テーブル VALUES (1, 10, 1, 3)",
            "INSERT INTO 区間テーブル VALUES (2, 3, 1, 2)",
            "INSERT INTO 区間詳細テーブル VALUES (2, 3, 1, 1)",
            "INSERT INTO 区間詳細テーブル VALUES (2, 3, 1, 2)",
            "INSERT INTO 学校マスタ VALUES (1, '第一中学校', 1)",
            "INSERT INTO 学校マスタ VALUES (2, '第二中学校', 1)")
    End Sub

    ''' <summary>Shows the main menu as the program starts it.</summary>
    Protected Sub Start()
        Ui.Run(Sub() Menu.Show())
    End Sub

    ''' <summary>Registers the product key through 登録キー入力, as a user does.</summary>
    Protected Sub Register()
        Ui.Expect(Of dlg_InputKey)(Sub(f)
                                       f.txtInputKey.Text = "XXXX-XXXX-XXXX-XXXX"
                                       f.OK_Button.PerformClick()
                                   End Sub)
        Ui.Run(Sub() Menu.btnInputKey.PerformClick())
    End Sub

    ''' <summary>The stand-in Excel's record of the templates it opened; Shell starts it without waiting, so this waits for the count.</summary>
    Protected Function ExcelLog(count As Integer) As String()
        Dim log As String = Path.Combine(Folder, "excel.log")
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        While (Not File.Exists(log) OrElse File.ReadAllLines(log).Length < count) AndAlso DateTime.Now < until
            Threading.Thread.Sleep(100)
        End While
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Reset()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Folder, True)
    End Sub
End Class
