'*****************************************************************************************************/
'PasswordRulesTests.vb
'Pure rules of the program's own classes: the password shuffle of Valuation (login compares its
'result with the stored password) and Startup.RijndaelCipher (connection strings are decrypted by it)
'*****************************************************************************************************/
Imports System.Security.Cryptography

Public Class PasswordRulesTests

    ''' <summary>
    ''' Each length from 6 to 12 has a row; lengths 7 to 11 share one pattern ("eab", the characters
    ''' from the seventh on, then "dfc"), while 6 and 12 are ordered differently.
    ''' </summary>
    <Theory>
    <InlineData("abcdef", "dfceab")>
    <InlineData("abcdefg", "eabgdfc")>
    <InlineData("abcdefgh", "eabghdfc")>
    <InlineData("abcdefghi", "eabghidfc")>
    <InlineData("abcdefghij", "eabghijdfc")>
    <InlineData("abcdefghijk", "eabghijkdfc")>
    <InlineData("abcdefghijkl", "jlikghdfceab")>
    Public Sub EduEncryption_ShufflesSixToTwelveCharacters_AndEduDecryptionRestoresThem(ByVal password As String, ByVal shuffled As String)
        Assert.Equal(shuffled, New DVS.Valuation().EduEncryption(password))
        ' EduDecryption must undo the shuffle exactly, so each row is also a round trip.
        Assert.Equal(password, New DVS.Valuation().EduDecryption(shuffled))
    End Sub

    <Fact>
    Public Sub EduEncryption_OutsideSixToTwelveCharacters_GivesNothing()
        ' Lengths 0, 5 and 13 lie just outside the accepted range.
        For Each password In {"", "abcde", "abcdefghijklm"}
            Assert.Null(New DVS.Valuation().EduEncryption(password))
            Assert.Null(New DVS.Valuation().EduDecryption(password))
        Next
        Assert.Null(New DVS.Valuation().EduEncryption(Nothing))
        'The same instance gives no result left from an earlier password
        Dim reused As New DVS.Valuation()
        Assert.Equal("dfceab", reused.EduEncryption("abcdef"))
        ' A too-short password after a valid one gives Nothing, not the earlier "dfceab".
        Assert.Null(reused.EduEncryption("abcde"))
        Assert.Equal("abcdef", reused.EduDecryption("dfceab"))
        Assert.Null(reused.EduDecryption("abcdefghijklm"))
    End Sub

    <Fact>
    Public Sub RijndaelCipher_DecryptReversesEncrypt_AndWrongPassPhraseFails()
        ' The 900 filler characters make the text span many blocks, and "é" checks that a
        ' character outside ASCII survives.
        Dim plain = "Server=db01;Initial Catalog=marks;User ID=dvs;" & New String("x"c, 900) & " é"
        Dim cipher = App.Resources.Startup.RijndaelCipher.Encrypt(plain, "phrase-one", "salt-value", "SHA1", 2, "0123456789abcdef", 256)
        Assert.NotEqual(plain, cipher)
        Assert.Equal(plain, App.Resources.Startup.RijndaelCipher.Decrypt(cipher, "phrase-one", "salt-value", "SHA1", 2, "0123456789abcdef", 256))
        ' Decrypt gets the same arguments as Encrypt except the pass phrase, and must throw rather
        ' than return other text.
        Assert.ThrowsAny(Of CryptographicException)(Function() App.Resources.Startup.RijndaelCipher.Decrypt(cipher, "phrase-two", "salt-value", "SHA1", 2, "0123456789abcdef", 256))
    End Sub
End Class
