Public Class frmEncrypt

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the text in the form CryptDecrypt gives, as the config file keeps IniCnt.
    ''' </summary>
    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncrypt.Click
        Me.txtEncrypted.Text = CryptDecrypt(Me.txtValue.Text)
    End Sub

End Class
