''' <summary>
''' What the credential dialog calls: its texts and the check of the AppMgr default password.
''' </summary>
Public Class CredentialTests

    <Theory>
    <InlineData("TR_new_password", "新しいパスワード")>
    <InlineData("TR_udpRegisterRepeat", "新しいパスワード（確認）")>
    <InlineData("TR_verification_required", "認証用パスワード")>
    <InlineData("newUnmatchedPasswords", "パスワードが一致しません")>
    Public Sub MyResources_GivesTheTextOfEachKeyTheDialogUses(key As String, text As String)
        Assert.Equal(text, MyResources(key))
    End Sub

    <Fact>
    Public Sub UserVerify_AcceptsOnlyTheConfiguredDefaultPassword()
        Assert.True(UserVerify("test-default-pw"))
        Assert.False(UserVerify("another-pw"))
        Assert.False(UserVerify(""))
    End Sub

End Class
