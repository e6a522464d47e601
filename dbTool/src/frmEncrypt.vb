Public Class frmEncrypt

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows a count in the form CryptDecrypt gives, as the config file keeps IniCnt: digits alone
    ''' that CheckDate reads back into an Int16. Other text is not encrypted.
    ''' </summary>
    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncrypt.Click
        Me.txtEncrypted.Text = String.Empty
        If Not Int16.TryParse(Me.txtValue.Text, Globalization.NumberStyles.None, Nothing, Nothing) Then
            MsgBox("Value must be a whole number from 0 to " & Int16.MaxValue & ".")
            Exit Sub
        End If
        Me.txtEncrypted.Text = CryptDecrypt(Me.txtValue.Text)
    End Sub

End Class
