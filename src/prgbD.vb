''' <summary>
''' Has no control box, so closing is left to the calling code.
''' </summary>
Public Class prgbD

    ''' <summary>
    ''' Closes the window and disposes it, as Close does on Windows for a form shown with Show(). Mono's
    ''' Windows Forms leaves such a form on screen when it is closed while a modal dialog is active.
    ''' </summary>
    Public Shadows Sub Close()
        MyBase.Close()
        Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
