Imports System.Security.Cryptography



Public Class License
    Const VALID_CHARACTERS As String = "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ"
    Const DEFAULT_FORMAT As String = "&&&&&&&&&&&&&&&&"

    ''' <summary>
    ''' Builds one key character for each "&amp;" in sFormat, so the default format gives 16
    ''' characters. Each character is taken from ValidCharacters, and the key depends on the user
    ''' name, the application key and their lengths. IsGoodKey regenerates the key with this method
    ''' to check it.
    ''' </summary>
    Public Function CreateKey(ByVal ApplicationKey As String, ByVal UserName As String, Optional ByVal sFormat As String = DEFAULT_FORMAT, Optional ByVal ValidCharacters As String = VALID_CHARACTERS) As String

        Dim lp As Integer, HSV As Integer
        Dim UN As String, ALC As String, ULC As String, UC As String
        Dim RSVC As String  'Return Serial Number Value Characters

        UN = LCase(Trim(UserName))

        If Len(UN) = 0 Then
            MsgBox("Invalid Username")
            Return ""
        End If

        RSVC = ""

        For lp = 1 To CountAmpersands(sFormat)
            ' Position lp reads the (lp Mod length) + 1 character, so lp = 1 reads the second
            ' character. An empty ApplicationKey makes the Mod divide by zero and throw.
            ULC = Mid(UN, (lp Mod Len(UN)) + 1, 1)
            ALC = Mid(ApplicationKey, (lp Mod Len(ApplicationKey)) + 1, 1)
            HSV = (((Asc(ALC) * lp * Len(ApplicationKey)) + 1) Mod Len(ValidCharacters)) + 1
            ULC = Chr(Asc(ULC) Xor HSV)
            ' Len(UserName) is the raw length, so spaces around the name change the key even
            ' though UN is trimmed.
            HSV = (((Asc(ALC) * lp * Len(UserName)) + 1) Mod Len(ValidCharacters)) + 1
            ULC = Chr(Asc(ULC) Xor HSV)
            ' For example, with user "ab" and key "XY" at lp = 1, ULC is "b" (98) and ALC is "Y"
            ' (89). Both HSV values are 10, so ULC comes back to 98. Then 98 Xor 89 = 59, and 59
            ' Mod 34 + 1 = 26, which picks "R".
            UC = CStr(((Asc(ULC) Xor Asc(ALC)) Mod Len(ValidCharacters)) + 1)
            RSVC = RSVC & Mid(ValidCharacters, CInt(UC), 1)
        Next

        ' RSVC acts as the format string here. It holds no braces, so the result is RSVC
        ' unchanged, and sFormat only sets the length.
        Return String.Format(RSVC, sFormat)
    End Function

    Private Function CountAmpersands(ByVal Format As String) As Integer
        Dim lp As Integer
        Dim lc As Integer

        For lp = 1 To Len(Format)
            If Mid(Format, lp, 1) = "&" Then lc += 1
        Next
        Return lc
    End Function

    Public Function IsGoodKey(ByVal ApplicationKey As String, ByVal UserName As String, ByVal Key As String, Optional ByVal sFormat As String = DEFAULT_FORMAT, Optional ByVal ValidCharacters As String = VALID_CHARACTERS) As Boolean
        If UserName.Length > 0 And Key.Length > 0 Then
            ' Both sides are lower-cased and the entered key is trimmed, so case and outer spaces
            ' do not matter. An empty name or key returns False without building a key.
            If LCase(Trim(Key)) = LCase(CreateKey(ApplicationKey, UserName, sFormat, ValidCharacters)) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


End Class
