Imports Ekiden

Public Class MainMenuTests
    Inherits Meet

    <Fact>
    Public Sub ListsEditionsAndOpensAFormOnTheSelectedOne()
        Editions()
        Start()
        Dim shown As String = Nothing
        ' The handler is queued before the click that shows bumon_dtl_set, and it reads the
        ' edition the form was opened on.
        Ui.Expect(Of bumon_dtl_set)(Sub(f)
                                        shown = f.txtTaikaiName.Text & "/" & f.txtKaisuu.Text & "/" & f.txtTaikaiID.Text
                                        f.Cancel_Button.PerformClick()
                                    End Sub)
        Ui.Run(Sub()
                   Assert.Equal(2, Menu.GrdTailaiList.Rows.Count)
                   Assert.Equal("00時00分00秒", Menu.GrdTailaiList(2, 0).Value)
                   ' Row 1 holds edition 2 (県駅伝, kaisu 3), so the form must show 県駅伝/3/2.
                   Menu.GrdTailaiList.CurrentCell = Menu.GrdTailaiList(0, 1)
                   Menu.btnBumon.PerformClick()
               End Sub)
        Assert.Equal("県駅伝/3/2", shown)
    End Sub
End Class
