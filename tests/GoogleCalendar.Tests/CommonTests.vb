''' <summary>
''' Checks two shared pieces: that the triple string encryption hides a value but decrypts back to
''' it, also for non-ASCII text, and that the password form answers OK when the typed text equals
''' its Password property.
''' </summary>
Public Class CommonTests

    <Fact>
    Public Sub EncryptionRoundTripsAndHidesText()
        Dim strEnc As String = clsEncryption.TripleEncryptString("user@example.com")
        Assert.NotEqual("user@example.com", strEnc)
        Assert.Equal("user@example.com", clsEncryption.TripleDecryptString(strEnc))
        Assert.Equal("山田 太郎", clsEncryption.TripleDecryptString(clsEncryption.TripleEncryptString("山田 太郎")))
    End Sub

    <Fact>
    Public Sub PasswordDialogGivesOkForTheRightPassword()
        Using frm As New GoogleCalendar.frmPassWord With {.Password = "secret"}
            frm.Show()
            frm.txtPassword.Text = "secret"
            frm.cmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub

End Class
