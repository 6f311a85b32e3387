Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class RenvenixCrypAPI

#Region "   Enumeraciones "
    Public Enum EC_CRYPT_ALGO_ID
        RC2 = 0
        RC4 = 1
        DES = 2
        Triple_DES = 3
        Triple_DES_112 = 4
        Triple_DES_Single = 5
    End Enum

    Public Enum TYPE_HASH
        SHA1 = 1
        MD5 = 2
        SHA_256 = 3
        SHA_384 = 4
        SHA_512 = 5
    End Enum

#End Region

#Region "   Declaracion de Variables "
    Dim m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.Triple_DES
    Dim b_EncDec_InHex As Boolean = True

#End Region

#Region "   Propiedades "
    WriteOnly Property EncryptionAlgorithm() As EC_CRYPT_ALGO_ID
        Set(ByVal value As EC_CRYPT_ALGO_ID)
            Me.m_EncDec_Algo_Id = value
        End Set

    End Property

    WriteOnly Property EncryptionInHex() As Boolean
        Set(ByVal value As Boolean)
            Me.b_EncDec_InHex = value
        End Set

    End Property

#End Region

#Region "   Funciones Publicas "
    ''' <summary>
    ''' Funcion para generar password
    ''' </summary>
    ''' <param name="LenPass">Longitud maxima de la clave generada</param>
    ''' <returns>Cadena random </returns>
    ''' <remarks></remarks>
    Public Function GenPassword(ByVal LenPass As Integer, ByVal ConvertToHex As Boolean) As String
        Dim sReturn As String
        Dim iConv As Integer
        Dim sTemp As String = ""
        Dim i As Integer
        Dim rngCsp As New RNGCryptoServiceProvider
        Dim bRandom(3) As Byte

        For i = 1 To LenPass
            rngCsp.GetBytes(bRandom)
            iConv = CInt(BitConverter.ToUInt32(bRandom, 0) Mod 74UI) + 48
            sTemp += Chr(iConv)
        Next

        If ConvertToHex = True Then
            sReturn = ASCIIToHEX(sTemp)
        Else
            sReturn = sTemp
        End If

        GenPassword = sReturn

    End Function

    ''' <summary>
    ''' Funcion general para encriptar información
    ''' </summary>
    ''' <param name="Data">Información a encriptar</param>
    ''' <param name="Password">Clave para encriptar</param>
    ''' <returns>Información encriptada</returns>
    ''' <remarks>Utiliza el algoritmo actual, por defecto usa Triple DES</remarks>
    Public Function EncryptData(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String

        sResult = ""

        Try
            '**** Proceso para encriptar segun el algoritmo actual
            If Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.Triple_DES Then
                sResult = EncryptData3DES(Data, Password)
            ElseIf Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.Triple_DES_Single Then
                sResult = EncryptData3DESSingle(Data, Password)
            ElseIf Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.DES Then
                sResult = EncryptDataDES(PaddString(Data, 8, Me.HEXToASCII("FF")), Password)
            End If

            '**** Validar si se tiene que convertir a Hexadecimal para enviar como resultado
            If Me.b_EncDec_InHex Then
                sResult = Me.ASCIIToHEX(sResult)
            End If

        Catch ex As Exception
            sResult = ""
        End Try

        EncryptData = sResult

    End Function

    ''' <summary>
    ''' Funcion para desencriptar informacion
    ''' </summary>
    ''' <param name="Data">Información a desencriptar</param>
    ''' <param name="Password">Clave de desencriptación</param>
    ''' <returns>String Desencriptado</returns>
    ''' <remarks>Utiliza el algoritmo actual, por defecto usa Triple DES</remarks>
    Public Function DecryptData(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String

        sResult = ""

        Try
            '**** Conversion del Data (Si se indica que viene en HEX)
            If Me.b_EncDec_InHex Then
                Data = Me.HEXToASCII(Data)
            End If
            '**** Proceso para desencriptar segun el algoritmo actual
            If Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.Triple_DES Then
                sResult = Me.DecryptData3DES(Data, Password)
            ElseIf Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.Triple_DES_Single Then
                sResult = Me.DecryptData3DESSingle(Data, Password)
            ElseIf Me.m_EncDec_Algo_Id = EC_CRYPT_ALGO_ID.DES Then
                sResult = Me.DecryptDataDES(Data, Password).TrimEnd(Me.HEXToASCII("FF"))
            End If

        Catch ex As Exception
            sResult = ""
        End Try

        DecryptData = sResult

    End Function

    ''' <summary>
    ''' Funcion para crear un hash con el Algoritmo MD5
    ''' </summary>
    ''' <param name="Data">Información a utilizar para crear el hash</param>
    ''' <returns>Hash creado con el algoritmo MD5</returns>
    ''' <remarks></remarks>
    Public Function CreateHash(ByVal Data As String) As String
        Dim sResult As String
        Dim bData() As Byte
        Dim bHash() As Byte

        sResult = ""

        Try
            '**** Crear hash usando MD5
            bData = GetBytesFromString(Data)
            bHash = CalcHash(bData, TYPE_HASH.MD5)
            sResult = ByteArrayToHexString(bHash)
        Catch ex As Exception
            sResult = ""
        End Try

        CreateHash = sResult

    End Function

    ''' <summary>
    ''' Funcion para crear un HASH de la informacion con el algoritmo indicado
    ''' </summary>
    ''' <param name="Data">Información a la que se aplica el Hash</param>
    ''' <param name="HashID">ID del Algoritmo Hash a utilizar</param>
    ''' <returns>Hash creado con el algoritmo indicado, en HEX</returns>
    ''' <remarks></remarks>
    Public Function HashData(ByVal Data As String, ByVal HashID As Integer) As String
        Dim sResult As String
        Dim bData() As Byte
        Dim bHash() As Byte

        sResult = ""

        Try
            '**** Crear hash usando el Hash indicado
            bData = GetBytesFromString(Data)
            bHash = CalcHash(bData, HashID)
            sResult = ByteArrayToHexString(bHash)
        Catch ex As Exception
            sResult = ""
        End Try

        HashData = sResult

    End Function

    ''' <summary>
    ''' Funcion para convertir una Cadena ASCII a HEX
    ''' </summary>
    ''' <param name="sAsciiData">Cadena ASCII a convertir</param>
    ''' <returns>Cadena Binaria</returns>
    ''' <remarks>Esta funcion es un Helper de texto</remarks>
    Public Function ASCIIToHEX(ByVal sAsciiData As String) As String

        Dim sReturn As String
        Dim i As Integer
        Dim TamSt As Integer
        Dim sTemp As String

        sReturn = ""

        TamSt = Len(sAsciiData)

        For i = 1 To TamSt
            sTemp = Hex(Asc(Mid(sAsciiData, i, 1)))

            If Len(sTemp) < 2 Then
                sTemp = "0" & sTemp
            End If

            sReturn = sReturn & sTemp
            sTemp = ""
        Next

        ASCIIToHEX = sReturn

    End Function

    ''' <summary>
    ''' Funcion para convertir una Cadena que esta en Hex a Ascii
    ''' </summary>
    ''' <param name="sHexData">Cadena en HEX</param>
    ''' <returns>Cadena ASCII</returns>
    ''' <remarks>Esta funcion es un Helper de texto</remarks>
    Public Function HEXToASCII(ByVal sHexData As String) As String
        Dim sReturn As String
        Dim i As Integer
        Dim TamSt As Integer
        Dim sTemp As String

        sReturn = ""

        TamSt = Len(sHexData)

        For i = 1 To TamSt Step 2
            sTemp = Chr(CType("&H" + Mid(sHexData, i, 2), Integer))

            sReturn = sReturn & sTemp
            sTemp = ""
        Next

        HEXToASCII = sReturn

    End Function
#End Region

#Region "   Funciones Privadas "
    ''' <summary>
    ''' Funcion <<Privada>> para encriptar usando Triple DES
    ''' </summary>
    ''' <param name="Data">String a encriptar</param>
    ''' <param name="Password">Clave de encriptación</param>
    ''' <returns>Cadena encriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar EncryptData</remarks>
    Private Function EncryptData3DES(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim bKey() As Byte
        Dim bHash() As Byte
        Dim bPassword() As Byte
        Dim bData() As Byte
        Dim bVectorInic() As Byte
        Dim objCSP As TripleDESCryptoServiceProvider
        Dim csEncStream As CryptoStream
        Dim MemStr As MemoryStream

        sResult = ""

        Try
            '**** Manejo del proveedor criptográfico
            objCSP = New TripleDESCryptoServiceProvider

            '**** Preparacion de parametros necesarios
            bVectorInic = New Byte(7) {0, 0, 0, 0, 0, 0, 0, 0}
            bPassword = GetBytesFromString(Password)
            bData = GetBytesFromString(Data)

            '**** Crear el hash MD5 para los Triple DES
            bHash = CalcHash(bPassword, TYPE_HASH.MD5)

            '**** Se crea la llave de 24 bytes usando el hash de 16
            bKey = CryptDeriveKey(bHash, 24, TYPE_HASH.MD5)

            '**** Ajustar la paridad de la llave
            MakeParity(bKey)

            '**** Parámetros para la encriptación
            objCSP.Mode = CipherMode.CBC
            objCSP.Key = bKey
            objCSP.IV = bVectorInic
            objCSP.Padding = PaddingMode.PKCS7


            '**** Encripar los datos
            MemStr = New MemoryStream
            csEncStream = New CryptoStream(MemStr, objCSP.CreateEncryptor, CryptoStreamMode.Write)
            csEncStream.Write(bData, 0, bData.Length)
            csEncStream.FlushFinalBlock()
            sResult = GetStringFromBytes(MemStr.ToArray)

        Catch ex As Exception
            sResult = ""
        End Try

        EncryptData3DES = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para desencriptar usando Triple DES
    ''' </summary>
    ''' <param name="Data">String a desencriptar</param>
    ''' <param name="Password">Clave para desencriptar</param>
    ''' <returns>Cadena desencriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar DecryptData</remarks>
    Private Function DecryptData3DES(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim bKey() As Byte
        Dim bHash() As Byte
        Dim bPassword() As Byte
        Dim bData() As Byte
        Dim bVectorInic() As Byte
        Dim objCSP As TripleDESCryptoServiceProvider
        Dim csDecStream As CryptoStream
        Dim MemStr As MemoryStream

        sResult = ""

        Try
            '**** Manejo del proveedor criptográfico
            objCSP = New TripleDESCryptoServiceProvider

            '**** Preparacion de parametros necesarios
            bVectorInic = New Byte(7) {0, 0, 0, 0, 0, 0, 0, 0}
            bPassword = GetBytesFromString(Password)
            bData = GetBytesFromString(Data)

            '**** Crear el hash MD5 para los Triple DES
            bHash = CalcHash(bPassword, TYPE_HASH.MD5)

            '**** Se crea la llave de 24 bytes usando el hash de 16
            bKey = CryptDeriveKey(bHash, 24, TYPE_HASH.MD5)

            '**** Ajustar la paridad de la llave
            MakeParity(bKey)

            '**** Parámetros para la desencriptación
            objCSP.Mode = CipherMode.CBC
            objCSP.Key = bKey
            objCSP.IV = bVectorInic
            ' Se assume que lo padea con un estandar y por defecto 
            objCSP.Padding = PaddingMode.PKCS7


            '**** Desencriptar los datos
            MemStr = New MemoryStream
            csDecStream = New CryptoStream(MemStr, objCSP.CreateDecryptor, CryptoStreamMode.Write)
            csDecStream.Write(bData, 0, bData.Length)
            csDecStream.FlushFinalBlock()
            sResult = GetStringFromBytes(MemStr.ToArray)

        Catch ex As Exception
            sResult = ""
        End Try

        DecryptData3DES = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para encriptar usando Triple DES fake
    ''' </summary>
    ''' <param name="Data">String a encriptar</param>
    ''' <param name="Password">Clave de encriptación</param>
    ''' <returns>Cadena encriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar EncryptData</remarks>
    Private Function EncryptData3DESSingle(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim sPass1, sPass2, sPass3 As String

        sResult = ""

        Try
            '**** Ajustar claves de acuerdo a la longitud de la llave
            sPass1 = Mid(Password, 1, 8)
            sPass2 = Mid(Password, 9, 8)
            If Password.Length = 24 Then
                sPass3 = Mid(Password, 17, 8)
            Else
                sPass3 = Mid(Password, 1, 8)
            End If

            '**** Procedimiento para lograr el efecto de 3DES pero en un solo paso
            ' Paso 1 -> Encriptar en DES la información con Password 1 => EncDES( xx, p1 )
            ' Paso 2 -> Desencriptar en DES con Password 2 => DecDES ( EncDES, p2 )
            ' Paso 3 -> Encriptar en DES con Password 3 => EncDES( DecDES, p3 )
            '    El resultado que se obtiene es el mismo a si se hubiese hecho EncDES3( xx, FullPass )
            '    logrando el efecto de NO volver el trabajo mas largo, osea, 3 en 1 ;)
            sResult = PaddString(Data, 8, Me.HEXToASCII("FF"))
            sResult = EncryptDataDES(sResult, sPass1)
            sResult = DecryptDataDES(sResult, sPass2)
            sResult = EncryptDataDES(sResult, sPass3)

        Catch ex As Exception
            sResult = ""
        End Try

        EncryptData3DESSingle = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para desencriptar usando Triple DES fake
    ''' </summary>
    ''' <param name="Data">String a desencriptar</param>
    ''' <param name="Password">Clave para desencriptar</param>
    ''' <returns>Cadena desencriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar DecryptData</remarks>
    Private Function DecryptData3DESSingle(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim sPass1, sPass2, sPass3 As String

        Try
            sResult = Data

            '**** Ajustar claves de acuerdo a la longitud de la llave
            sPass1 = Mid(Password, 1, 8)
            sPass2 = Mid(Password, 9, 8)
            If Password.Length = 24 Then
                sPass3 = Mid(Password, 17, 8)
            Else
                sPass3 = Mid(Password, 1, 8)
            End If

            '**** Procedimiento para lograr el efecto de Dec3DES pero en un solo paso
            ' Paso 1 -> Desencriptar en DES la informacion con la Password 3 => DecDES( xx, p3 )
            ' Paso 2 -> Encriptar en DES con la Password 2 => EncDES ( dDES, p2 )
            ' Paso 3 -> Desencriptar en DES con la Password 1 => DecDES( eDES, p1 )
            '    El resultado que se obtiene es el mismo a si se hubiese hecho DecDES3( xx, FullPass )
            '    logrando el efecto de NO volver el trabajo mas largo, osea, 3 en 1 ;)
            sResult = DecryptDataDES(sResult, sPass3)
            sResult = EncryptDataDES(sResult, sPass2)
            sResult = DecryptDataDES(sResult, sPass1).TrimEnd(Me.HEXToASCII("FF"))

        Catch ex As Exception
            sResult = ""
        End Try

        DecryptData3DESSingle = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para encriptar usando DES
    ''' </summary>
    ''' <param name="Data">String a encriptar</param>
    ''' <param name="Password">Clave de encriptación</param>
    ''' <returns>Cadena encriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar EncryptData</remarks>
    Private Function EncryptDataDES(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim bPassword() As Byte
        Dim bData() As Byte
        Dim bVectorInic() As Byte
        Dim objCSP As DESCryptoServiceProvider
        Dim csEncStream As CryptoStream
        Dim MemStr As MemoryStream


        sResult = ""

        Try
            '**** Manejo del proveedor criptográfico
            objCSP = New DESCryptoServiceProvider

            '**** Preparacion de parametros necesarios
            bVectorInic = New Byte(7) {0, 0, 0, 0, 0, 0, 0, 0}
            bPassword = GetBytesFromString(Password)
            bData = GetBytesFromString(Data)

            '**** Parámetros para la encriptación
            '     No mover  Algorithm.Padding, no lo mueve por más cambios en el key
            objCSP.Mode = CipherMode.ECB
            objCSP.Key = bPassword
            objCSP.IV = bVectorInic
            objCSP.Padding = PaddingMode.None

            '**** Encripar los datos
            MemStr = New MemoryStream
            csEncStream = New CryptoStream(MemStr, objCSP.CreateEncryptor, CryptoStreamMode.Write)
            csEncStream.Write(bData, 0, bData.Length)
            csEncStream.FlushFinalBlock()
            sResult = GetStringFromBytes(MemStr.ToArray)

        Catch ex As Exception
            sResult = ""
        End Try

        EncryptDataDES = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para desencriptar usando DES
    ''' </summary>
    ''' <param name="Data">String a desencriptar</param>
    ''' <param name="Password">Clave para desencriptar</param>
    ''' <returns>Cadena desencriptada</returns>
    ''' <remarks>Funcion de uso exclusivo de la libreria, el usuario debe usar DecryptData</remarks>
    Private Function DecryptDataDES(ByVal Data As String, ByVal Password As String) As String
        Dim sResult As String
        Dim bPassword() As Byte
        Dim bData() As Byte
        Dim bVectorInic() As Byte
        Dim objCSP As DESCryptoServiceProvider
        Dim csDecStream As CryptoStream
        Dim MemStr As MemoryStream

        sResult = ""

        Try
            '**** Manejo del proveedor criptográfico
            objCSP = New DESCryptoServiceProvider

            '**** Preparacion de parametros necesarios
            bVectorInic = New Byte(7) {0, 0, 0, 0, 0, 0, 0, 0}
            bPassword = GetBytesFromString(Password)
            bData = GetBytesFromString(Data)

            '**** Parámetros para la desencriptación
            objCSP.Mode = CipherMode.ECB
            objCSP.Key = bPassword
            objCSP.IV = bVectorInic
            ' No mover por más cambios en el key
            objCSP.Padding = PaddingMode.None

            '**** Desencriptar los datos
            MemStr = New MemoryStream
            csDecStream = New CryptoStream(MemStr, objCSP.CreateDecryptor, CryptoStreamMode.Write)
            csDecStream.Write(bData, 0, bData.Length)
            csDecStream.FlushFinalBlock()
            sResult = GetStringFromBytes(MemStr.ToArray)

        Catch ex As Exception
            sResult = ""
        End Try

        DecryptDataDES = sResult

    End Function

    ''' <summary>
    ''' Funcion <<Privada>> para crear un Hash usando el algoritmo definido
    ''' </summary>
    ''' <param name="Data">Datos a utilizar</param>
    ''' <param name="HashID">ID del Algoritmo Hash a utilizar</param>
    ''' <returns>Hash creado</returns>
    ''' <remarks>El usuario, si utiliza esta funcion, debe usar una de las del usuario</remarks>
    Private Function CalcHash(ByVal Data() As Byte, ByVal HashID As Integer) As Byte()
        Dim bReturn() As Byte
        Dim objHash As HashAlgorithm

        Try
            bReturn = Nothing
            objHash = Nothing

            '**** Asignar el algoritmo de hash que se va a utilizar
            Select Case HashID
                Case TYPE_HASH.SHA1
                    objHash = New SHA1Managed
                Case TYPE_HASH.MD5
                    objHash = New MD5CryptoServiceProvider
                Case TYPE_HASH.SHA_256
                    objHash = New SHA256Managed
                Case TYPE_HASH.SHA_384
                    objHash = New SHA384Managed
                Case TYPE_HASH.SHA_512
                    objHash = New SHA512Managed
            End Select

            '**** Asignar el Hash
            bReturn = objHash.ComputeHash(Data)

        Catch ex As Exception
            bReturn = Nothing
        End Try

        CalcHash = bReturn

    End Function

    ''' <summary>
    ''' Funcion para derivar keys de hashs
    ''' </summary>
    ''' <param name="Key">Hash del que se deriva la clave</param>
    ''' <param name="KeySize">Tamaño de la clave a generar</param>
    ''' <returns>Clave derivada</returns>
    ''' <remarks></remarks>
    Private Function CryptDeriveKey(ByVal Key() As Byte, ByVal KeySize As Integer, ByVal HashID As Integer) As Byte()
        Dim bReturn() As Byte
        Dim bBuffer1() As Byte
        Dim bBuffer2() As Byte

        Dim i As Integer

        '**** Iniciar buffer de salida y cargar los pad 
        '     necesarios para cumplir con el KeySize
        ReDim bBuffer1(63)
        ReDim bBuffer2(63)

        For i = 0 To bBuffer1.Length - 1
            bBuffer1(i) = &H36
            bBuffer2(i) = &H5C
        Next

        '**** Aplicar Xor de la llave con el buffer
        For i = 0 To Key.Length - 1
            bBuffer1(i) = bBuffer1(i) Xor Key(i)
            bBuffer2(i) = bBuffer2(i) Xor Key(i)
        Next

        bBuffer1 = CalcHash(bBuffer1, HashID)
        bBuffer2 = CalcHash(bBuffer2, HashID)

        ReDim bReturn(KeySize - 1)

        '**** Escribir con datos derivados, primeramente cargar
        '     el buffer1 y luego concatenar carácter por carácter
        '     con el buffer2
        For i = 0 To KeySize - 1
            If i < bBuffer1.Length Then
                bReturn(i) = bBuffer1(i)
            Else
                bReturn(i) = bBuffer2(i - bBuffer1.Length)
            End If
        Next

        CryptDeriveKey = bReturn

    End Function

    ''' <summary>
    ''' Funcion para ajustar la paridad de una llave específica
    ''' </summary>
    ''' <param name="bKey">Llave a ajustar paridad</param>
    ''' <remarks>
    ''' Recorre cada byte de la llave; si la cantidad de bits en 1 es par,
    ''' invierte el último bit para dejar el byte con paridad impar.
    ''' </remarks>
    Private Sub MakeParity(ByVal bKey() As Byte)
        Dim sTemp As String
        Dim i As Integer
        Dim iCounter As Integer
        Dim sKeyParity As String = ""

        For i = 0 To bKey.Length - 1
            '**** Convertir a binario
            sTemp = Convert.ToString(bKey(i), 2).PadLeft(8, "0")
            '**** Contar los 1's
            iCounter = sTemp.Replace("0", "").Length
            '**** Definir los cambios en la paridad
            If iCounter Mod 2 = 0 Then
                '**** Cantidad par de 1's
                '     Si es uno el último bit poner 0 sino poner 1
                If sTemp.Substring(7, 1) = "1" Then
                    sKeyParity = sTemp.Substring(0, 7) & "0"
                Else
                    sKeyParity = sTemp.Substring(0, 7) & "1"
                End If
            Else
                '**** Cantidad impar de 1's
                sKeyParity = sTemp
            End If
            '**** Nueva llave ajustada de paridad
            bKey(i) = Convert.ToByte(sKeyParity, 2)
        Next

    End Sub

    ''' <summary>
    ''' Funcion <<Privada>> utilizada por los algoritmos DES y 3DES Single 
    ''' </summary>
    ''' <param name="Cadena">Cadena a padear</param>
    ''' <param name="PadFact">Factor de padeo ( obligatorio 8 )</param>
    ''' <param name="PadCar">Caracter de Padeo</param>
    ''' <returns>Cadena padeada</returns>
    ''' <remarks>Usado para los algoritmos DES y 3DES Single</remarks>
    Private Function PaddString(ByVal Cadena As String, ByVal PadFact As Integer, ByVal PadCar As String) As String
        Dim sReturn As String = ""

        sReturn = Cadena

        Do While Not ((Len(sReturn) / PadFact) - Fix(Len(sReturn) / PadFact) = 0)
            sReturn += PadCar
        Loop

        PaddString = sReturn

    End Function

#End Region

End Class
