' Validates entered identifiers and contact fields, returning "" when the value passes and a
' Chinese error message when it fails. CheckID is the only public entry: it accepts an empty value
' and hands any other to one private checker per IDType, with telephone and fax sharing TelOrFax
' under different field names. The checks are format and checksum rules only.
Option Explicit On
Option Strict On

Public Class Verify

    Public Enum IDType
        身份證字號 = 0
        公司統一編號 = 1
        電話號碼 = 2
        傳真號碼 = 3
        電子郵件 = 4
    End Enum

#Region "檢查 ID 格式"
    ''' <summary>檢查 ID 格式</summary>
    ''' <param name="Value">傳入欲檢查的參數內容</param>
    ''' <param name="checkType">要使用的 ID 型態方法
    '''     1. 身份證字號
    '''     2. 統一編號
    '''     3. 電話號碼
    '''     4. 傳真號碼
    '''     5. Email
    ''' </param>
    ''' <returns>當資料正確時傳回空值，錯誤時傳回錯誤說明</returns>
    Public Function CheckID(ByVal Value As String, ByVal checkType As IDType) As String
        Dim strMsg As String = ""


        ' An empty value is accepted here, so emptiness is never reported as an error.
        If Value = "" Then Return ""
        Select Case checkType
            Case IDType.身份證字號 : Return IDNumber(Value)
            Case IDType.公司統一編號 : Return CompanyID(Value)
            Case IDType.電話號碼 : Return TelOrFax(Value, "電話號碼")
            Case IDType.傳真號碼 : Return TelOrFax(Value, "傳真號碼")
            Case IDType.電子郵件 : Return E_Mail(Value)
        End Select
        Return strMsg
    End Function

#Region "身份證字號控制"
    Private Function IDNumber(ByVal Value As String) As String
        Dim check As Integer
        Dim strIDText, strTemp As String
        Dim lngID_Code As Integer
        Dim i As Integer

        '第一個是英文字母
        strIDText = Value.Substring(0, 1).ToUpper
        ' CheckID has ruled out an empty value; the rest must be exactly nine digits, as each "#"
        ' in the Like pattern matches one digit.
        strTemp = Value.Substring(1)
        If (strIDText < "A" Or strIDText > "Z") Then
            Return "身份證首碼不是英文字母！"
        Else
            If strTemp.Length <> 9 Then
                Return "錯誤的身份證編碼！" & vbCrLf & vbCrLf & "(正確編碼：1碼英文字母 + 9碼數字)"
            Else
                If Not strTemp Like "#########" Then
                    Return "身份證後九碼不是全部為數字！"
                End If
            End If
        End If

        ' The letter becomes a two-digit code: its place in this sequence plus 9, so A is 10, W is
        ' 32 and O is 35.
        lngID_Code = InStr("ABCDEFGHJKLMNPQRSTUVXYWZIO", strIDText) + 9
        ' Value now holds 11 digits: two for the letter, then the nine.
        Value = CStr(lngID_Code) & strTemp

        ' The first code digit plus the last digit, then the second code digit and the first eight
        ' of the nine digits weighted 9 down to 1. A123456789 becomes 10123456789 and sums to 1 +
        ' 9 + 0×9 + 1×8 + 2×7 + … + 8×1 = 130, which ends in 0, so it passes.
        check = CInt(Val(Value.Substring(0, 1)) + Val(Value.Substring(Value.Length - 1)))
        For i = 1 To 9
            check = CInt(check + Val(Value.Substring(i, 1)) * (10 - i))
        Next i
        If check Mod 10 = 0 Then
            Return ""
        Else
            Return "錯誤的身份證號碼！"
        End If
    End Function
#End Region

#Region "統一編號檢查"
    Private Function CompanyID(ByVal Value As String) As String
        Dim weight() As Integer = New Integer() {1, 2, 1, 2, 1, 2, 4, 1}
        Dim check, product As Integer
        Dim i As Integer

        If Not Value Like "########" Then
            Return "錯誤的統一編號！" & vbCrLf & vbCrLf & "(正確編碼：8碼數字)"
        End If

        ' Each digit times its weight; the tens and units digits of each product are added, so
        ' 4 × 7 = 28 adds 10. Valid when the sum is divisible by 5, or, when the seventh digit is
        ' 7, when the sum plus 1 is.
        For i = 0 To 7
            ' For example 12345678 gives products 1, 4, 3, 8, 5, 12, 28, 8, which add to
            ' 1+4+3+8+5+3+10+8 = 42, so it fails.
            product = CInt(Value.Substring(i, 1)) * weight(i)
            check += product \ 10 + product Mod 10
        Next i
        If check Mod 5 = 0 OrElse (Value.Substring(6, 1) = "7" AndAlso (check + 1) Mod 5 = 0) Then
            Return ""
        Else
            Return "錯誤的統一編號！"
        End If
    End Function
#End Region

#Region "電話或傳真資料檢查"
    Private Function TelOrFax(ByVal Value As String, ByVal FieldName As String) As String
        Dim i As Integer
        Dim strBuffer() As String
        Dim strMsg As String

        strBuffer = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "(", ")", "-", "/", "+", "#"}
        '先檢查是否含有正常的字元
        strMsg = ""
        For i = 0 To Value.Length - 1
            ' Each disallowed character is listed once per occurrence, so spaces, dots or letters
            ' all appear in the message; the trailing 、 is cut off below.
            If Array.IndexOf(strBuffer, Value.Substring(i, 1)) = -1 Then
                strMsg = strMsg & "【" & Value.Substring(i, 1) & "】、"
            End If
        Next
        If strMsg <> "" Then
            strMsg = FieldName & "中含有錯誤的字元！" & vbCrLf & strMsg.Substring(0, strMsg.Length - 1)
        Else
            ' Split yields one more piece than there are separators, so more than two pieces means
            ' two or more of that bracket.
            If Value.Split("("c).Length > 2 Then
                strMsg = FieldName & "有兩個以上的（。" & vbCrLf
            End If
            If Value.Split(")"c).Length > 2 Then
                strMsg = FieldName & "有兩個以上的 ）。" & vbCrLf
            End If
            ' Runs only when there is at most one of each bracket, so equal piece counts with "("
            ' before ")" mean a matched pair.
            If strMsg = "" Then
                ' A "(" without ")", or a ")" without "(", fails here too.
                If Value.Split("("c).Length <> Value.Split(")"c).Length OrElse Value.IndexOf("(") > Value.IndexOf(")") Then
                    strMsg = FieldName & "中的左右小括號未對稱！"
                End If
            End If
        End If
        Return strMsg
    End Function
#End Region

#Region "Email資料檢查"
    Private Function E_Mail(ByVal Value As String) As String
        Dim strMsg As String = ""
        ' Only presence is checked, in any order or position, so "@." passes; both messages can be
        ' returned together.
        If Value.IndexOf("@") = -1 Then
            strMsg = "電子郵件中缺少 @ 的符號！" & vbCrLf
        End If
        If Value.IndexOf(".") = -1 Then
            strMsg = strMsg & "電子郵件中缺少 . 的符號！"
        End If
        Return strMsg
    End Function
#End Region

#End Region

End Class
