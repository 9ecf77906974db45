Module Crypto
    '--------------------------------------------------------------------------
    ' Returns encrypted text or leaves it as plain text if no password is given
    '--------------------------------------------------------------------------
    Public Function EncryptText(ByVal strText As String, ByVal strPwd As String)
        Dim lngPwdChar As Integer
        Dim i As Integer
        Dim strEnc As String
        strPwd = UCase(strPwd)
        'Make sure there's a password
        If Len(strPwd) Then
            For i = 1 To Len(strText)
                lngPwdChar = Asc(Mid$(strText, i, 1))
                'Get password character
                lngPwdChar = lngPwdChar + Asc(Mid$(strPwd, i Mod Len(strPwd) + 1, 1))
                strEnc = strEnc & Chr$(lngPwdChar And 255)
            Next i
        Else
            strEnc = strText
        End If

        EncryptText = strEnc
    End Function

    '--------------------------------------------------------------------------
    ' Returns decrypted text or leaves it as encrypted text if no password is given
    '--------------------------------------------------------------------------
    Public Function DecryptText(ByVal strText As String, ByVal strPwd As String)
        Dim lngPwdChar As Integer
        Dim i As Integer
        Dim strDec As String
        strPwd = UCase(strPwd)
        'Make sure there's a password
        If Len(strPwd) Then
            For i = 1 To Len(strText)
                lngPwdChar = Asc(Mid$(strText, i, 1))
                'Get password character
                lngPwdChar = lngPwdChar - Asc(Mid$(strPwd, i Mod Len(strPwd) + 1, 1))
                strDec = strDec & Chr$(lngPwdChar And 255)
            Next i
        Else
            strDec = strText
        End If

        DecryptText = strDec
    End Function

End Module
