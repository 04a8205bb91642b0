Imports System.Security.Cryptography

Public Class Encrypt

    Public Shared Function EncStr(ByVal sInpStr As String) As String
        Dim sArray As Byte()
        Dim hArray As Byte()

        ' Characters outside ASCII become question marks here, so such inputs hash the same as
        ' their "?" form.
        sArray = System.Text.Encoding.ASCII.GetBytes(sInpStr)
        Dim objsha1 As SHA1Managed = New SHA1Managed

        hArray = objsha1.ComputeHash(sArray)

        Dim retStr As String
        retStr = ""
        For Each b As Byte In hArray
            ' Hex adds no leading zero, so byte 10 gives "A" and byte 171 gives "AB"; the result
            ' is 20 to 40 uppercase characters.
            retStr += Hex(b)
        Next
        EncStr = retStr
    End Function

End Class
