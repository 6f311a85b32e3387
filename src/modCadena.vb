Option Strict On

Imports System.Text

Module modCadena

    ' Módulo de putilidad para trabajar con cadenas de datos
    ' Se encontraron estas funciones en la web
    ' Conversion de Cadena a hexadecimal y viceversa
    Public Function HexStringToByteArray(ByVal s As String) As Byte()

        Dim b() As Byte
        Dim i As Integer = 0
        Dim j As Integer = 0
        ReDim b(s.Length \ 2 - 1)
        While i < s.Length
            b(j) = Convert.ToByte(s.Substring(i, 2), 16)
            i += 2
            j += 1
        End While

        Return b

    End Function

    Public Function ByteArrayToHexString(ByVal bData() As Byte) As String

        Dim sResult As String
        Dim oSBuilder As StringBuilder = New StringBuilder()

        For i As Integer = 0 To bData.GetUpperBound(0)
            oSBuilder.AppendFormat("{0:X2}", bData(i))
        Next

        sResult = oSBuilder.ToString()
        oSBuilder = Nothing

        ByteArrayToHexString = sResult

    End Function

    Public Function GetBytesFromString(ByVal str As String) As Byte()

        GetBytesFromString = System.Text.Encoding.GetEncoding( _
                        System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage) _
                        .GetBytes(str)

    End Function

    Public Function GetStringFromBytes(ByVal b() As Byte) As String

        GetStringFromBytes = New String( _
                        System.Text.Encoding.GetEncoding( _
                        System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage) _
                        .GetChars(b))

    End Function
    ' Fin de funciones extraidas de la web

End Module
