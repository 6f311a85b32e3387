Imports ZalvaLor.RenvenixCrypAPI

Module Program

    Sub Main(ByVal args() As String)
        ' Both the text and the password are required; with fewer than two arguments the program
        ' prints usage and exits.
        If args.Length < 2 Then
            Console.WriteLine("Usage: Example.exe <text> <password>")
            Return
        End If

        Dim api As New ZalvaLor.RenvenixCrypAPI
        Dim sText As String = args(0)
        Dim sPassword As String = args(1)
        Dim sEnc As String

        Console.WriteLine("GenPassword: " & api.GenPassword(12, False))
        Console.WriteLine("GenPassword (hex): " & api.GenPassword(12, True))

        ' The same instance is reused, so setting EncryptionAlgorithm first decides the cipher for
        ' both the encrypt and decrypt call of each pass.
        For Each iAlgo As EC_CRYPT_ALGO_ID In {EC_CRYPT_ALGO_ID.Triple_DES, EC_CRYPT_ALGO_ID.DES, EC_CRYPT_ALGO_ID.Triple_DES_Single}
            api.EncryptionAlgorithm = iAlgo
            sEnc = api.EncryptData(sText, sPassword)
            Console.WriteLine(iAlgo.ToString() & ": " & sEnc & " -> " & api.DecryptData(sEnc, sPassword))
        Next

        Console.WriteLine("CreateHash: " & api.CreateHash(sText))
        ' Enum.GetValues walks every TYPE_HASH member, so this loop prints each hash type there
        ' is.
        For Each iHash As TYPE_HASH In [Enum].GetValues(GetType(TYPE_HASH))
            Console.WriteLine(iHash.ToString() & ": " & api.HashData(sText, iHash))
        Next
    End Sub

End Module
