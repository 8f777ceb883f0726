' Provides string helpers that measure and cut text by ANSI byte width, where a character whose
' Asc code is below 0 or above 256 counts as two bytes and any other as one, plus character-based
' left and right parts, occurrence counting, text between two markers and padding. GetByte defines
' the width rule that SubByte repeats inline, and LeftByte and RightByte only turn their arguments
' into a start byte and length for SubByte.
Option Explicit On 

Public Class [String]

    ''' <summary>計算資料的Code占用字數</summary>
    ''' <param name="Value">要計算的原始資料</param>
    ''' <returns>Code占用字數</returns>
    ''' <remarks>一個ＤＢＣＳ(雙位元字元系統)字元使用二個位元表示，而一個英文字母使用一個位元表示！ </remarks>
    '===============================================================================
    Public Function GetByte(ByVal Value As String) As Short
        Dim sngI As Integer
        Dim sngByte As Short
        For sngI = 0 To Value.Length - 1
            Select Case Microsoft.VisualBasic.Asc(Value.Substring(sngI, 1))
                ' For example "A中" counts 1 + 2 = 3 when 中 is double-byte in the system code page;
                ' the Short total limits the result to 32767.
                Case Is < 0, Is > 256 : sngByte += 2S
                Case Else : sngByte += 1S
            End Select
        Next
        Return sngByte
    End Function
#Region "截取字串"
    ''' <summary>截取字串</summary>
    ''' <param name="Start">起始字元</param>
    ''' <param name="Length">要截取的長度</param>
    ''' <param name="Value">要截取的字串</param>
    ''' <returns>截取回的字串</returns>
    ''' <remarks>
    ''' loop i ,存取每一個文字，逐一載入 oneword
    ''' 起始字元 = 起始值至
    ''' 擷取字元 = 乘以 2
    ''' </remarks>
    ''' <example>SubByte(2, 5, "123456789")</example>
    '===============================================================================
    Public Function SubByte(ByVal Start As Integer, ByVal Length As Integer, ByVal Value As String) As String
        '修改歷程：
        '2004/12/22 建立此程式
        '===============================================================================
        Dim i, sngWordByte As Integer
        Dim k As Integer
        Dim strWord, strResult, strReturn As String

        strResult = ""
        strReturn = ""

        ' k is reused: first the total byte width, later the width of the current character.
        k = GetByte(Value)

        ' Start is a zero-based byte offset; one at or past the end returns "". Length is then cut
        ' back so it does not run past the last byte.
        If Start > k - 1 Then
            Return strReturn
        End If
        If Start + Length > k Then
            Length = k - Start
        End If

        '進行切換動作
        For i = 0 To Value.Length - 1
            '取出字元
            strWord = Value.Substring(i, 1)
            '取出文字占多少 Byte
            Select Case Microsoft.VisualBasic.Asc(strWord)
                Case Is < 0, Is > 256
                    sngWordByte += 2
                Case Else
                    sngWordByte += 1
            End Select

            ' True from the first character whose last byte reaches Start, so a wide character
            ' straddling Start is taken whole; SubByte(1, 2, "A中") skips "A" at byte 0 and returns
            ' "中" from bytes 1 and 2.
            If sngWordByte - 1 >= Start Then    '表示應該要開始處理
                k = GetByte(strWord)
                If Not (Start Mod 2 = 0) And strResult Is Nothing Then  '取樹為單數(可判斷為與前面的字元形成一個字元)
                    strResult = " "
                    Length = Length - 1
                    strWord = ""
                Else
                    Length = Length - k
                End If
                ' Length counts down the bytes still wanted, and at exactly 0 the result is
                ' complete. When a wide character would overrun, a space stands in for it, so
                ' SubByte(0, 2, "A中B") gives "A ".
                If Length >= 0 Then
                    strResult = strResult & strWord
                    If Length = 0 Then Return strResult
                Else
                    Return strResult & " "
                End If
            End If
        Next
        ' Reached only when the loop runs out before Length reaches 0, and then returns "".
        Return strReturn
    End Function
#End Region

    Public Function LeftByte(ByVal Value As String, ByVal Length As Integer) As String
        ' Byte-based left part: LeftByte("A中B", 3) gives "A中".
        Return SubByte(0, Length, Value)
    End Function
    Public Function RightByte(ByVal Value As String, ByVal Length As Integer) As String
        ' For example, RightByte("A中", 2) calls SubByte(1, 2, "A中") and gives "中". A Length past
        ' the start gives the whole string.
        Return SubByte(Math.Max(GetByte(Value) - Length, 0), Length, Value)
    End Function

#Region "LeftOf - 從左邊開始取出資料"
    ''' <summary>從左邊開始取出資料</summary>
    ''' <returns>取出的字串</returns>
    '===============================================================================
    Public Function LeftStr(ByVal Value As String, ByVal Length As Integer) As String
        Dim strResult As String = ""

        ' Counts characters, not bytes; a Length beyond the string shows an error box and returns
        ' "".
        If Length > Value.Length Then
            MsgBox("指定擷取的字串長度已超過索引！", MsgBoxStyle.Critical)
        Else
            Return Value.Substring(0, Length)
        End If
        Return strResult
    End Function
#End Region

#Region "RightOf - 從右邊開始取出資料"
    ''' <summary>從右邊開始取出資料</summary>
    ''' <returns>取出的字串</returns>
    '===============================================================================
    Public Function RightStr(ByVal Value As String, ByVal Length As Integer) As String
        Dim strResult As String = ""
        ' Same rule as LeftStr, but takes the last Length characters.
        If Length > Value.Length Then
            MsgBox("指定擷取的字串長度已超過索引！", MsgBoxStyle.Critical)
        Else
            Return Value.Substring(Value.Length - Length, Length)
        End If
        Return strResult
    End Function
#End Region

#Region "計算子字串的出現次數的計算"
    ''' <summary>計算子字串的出現的計算</summary>
    ''' <param name="Value">原始的字串</param>
    ''' <param name="SubString">要查詢的字串</param>
    ''' <returns>字串存在數</returns>
    '===============================================================================
    Public Function SubCount(ByVal Value As String, ByVal SubString As String) As Short
        '修改歷程：
        '2005/01/10 建立此程式
        '===============================================================================
        Dim sngI, sngCount As Short

        ' Each search restarts one character after the previous match start, so overlapping
        ' matches count: SubCount("aaa", "aa") is 2.
        Do While sngI <= Value.Length - 1
            sngI = CShort(Value.IndexOf(SubString, sngI))
            If sngI = -1 Then Exit Do
            sngI += 1S : sngCount += 1S
        Loop
        Return sngCount
    End Function
#End Region

#Region "取得兩個字串中的中間字串"
    ''' <summary>取得兩個字串中的中間字串</summary>
    ''' <param name="Value">原始的字串</param>
    ''' <param name="Char1">第一個所在字串</param>
    ''' <param name="Char2">第二個所在字串</param>
    ''' <returns>取得中間的字串(不含前後字串)</returns>
    '===============================================================================
    Public Function GetMidString(ByVal Value As String, ByVal Char1 As String, ByVal Char2 As String) As String
        '修改歷程：
        '2005/01/10 建立此程式
        '===============================================================================
        Dim sngIndex1, sngIndex2 As Short

        ' A missing Char1 leaves -1, which fails the check below even when Char2 is present.
        sngIndex1 = CShort(Value.IndexOf(Char1))
        sngIndex2 = CShort(Value.IndexOf(Char2, sngIndex1 + 1))
        If sngIndex1 <> -1 And sngIndex2 <> -1 Then
            ' Uses the first Char1 and the first Char2 after it, and treats Char1 as one character,
            ' e.g. GetMidString("a[bc]d", "[", "]") gives "bc".
            Return Value.Substring(sngIndex1 + 1, sngIndex2 - 1 - sngIndex1)
        End If
        Return ""
    End Function
#End Region

#Region "設定字串格式"
    ''' <summary>設定字串格式</summary>
    ''' <param name="Value">傳入的字串</param>
    ''' <param name="Code">要補進的字元</param>
    ''' <param name="FormatLength">欲轉成的長度</param>
    ''' <param name="Padding">補字串的方式，左邊或右邊</param>
    ''' <returns>轉完的字串</returns>
    '===============================================================================
    Public Function FormatString(ByVal Value As String, ByVal Code As String, _
                    ByVal FormatLength As Short, _
                    Optional ByVal Padding As PadType = PadType.emPadLeft) As String
        '修改歷程：
        '2005/09/13 新增此程式
        '===============================================================================
        If Padding = PadType.emPadLeft Then
            ' CChar uses only the first character of Code, so FormatString("7", "0", 3) gives
            ' "007"; a Value longer than FormatLength makes the count negative and New String
            ' throws.
            Value = New String(CChar(Code), FormatLength - Value.Length) & Value
        Else
            Value &= New String(CChar(Code), FormatLength - Value.Length)
        End If
        Return Value
    End Function

    Public Enum PadType
        emPadLeft = 0
        emPadRight = 1
    End Enum
#End Region

End Class
