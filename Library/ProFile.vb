' Reads and writes Windows INI files through the ANSI kernel32 profile functions, and writes and
' reads plain text files in the system ANSI code page. The five Declare statements are aliases of
' two API functions that differ only in which arguments are typed Integer or marshaled as LPStr,
' so that 0 or Nothing reaches the API as a null pointer. GetSection and GetKeyWord depend on
' that: a null section or key makes the API fill the buffer with a null-separated list of names,
' which GetArrayString splits. GetIni sizes its buffer from MaxBuffer, while the two list readers
' use a fixed 1024.
Option Explicit On 
Option Strict On

Public Class ProFile
    '設定最大的資料緩衝區
    Private miMaxBuffer As Integer = 1024

#Region "Win API Method"
    '通知作業系統，準備讀取或寫入的 Key 名稱與位置
    Private Declare Function GetPrivateProfileStringNullKey Lib "Kernel32" Alias "GetPrivateProfileStringA" _
            (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, _
             ByVal lpDefault As String, ByVal lpReturnedString As String, _
             ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    '通知作業系統，準備讀取或寫入的 Section 名稱與位置
    Private Declare Function GetPrivateProfileStringNullSection Lib "Kernel32" Alias "GetPrivateProfileStringA" _
            (ByVal lpApplicationName As Integer, ByVal lpKeyName As Integer, _
             ByVal lpDefault As String, ByVal lpReturnedString As String, _
             ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    '將文字資料寫入到制定的 ini 檔案中
    Private Declare Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileStringA" _
           (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
            ByVal lpString As String, ByVal lpFileName As String) As Integer

    '刪除 Key 或 Section 用：以 LPStr 傳入，Nothing 才會傳成 Null
    Private Declare Function WritePrivateProfileStringNull Lib "Kernel32" Alias "WritePrivateProfileStringA" _
           (ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) As Integer

    '讀取 ini 檔案中所有的資料
    Private Declare Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileStringA" _
            (ByVal Section As String, _
             ByVal KeyWord As String, ByVal lpDefault As String, ByVal Buffer As String, _
             ByVal nSize As Integer, ByVal FileName As String) As Integer
#End Region

#Region "設定物件的屬性"
    ''' <summary>作緩衝處理目前所能設定的最大值</summary>
    ''' <value>數字</value>
    ''' <returns>決定所要緩衝的最大數量</returns>
    ''' <remarks>
    ''' 設定最大緩衝處理的數值
    ''' 預設為 1024，可以依照使用者所需求的去做調整
    ''' </remarks>
    Public Property MaxBuffer() As Integer
        Get
            Return miMaxBuffer
        End Get
        Set(ByVal Value As Integer)
            ' No range check is made; GetIni needs room for at least the terminating null, or its
            ' search for the end of the value fails.
            miMaxBuffer = Value
        End Set
    End Property
#End Region

#Region "新增資料到 Ini 檔案中"
    ''' <summary>將資料寫入制定的 ini 檔案中</summary>
    ''' <param name="FileName">存取檔案路徑名稱</param>
    ''' <param name="Section">儲存區域</param>
    ''' <param name="KeyWord">資料的關鍵字</param>
    ''' <param name="Value">要存取的資料文字資料</param>
    Public Sub WriteIni(ByVal FileName As String, ByVal Section As String, ByVal KeyWord As String, ByVal Value As String)
        Dim Ret As Integer

        ' Nothing for KeyWord reaches the API as a null key, which deletes the whole Section;
        ' Nothing for Value with a key deletes only that key. Otherwise the key is created or
        ' overwritten with Value.
        If KeyWord Is Nothing Or Value Is Nothing Then
            Ret = WritePrivateProfileStringNull(Section, KeyWord, Value, FileName)
        Else
            Ret = WritePrivateProfileString(Section, KeyWord, Value, FileName)
        End If
    End Sub
#End Region

#Region "讀取 Ini 中的資料"
    ''' <summary>讀取 Ini 資料檔案中的存取資料</summary>
    ''' <param name="FileName">存取檔案路徑名稱</param>
    ''' <param name="Section">儲存區域</param>
    ''' <param name="KeyWord">資料的關鍵字</param>
    ''' <returns>使用關鍵字所傳回來的值</returns>
    ''' <remarks>使用者可以依 Section 和 KeyWord 來查出相對應的資料值</remarks>
    Public Function GetIni(ByVal FileName As String, ByVal Section As String, ByVal KeyWord As String) As String
        Dim Ret As Integer
        ' Filled with spaces rather than nulls, so after the call the first null marks the end of
        ' what the API wrote; Declare passes the String as a writable ANSI buffer and copies the
        ' result back.
        Dim sBuffer As String = New String(" "c, MaxBuffer)
        Dim AllVal As String = ""
        ' The empty default means a missing section or key returns "".
        Ret = GetPrivateProfileString(Section, KeyWord, AllVal, sBuffer, MaxBuffer, FileName)
        Ret = sBuffer.IndexOf(ControlChars.NullChar)
        ' Everything before the first null is the value.
        Return sBuffer.Substring(0, Ret)
    End Function
#End Region

#Region "取得所有可用的區域值"
    ''' <summary>取得 Ini 檔案中所有的存取區域的資料</summary>
    ''' <param name="FileName">存取檔案路徑名稱</param>
    ''' <returns>傳回該檔案內的所有區域名稱值</returns>  
    Public Function GetSection(ByVal FileName As String) As String()
        Dim Ret As Integer
        Dim sBuffer As String = New String(" "c, 1024)
        Dim i, j As Integer
        Dim AllVal As String = ""

        i = 0 : j = 0
        ' Section and key both passed as 0 become null pointers, so the API writes every section
        ' name, each followed by a null, with one more null after the last; a list longer than
        ' 1024 characters is cut short.
        Ret = GetPrivateProfileStringNullSection(i, j, AllVal, sBuffer, 1024, FileName)
        Return GetArrayString(sBuffer)
    End Function

    ''' <summary>取得 Ini 檔案中所有的關鍵字名稱</summary>
    ''' <param name="FileName">存取檔案路徑名稱</param>
    ''' <param name="Section">存取區域名稱</param>
    ''' <returns>傳回該檔案內所要要求的 Section 的所有關鍵字名稱值</returns>
    Public Function GetKeyWord(ByVal FileName As String, ByVal Section As String) As String()
        Dim Ret As Integer
        Dim sBuffer As String = New String(" "c, 1024)
        Dim i As Integer
        Dim AllVal As String = ""

        i = 0
        ' Key passed as 0 asks for the names of every key in Section, in the same null-separated
        ' form.
        Ret = GetPrivateProfileStringNullKey(Section, i, AllVal, sBuffer, 1024, FileName)
        Return GetArrayString(sBuffer)
    End Function
#End Region

#Region "寫入資料到文字檔中"
    ''' <summary>寫入資料到文字檔中</summary>
    ''' <param name="FileName">文字檔名</param>
    ''' <param name="Message">寫入文字檔中的內容</param>
    ''' <param name="Append">是否是要附加的方式寫入，當為否時則為新增的方式處理</param>
    Public Sub WriteTxt(ByVal FileName As String, ByVal Message As String, Optional ByVal Append As Boolean = True)
        ' Append True adds to the end of the file and False overwrites it. Both write in the
        ' system ANSI code page and end Message with CR LF, the line end that ReadText splits at.
        Dim objText As System.IO.StreamWriter
        '指定檔案以 Append 的方式開啟
        objText = New System.IO.StreamWriter(FileName, Append, System.Text.Encoding.Default)
        Try
            objText.NewLine = vbCrLf
            objText.WriteLine(Message)
        Finally
            ' Close flushes and releases the file even when the write throws.
            objText.Close()
        End Try
    End Sub
#End Region

#Region "讀取文字檔中的資料"
    ''' <summary>讀取文字檔中的資料</summary>
    ''' <param name="FileName">檔案路徑名稱</param>
    ''' <returns>讀取文字檔案中所含有的資料</returns>
    ''' <remarks>讀取文件檔名中的所有資料，並轉成字串陣列傳回，注意：允許為 Unicode 格式編碼</remarks>
    Public Function ReadText(ByVal FileName As String) As String()
        Dim sngI, sngJ As Integer
        Dim strWordBuffer As String
        Dim objText As System.IO.StreamReader

        Dim strResult As String = ""
        Dim strline As String
        Dim strAllData() As String = Nothing
        'Open File
        objText = New System.IO.StreamReader(FileName, System.Text.Encoding.Default)   '所顯示的語系為系統語系
        Try
            ' This StreamReader constructor still honours a byte order mark, so a Unicode file
            ' with a BOM is decoded by that mark; without one the ANSI code page is used.
            strline = objText.ReadToEnd
        Finally
            objText.Close()
        End Try
        '取得所有資料
        For sngI = 0 To strline.Length - 1
            strWordBuffer = strline.Substring(sngI, 1)

            ' CR ends a line and every LF is dropped, so "a" CR LF "b" and "a" CR "b" both give
            ' {"a", "b"}, while "a" LF "b" gives {"ab"}. An empty line between two CRs is kept as
            ' "".
            If strWordBuffer = Chr(13) Then             '將字元 Chr(13) + Chr(10) 取代為Chr(13)
                ReDim Preserve strAllData(sngJ)
                strAllData(sngJ) = strResult
                sngJ += 1
                strResult = ""
            ElseIf strWordBuffer <> Chr(10) Then
                strResult += strWordBuffer
            End If
        Next sngI
        ' Text after the last CR is kept only when nonempty, so a trailing CR LF adds no empty
        ' line; an empty file returns Nothing.
        If strResult <> "" Then
            ReDim Preserve strAllData(sngJ)
            strAllData(sngJ) = strResult
        End If
        Return strAllData
    End Function

    ''' <summary>將資料文字字串轉換為陣列型態</summary>
    ''' <param name="Value">資料文字字串</param>
    ''' <returns>傳回分解後的陣列</returns>
    ''' <remarks>
    ''' 確認當字元為 Null 時，檢查其下一個字元是否為 Null，是時即進行倒傳處理
    ''' 否時則設定目前的陣列為只有一個的型態</remarks>
    Private Function GetArrayString(ByVal Value As String) As String()
        ' Each null closes the current name, and a null with no name before it, the second null of
        ' the final pair, ends the scan. For example "A", null, "B", null, null gives {"A", "B"};
        ' characters after the last null-closed name are dropped.
        Dim sngI, sngJ As Integer
        Dim strWordBuffer As String
        Dim strOneValue() As String = Nothing
        Dim strResult As String = ""
        '取出資料
        For sngI = 0 To Value.Length - 1
            strWordBuffer = Value.Substring(sngI, 1)
            If strWordBuffer = ControlChars.NullChar Then   '當目前所指定的字元為 Null 時
                If strResult = "" Then
                    ' A null at the very start means an empty list; the result is then a
                    ' one-element array whose element is Nothing.
                    If sngI = 0 Then
                        ReDim strOneValue(0)
                        Exit For
                    Else
                        Exit For
                    End If
                Else    '儲存資料，並處理下一個資料
                    ReDim Preserve strOneValue(sngJ)
                    strOneValue(sngJ) = strResult
                    sngJ += 1
                    strResult = ""
                End If
            Else    '一般字元
                strResult += strWordBuffer
            End If
        Next sngI

        ' Returns Nothing when Value contains no null at all.
        Return strOneValue
    End Function
#End Region

End Class
