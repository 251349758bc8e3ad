''' <summary>
''' Changes each character code by adding the code of a digit from the fixed key "123456789" plus
''' 64, then wraps the result into 0 to 255. DesencriptarStr subtracts the same amounts, which
''' undoes EncriptarStr. clsUSERS encodes passwords with EncriptarStr before it compares them and
''' decodes stored database passwords with DesencriptarStr.
''' </summary>
Public Class FuncionEncriptacion

    Public Shared Function EncriptarStr(ByVal S As String) As String
        Dim A As String = "123456789"
        Dim cls As Integer
        Dim Cle As Integer

        EncriptarStr = ""
        If Len(A) > 0 Then
            For cls = 1 To Len(S)
                Cle = AscW(Mid(S, cls, 1))
                If cls > Len(A) Then
                    ' After the ninth character the key index is cls Mod 9 + 1. Position 10 uses
                    ' "2" and position 18 uses "1".
                    Cle = Cle + AscW(Mid(A, cls Mod Len(A) + 1, 1)) + 64
                Else
                    Cle = Cle + AscW(Mid(A, cls, 1)) + 64
                End If
                ' For example, "A" (65) at position 1 gives 65 + 49 + 64 = 178. A code of 200
                ' gives 313, which wraps to 57.
                If Cle > 255 Then
                    Cle = Cle - 256
                End If

                EncriptarStr = EncriptarStr & ChrW(Cle)
            Next
        Else
            EncriptarStr = S
        End If
        Return EncriptarStr
    End Function

    Public Shared Function DesencriptarStr(ByVal S As String) As String
        Dim A As String = "123456789"
        Dim cls As Integer
        Dim Cle As Integer

        Dim result As String = ""
        If Len(A) > 0 Then
            For cls = 1 To Len(S)
                Cle = AscW(Mid(S, cls, 1))

                If cls > Len(A) Then
                    Cle = Cle - AscW(Mid(A, cls Mod Len(A) + 1, 1)) - 64
                Else
                    Cle = Cle - AscW(Mid(A, cls, 1)) - 64
                End If
                ' Code 57 at position 1 gives 57 - 49 - 64 = -56, which is restored to 200.
                If Math.Sign(Cle) = -1 Then
                    Cle = 256 + Cle
                End If

                result = result & ChrW(Cle)
            Next
        Else
            result = S
        End If
        Return result
    End Function

End Class
