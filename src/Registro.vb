''' <summary>
''' Reversible encoding of passwords: each UTF-8 byte as two upper-case hex digits, so the same
''' input always gives the same output, and the output holds no "=", "|" or line break.
''' </summary>
Public Module Registro

    Public Function Encripta(ByVal texto As String) As String
        Return BitConverter.ToString(System.Text.Encoding.UTF8.GetBytes(texto)).Replace("-", "")
    End Function

    Public Function DesEncripta(ByVal texto As String) As String
        Dim bytes(texto.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(texto.Substring(i * 2, 2), 16)
        Next
        Return System.Text.Encoding.UTF8.GetString(bytes)
    End Function

End Module
