Namespace SelreLin

    Public Class Encoder
        Friend Shared Function GetBytes(ByVal strInput As String) As Byte()
            ' Code page 1252 uses one byte per character, so the output length equals the string
            ' length. A Nothing string throws.
            Dim objEncoder As Text.Encoding = Text.Encoding.GetEncoding(1252)

            ' Convert the string into a byte array.
            Dim bytInput() As Byte = objEncoder.GetBytes(strInput)

            ' Return the byte array
            Return (bytInput)

        End Function

        Friend Shared Function GetString(ByVal bytInput() As Byte) As String
            ' Every byte yields exactly one character, so the string length equals the array
            ' length.
            Dim objEncoder As Text.Encoding = Text.Encoding.GetEncoding(1252)

            ' Convert the byte array into a string
            Dim strOutput As String = objEncoder.GetString(bytInput)

            ' Return the string
            Return (strOutput)
        End Function

    End Class

End Namespace
