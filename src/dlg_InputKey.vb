''' <summary>
''' Asks the user for a registration key. OK compares the trimmed input with a fixed constant. On a
''' match, the key is written under the current user's registry. Load clears the box and disables
''' OK, and TextChanged re-enables OK once any text is typed.
''' </summary>
Public Class dlg_InputKey

    Const gRegKey As String = "XXXX-XXXX-XXXX-XXXX"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim reg As Microsoft.Win32.RegistryKey

        ' This is set before the comparison, so the dialog returns OK whether or not the key
        ' matched.
        DialogResult = DialogResult.OK
        If gRegKey = Trim(txtInputKey.Text) Then    'キーが正しければ
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                "Software\Ekiden\ProductKey", False)
            ' The value is written only when the subkey is newly created. An existing subkey is
            ' left unchanged.
            If reg Is Nothing Then
                '存在しないときは作成する
                reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                    "Software\Ekiden\ProductKey")

                '値を書き込む
                reg.SetValue("member_key", Trim(txtInputKey.Text))
            End If
            reg.Close()

        Else
            MessageBox.Show("登録キーが一致しません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub dlg_InputKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK_Button.Enabled = False
        txtInputKey.Text = ""
        txtInputKey.Select()
    End Sub

    Private Sub txtInputKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInputKey.TextChanged
        ' Only an empty box disables OK, so a whitespace-only entry enables it and then fails the
        ' trimmed comparison.
        If txtInputKey.Text = "" Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub
End Class
