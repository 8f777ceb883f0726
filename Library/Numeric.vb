' Converts digits and letters between half-width and full-width or Chinese-numeral forms, converts
' numbers between bases, and spells a digit string in uppercase Chinese numerals with place units.
' Full and Half only pick one of four lookup tables and hand it to Transfer, which maps each
' character by its index in that table. Carry goes through a Long: GetNum adds up each digit's
' weighted value, then repeated division with GetCode writes the digits of the new base.
' ConvertToNT calls Full to turn each digit into its uppercase numeral before adding the unit.
Option Explicit On 

Public Class Numeric

    '進制程式可表示法：0~9 A~Z，0~Z
    Private Type0() As String = New String() {"Ａ", "Ｂ", "Ｃ", "Ｄ", "Ｅ", "Ｆ", "Ｇ", "Ｈ", "Ｉ", "Ｊ", "Ｋ", "Ｌ", "Ｍ", _
            "Ｎ", "Ｏ", "Ｐ", "Ｑ", "Ｒ", "Ｓ", "Ｔ", "Ｕ", "Ｖ", "Ｗ", "Ｘ", "Ｙ", "Ｚ", _
            "ａ", "ｂ", "ｃ", "ｄ", "ｅ", "ｆ", "ｇ", "ｈ", "ｉ", "ｊ", "ｋ", "ｌ", "ｍ", _
            "ｎ", "ｏ", "ｐ", "ｑ", "ｒ", "ｓ", "ｔ", "ｕ", "ｖ", "ｗ", "ｘ", "ｙ", "ｚ"}
    ''' <summary>
    ''' Type1 to Type3 hold the ten digit forms in value order, so a digit's value is its index;
    ''' Type0 above holds Ａ to Ｚ at 0 to 25 and ａ to ｚ at 26 to 51, the offsets Transfer relies on.
    ''' </summary>
    Private Type1() As String = New String() {"０", "１", "２", "３", "４", "５", "６", "７", "８", "９"}
    Private Type2() As String = New String() {"○", "一", "二", "三", "四", "五", "六", "七", "八", "九"}
    Private Type3() As String = New String() {"零", "壹", "貳", "參", "肆", "伍", "陸", "柒", "捌", "玖"}

    Public Enum NumericType
        英文字母 = 0
        阿拉伯數字 = 1
        小寫中文 = 2
        大寫中文 = 3
    End Enum

#Region "半形轉換為全形"
    ''' <summary>數字字串半形轉全形</summary>
    ''' <param name="Value">原字串內容</param>
    ''' <param name="TypeMode">目的數字的型別</param>
    Public Function Full(ByVal Value As String, ByVal TypeMode As NumericType) As String
        Dim aryType() As String = Nothing
        Dim blnEng As Boolean = False

        '產生目的文字主陣列
        Select Case TypeMode
            ' Only the letter table sets blnEng, which tells Transfer to map A to Z and a to z
            ' instead of 0 to 9; in that mode digits pass through unchanged.
            Case NumericType.英文字母 : aryType = Type0 : blnEng = True
            Case NumericType.阿拉伯數字 : aryType = Type1
            Case NumericType.小寫中文 : aryType = Type2
            Case NumericType.大寫中文 : aryType = Type3
        End Select
        ' True selects the narrow-to-wide direction, so Full("A1", 英文字母) gives "Ａ1" and
        ' Full("305", 小寫中文) gives "三○五".
        Return Transfer(Value, aryType, True, blnEng)
    End Function
#End Region

#Region "全形轉換為半形"
    ''' <summary>數字字串全形轉半形</summary>
    ''' <param name="Value">原字串內容</param>
    ''' <param name="TypeMode">目的數字的型別</param>
    Public Function Half(ByVal Value As String, ByVal TypeMode As NumericType) As String
        Dim aryType() As String = Nothing
        Dim blnEng As Boolean = False

        '產生目的文字主陣列
        Select Case TypeMode
            Case NumericType.英文字母 : aryType = Type0 : blnEng = True
            Case NumericType.阿拉伯數字 : aryType = Type1
            Case NumericType.小寫中文 : aryType = Type2
            Case NumericType.大寫中文 : aryType = Type3
        End Select
        ' False selects the reverse lookup, so Half("參伍", 大寫中文) gives "35"; a wide character
        ' missing from the chosen table is kept as it is.
        Return Transfer(Value, aryType, False, blnEng)
    End Function
#End Region

#Region "進位計算"
    ''' <summary>進位(OriCarry → NewCarry)計算</summary>
    ''' <param name="Value">欲計算的數字，Ex: ABCD_1234</param>
    ''' <param name="OriCarry">原進位制</param>
    ''' <param name="NewCarry">預計變更的進位制數字，ex：12</param>
    ''' <param name="ReturnLen">預計變更後的數字，需要回送的制定最小長度</param>
    ''' <remarks>2005/10/14</remarks>
    ''' <example>
    ''' 將十六進位（OriCarry 16）的 FFEF 轉換為二進位（NewCarry 2）表示結果：1111111111101111(二進制)<br/>
    ''' txt.Text = Carry("FFEF", 16, 2, 0)<br/>
    ''' 將十六進位（OriCarry 16）的 FFE 轉換為二進位（NewCarry 2）表示，要回傳的長度為 20 碼，結果 00000000111111111110<br/>
    ''' txt.Text = Carry("FFE", 16, 2, 20)<br/>
    ''' 將二進位（OriCarry 2）的 11111111111 轉換為十六進位（NewCarry 16）表示，要回傳的長度為 3 碼，結果 7FF<br/>
    ''' txt.Text = Carry("11111111111", 2, 16,3)<br/>
    ''' </example>
    '===============================================================================
    Public Function Carry(ByVal Value As String, ByVal OriCarry As Integer, ByVal NewCarry As Short, Optional ByVal ReturnLen As Short = 0) As String
        '修改歷程：
        '2005/10/14 原程式
        '===============================================================================
        Dim sngI As Integer
        Dim lngTemp As Long                       '暫存資料
        Dim strWord As String                     '每一個資料的位數    
        Dim strReturn As String                   '回傳資料
        Dim lngMod As Long = 0L                   '餘數

        lngTemp = 0                                 '暫存資料初始化
        strReturn = ""                              '回傳資料初始化
        '將原資料轉換成十進制的數字
        For sngI = 0 To Value.Length - 1
            strWord = Value.Substring(sngI, 1)      '取出字元
            ' Only 0 to 9 and uppercase A to Z are accepted; a lowercase letter or any other
            ' character shows an error box and returns "" without converting anything.
            If (strWord >= "0" And strWord <= "9") Or (strWord >= "A" And strWord <= "Z") Then
                ' The exponent is the character's distance from the right end, so in "FF" base 16
                ' the first F adds 15 × 16 = 240 and the second adds 15, total 255. GetNum gives 0
                ' for a letter whose value is not below OriCarry, so such a letter drops out
                ' without an error.
                lngTemp += GetNum(strWord, CShort(OriCarry), CShort(Value.Length - 1 - sngI))
            Else
                MsgBox("原字串中有不合法的字元「" & strWord & "」！", MsgBoxStyle.Critical)
                Return ""
            End If
        Next sngI
        '將十進制數字換算成所要求的進制
        Do
            ' Each remainder is the next digit from the right. For "11111111111" in base 2 (2047)
            ' to base 16: 2047 mod 16 = 15 writes "F" and leaves 127, 127 mod 16 = 15 writes "FF"
            ' and leaves 7, which is below 16 and is written last, giving "7FF". An input of 0
            ' yields "0".
            lngMod = lngTemp Mod NewCarry
            lngTemp = (lngTemp \ NewCarry)
            strReturn = GetCode(CShort(lngMod)) & strReturn

            ' A zero quotient is not written, so 10 in base 16 is "A", not "0A".
            If lngTemp < NewCarry Then
                If lngTemp > 0 Then strReturn = GetCode(CShort(lngTemp)) & strReturn
                Exit Do
            End If
        Loop
        '進行補零作業
        If ReturnLen <= strReturn.Length Then                          '傳入的長度 < 目前長度，則看棄還是顯示全部
            ' A ReturnLen of 0 means no fixed length. A smaller nonzero ReturnLen keeps only the
            ' rightmost digits, so 255 to base 16 ("FF") with ReturnLen 1 gives "F".
            If ReturnLen = 0 Or ReturnLen = strReturn.Length Then
                Return strReturn
            Else
                Return strReturn.Substring(strReturn.Length - ReturnLen, ReturnLen)
            End If
        End If
        ' Pads on the left: "FFE" in base 16 is 4094, which is "111111111110" in base 2 (12
        ' digits), so ReturnLen 20 adds 8 zeros.
        strWord = New String("0"c, ReturnLen - strReturn.Length) '執行補零作業
        strReturn = strWord & strReturn
        Return strReturn
    End Function
#End Region

#Region "將數字轉換為自然數形式(12,456 → 一萬二千四百五十六)"
    ''' <summary>將數字轉換為自然數的文字敘述，此版本最大只能為京，與一般所使用的計算單位有些許的差異！</summary>
    ''' <param name="Value">數字串</param>
    ''' <returns>文字敘述</returns>
    ''' <remarks>最大只可以轉換為京，超過則一率傳回原有的數字內容
    ''' 「京」的數字計算：1京 == 1億兆！
    ''' </remarks>
    Public Function ConvertToNT(ByVal Value As String) As String
        '如果傳入的數字大於 20 位，則原值傳回
        If Value.Length > 20 Then Return Value

        Dim i As Integer
        Dim sngWhereNum As Short
        Dim sngI, sngJ As Integer
        Dim sngStart As Integer
        Dim strUnit As String
        Dim strNum As String
        Dim strResult As String
        ' Each entry is the digit place, counted from the right, where a group starts: the 17th
        ' digit starts 京, the 13th 兆, the 9th 億, the 5th 萬 and the 1st the plain units. A 20-digit
        ' value therefore starts in the 仟 place of the 京 group.
        Dim aryPoint() As Short = New Short() {17, 13, 9, 5, 1}

        strUnit = ""
        strResult = ""
        '依照所在位數加入正確的單位
        For sngI = 0 To Value.Length - 1
            ' strNum.Length is the number of digits from this one to the end, which is this
            ' digit's place counted from the right.
            strNum = Value.Substring(sngI)
            ' Value must hold only digits; a letter or other non-digit makes CShort throw.
            sngWhereNum = CShort(Value.Substring(sngI, 1))
            ' The search starts at the previous digit's group, since moving right never enters a
            ' larger group; the first entry the remaining length reaches is this digit's group.
            For sngJ = sngStart To aryPoint.Length - 1
                If strNum.Length >= aryPoint(sngJ) Then
                    '取得單位
                    Select Case strNum.Length - aryPoint(sngJ)
                        ' The offset inside the group, 0 to 3, picks 拾, 佰 or 仟; offset 0 takes the
                        ' group's own unit instead.
                        Case 3 : strUnit = "仟"
                        Case 2 : strUnit = "佰"
                        Case 1 : strUnit = "拾"
                        Case 0 : Select Case sngJ
                                Case 0 : strUnit = "京"
                                Case 1 : strUnit = "兆"
                                Case 2 : strUnit = "億"
                                Case 3 : strUnit = "萬"
                                Case 4 : strUnit = ""
                            End Select
                    End Select
                    ' i counts zeros since the last nonzero digit. A zero at a group start still
                    ' writes the group unit while that group had a nonzero digit (i < 3), e.g.
                    ' "1000000" gives "壹佰萬". An all-zero group writes nothing, and the next
                    ' nonzero digit writes the one "零", e.g. "100000001" gives "壹億零壹".
                    If strNum.Length - aryPoint(sngJ) = 0 Then
                        If sngWhereNum = 0 Then
                            If i < 3 Then strResult += strUnit
                            i += 1
                        Else
                            ' sngWhereNum is passed to Full as its digit text and mapped through
                            ' Type3, so 4 becomes "肆".
                            strResult = strResult & IIf(i > 0, "零", "") & Full(sngWhereNum, NumericType.大寫中文) & strUnit
                            i = 0
                        End If
                    Else
                        If sngWhereNum <> 0 Then
                            If i = 0 Then
                                strResult += Full(sngWhereNum, NumericType.大寫中文) + strUnit
                            Else
                                strResult += "零" + Full(sngWhereNum, NumericType.大寫中文) + strUnit
                            End If
                            i = 0
                        Else
                            i += 1
                        End If
                    End If
                    ' Trace for "12456": 1 has 5 digits left and matches 5 at offset 0, giving
                    ' "壹萬"; 2, 4 and 5 then take 仟, 佰 and 拾 in the units group and 6 takes no
                    ' unit, so the result is "壹萬貳仟肆佰伍拾陸".
                    sngStart = sngJ
                    Exit For
                End If
            Next sngJ
        Next sngI
        ' Drop a trailing "零", if any. An empty Value returns "".
        If strResult <> "" AndAlso strResult.Substring(strResult.Length - 1, 1) = "零" Then
            strResult = strResult.Substring(0, strResult.Length - 1)
        End If
        Return strResult
    End Function
#End Region

#Region "數字全－半形轉換後換"
    ''' <summary>
    ''' Converts Value one character at a time with NumStr as the lookup table. The table index is
    ''' the narrow character's value: the digit itself, or 0 to 25 for A to Z and 26 to 51 for a to
    ''' z when English is True. H_F True goes from narrow to wide and False goes back.
    ''' </summary>
    Private Function Transfer(ByVal Value As String, ByVal NumStr() As String, _
                ByVal H_F As Boolean, ByVal English As Boolean) As String
        Dim sngI, sngFind As Integer
        Dim strWord, strResult As String

        strWord = ""
        strResult = ""
        For sngI = 0 To Value.Length - 1
            strWord = Value.Substring(sngI, 1)
            ' A character counts as wide when Asc returns below 0 or above 256, which is how a
            ' double-byte character of the system ANSI code page comes back. In either direction a
            ' character already in the target width is copied unchanged.
            If H_F = True Then  '半形轉全形
                '先判斷是否已經為全形，是就直接回傳！
                If Asc(strWord) < 0 Or Asc(strWord) > 256 Then
                    strResult &= strWord
                Else
                    If English = True Then  '處理英文字母
                        If (strWord >= "A" And strWord <= "Z") Or (strWord >= "a" And strWord <= "z") Then
                            If strWord >= "A" And strWord <= "Z" Then
                                ' 65 is Asc("A"), so "C" takes NumStr(2); lowercase subtracts 97
                                ' and adds 26, so "c" takes NumStr(28).
                                strResult = strResult & NumStr(Asc(strWord) - 65)
                            Else
                                strResult = strResult & NumStr(Asc(strWord) - 97 + 26)
                            End If
                        Else
                            strResult &= strWord
                        End If
                    Else
                        If strWord >= "0" And strWord <= "9" Then
                            ' The digit value is the index, so "7" takes the table's eighth entry.
                            strResult = strResult & NumStr(Integer.Parse(strWord))
                        Else
                            strResult &= strWord
                        End If
                    End If
                End If
            Else '全形轉半形
                '先判斷是否已經為半形，是就直接回傳！
                If Asc(strWord) >= 0 And Asc(strWord) <= 256 Then
                    strResult &= strWord
                Else
                    ' An exact match on the single character; a wide character not found falls
                    ' through and is copied as it is.
                    sngFind = Array.IndexOf(Of String)(NumStr, strWord)
                    If sngFind <> -1 Then   '有找到，所以作替換動作！
                        If English = True Then
                            ' Indexes 26 to 51 are the lowercase half of Type0, so index 28
                            ' becomes Chr(99), "c"; indexes 0 to 25 become "A" to "Z".
                            If sngFind > 25 Then
                                strResult = strResult & Chr(sngFind - 26 + 97)
                            Else
                                strResult = strResult & Chr(sngFind + 65)
                            End If
                        Else
                            ' For the digit tables the index is the digit, so "柒" from Type3
                            ' becomes "7".
                            strResult &= sngFind.ToString()
                        End If
                    Else    'Not find
                        strResult &= strWord
                    End If
                End If
            End If
        Next sngI
        Return strResult
    End Function
#End Region

#Region "取得資料進制轉換後的資料"
    ''' <summary>
    ''' Turns a digit value into its character: 0 to 9 as their text, 10 and up as Chr(value + 55),
    ''' so 10 is "A" and 35 is "Z".
    ''' </summary>
    Private Function GetCode(ByVal Value As Short) As String
        If Value >= 10 Then
            Return Chr(Value + 55)
        Else
            Return Value.ToString()
        End If
    End Function
#End Region

#Region "取得指定單字的數字值"
    ''' <summary>
    ''' Returns the character's digit value times Carry raised to CurNo; the power is computed as a
    ''' Double and CLng converts the product back to a Long.
    ''' </summary>
    Private Function GetNum(ByVal Word As String, ByVal Carry As Short, ByVal CurNo As Short) As Long
        If IsNumeric(Word) Then     'Word = 0~9 的數字
            Return CLng(Integer.Parse(Word) * (Carry ^ CurNo))
        Else
            ' A letter counts as Asc minus 55 (A = 10); when that value is not below Carry it adds
            ' 0 instead of raising an error.
            If (Carry - (Asc(Word) - 55)) > 0 Then
                Return CLng((Asc(Word) - 55) * (Carry ^ CurNo))
            Else
                Return 0
            End If
        End If
    End Function
#End Region
End Class
