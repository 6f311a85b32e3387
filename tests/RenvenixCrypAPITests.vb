Imports Xunit
Imports ZalvaLor.RenvenixCrypAPI

Public Class RenvenixCrypAPITests

    <Fact>
    Public Sub GenPasswordGivesTheLengthAskedFromZeroToY()
        Dim api As New ZalvaLor.RenvenixCrypAPI
        Dim sPass As String = api.GenPassword(40, False)
        Assert.Equal(40, sPass.Length)
        ' Every character must lie between "0" and "y" inclusive; with True, 12 requested
        ' characters come back as 24 uppercase hex digits, two per character.
        Assert.All(sPass.ToCharArray(), Sub(c) Assert.InRange(c, "0"c, "y"c))
        Assert.Matches("^[0-9A-F]{24}$", api.GenPassword(12, True))
    End Sub

    <Fact>
    Public Sub TripleDesIsTheDefaultInHexAndRoundTripsRaw()
        ' No property is set here, so matching this fixed vector shows that Triple_DES and hex
        ' output are the defaults; any change to key handling or padding alters it.
        Dim api As New ZalvaLor.RenvenixCrypAPI
        Dim sEnc As String = api.EncryptData("Hola mundo", "secreto")
        Assert.Equal("7F5BA9231B4F8947B6B4D1E5EC63A100", sEnc)
        Assert.Equal("Hola mundo", api.DecryptData(sEnc, "secreto"))

        ' With hex output off, the result is the same ciphertext as raw characters, equal to the
        ' hex vector run through HEXToASCII, and DecryptData must accept that form as well.
        api.EncryptionInHex = False
        sEnc = api.EncryptData("Hola mundo", "secreto")
        Assert.Equal(api.HEXToASCII("7F5BA9231B4F8947B6B4D1E5EC63A100"), sEnc)
        Assert.Equal("Hola mundo", api.DecryptData(sEnc, "secreto"))
    End Sub

    <Theory>
    <InlineData(EC_CRYPT_ALGO_ID.DES, "12345678abcdefgh", "clave123", "8F3692AEAFA915142DDEE1E900894275")>
    <InlineData(EC_CRYPT_ALGO_ID.DES, "Hola mundo", "clave123", "5A84EB89EBB28F5CCF10AEE826787BFC")>
    <InlineData(EC_CRYPT_ALGO_ID.Triple_DES_Single, "Hola mundo", "0123456789ABCDEF", "6A87FF2BD13E08BA02AAF02A457C89B5")>
    <InlineData(EC_CRYPT_ALGO_ID.Triple_DES_Single, "Hola mundo", "0123456789ABCDEFfedcba98", "011E2F8692ED1BA102D07D5F4A37A1C2")>
    Public Sub DesAndTripleDesSinglePadAnyLengthAndBack(iAlgo As EC_CRYPT_ALGO_ID, sText As String, sKey As String, sExpected As String)
        ' The 16-character and 10-character texts both give 32 hex digits (16 bytes), so the
        ' shorter one is padded to whole blocks; Triple_DES_Single takes both a 16- and a
        ' 24-character key.
        Dim api As New ZalvaLor.RenvenixCrypAPI
        api.EncryptionAlgorithm = iAlgo
        Dim sEnc As String = api.EncryptData(sText, sKey)
        Assert.Equal(sExpected, sEnc)
        Assert.Equal(sText, api.DecryptData(sEnc, sKey))
    End Sub

    <Fact>
    Public Sub CreateHashIsMd5()
        ' The expected value is the standard MD5 digest of "abc" in uppercase hex.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", New ZalvaLor.RenvenixCrypAPI().CreateHash("abc"))
    End Sub

    <Theory>
    <InlineData(TYPE_HASH.SHA1, "C083106C930790151165B95BD11860724E3836CB")>
    <InlineData(TYPE_HASH.MD5, "F822102F4515609FC31927A84C6DB7F8")>
    <InlineData(TYPE_HASH.SHA_256, "CA8F60B2CC7F05837D98B208B57FB6481553FC5F1219D59618FD025002A66F5C")>
    <InlineData(TYPE_HASH.SHA_384, "B3E3742E9528BAC62CBD1331A4976E29925E92D12361B49BE6B09A8E33593F055152B2F1EF410005FF5FAD49034B816E")>
    <InlineData(TYPE_HASH.SHA_512, "34DDB0EDAC59E441459E07CF33BD628F53FBBF752141125F069F32081B169F933666C71B2F1B83031DA66BC905A1E72AF7C6CFD779FC197513639A098F94C641")>
    Public Sub HashDataUsesTheAlgorithmAsked(iHash As TYPE_HASH, sExpected As String)
        ' Each digest comes back as uppercase hex whose length follows the algorithm: 40 digits
        ' for SHA1, 32 for MD5, 128 for SHA_512.
        Assert.Equal(sExpected, New ZalvaLor.RenvenixCrypAPI().HashData("Hola mundo", iHash))
    End Sub

    <Fact>
    Public Sub AsciiToHexAndBack()
        Dim api As New ZalvaLor.RenvenixCrypAPI
        ' Each character becomes two uppercase hex digits of its code, e.g. "H" becomes 48.
        Assert.Equal("486F6C61", api.ASCIIToHEX("Hola"))
        Assert.Equal("Hola", api.HEXToASCII("486F6C61"))
    End Sub

    <Fact>
    Public Sub ErrorsGiveAnEmptyString()
        Dim api As New ZalvaLor.RenvenixCrypAPI
        ' Failures return an empty string instead of throwing: 9 given as the hash type, input
        ' that is not hex, and a five-character DES key all yield "".
        Assert.Equal("", api.HashData("Hola mundo", 9))
        Assert.Equal("", api.DecryptData("no es hex", "secreto"))
        api.EncryptionAlgorithm = EC_CRYPT_ALGO_ID.DES
        Assert.Equal("", api.EncryptData("12345678", "corta"))
    End Sub

End Class
