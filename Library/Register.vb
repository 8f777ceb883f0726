' Reads, writes and deletes registry values and subkeys under one of five root keys, always below
' a Software subkey. Each public method first calls GetSubRegKey, which opens the path one level
' at a time with write access and creates any missing level, so even a read leaves the path in the
' registry. The public methods then act on the innermost key it returns.
Option Explicit On 
Option Strict On

Imports Microsoft.Win32

Public Class Register

    '主鍵可以使用的參數
    Public Enum enHKey
        ClassesRoot         'HKEY_CLASSES_ROOT 與檔案的關連
        CurrentUser         'HKEY_CURRENT_USER 目前登入的使用者的各項設定
        LocalMachine        'HKEY_LOCAL_MACHINE 系統相關的資料(不是針對使用者)
        Users               '系統中可以使用的所有使用者設定資料
        CurrentConfig       '系統目前的設定資料
    End Enum

    ''' <summary>取得指定子機碼(Sub)的 Keyword 資料</summary>
    ''' <param name="HKey">所要讀取的主機碼資料</param>
    ''' <param name="SubItems">所要讀取的子內容</param>
    ''' <param name="Keyword">Keyword 資料名稱</param>
    ''' <returns>讀取的項目內容資料</returns>
    ''' <remarks>如果傳回值為 nothing 則表示非本程式建立或資料不存在者！</remarks>
    '===============================================================================
    Public Function GetRegistryValue(ByVal HKey As enHKey, ByVal SubItems As String, _
                ByVal Keyword As String, _
                Optional ByVal DefaultValue As String = "") As String
        '修改歷程：
        '2004/12/09 建立此程式
        '2005/06/27 修正當傳入的設定參數不含 Software\ 時的版本
        '===============================================================================
        Dim regSub As RegistryKey
        '尋找所要的子關鍵機碼
        regSub = GetSubRegKey(HKey, SubItems)
        '進行資料的取值作業
        Return CStr(regSub.GetValue(Keyword, DefaultValue))
    End Function
#Region "設定註冊機碼的資料"
    ''' <summary>
    ''' SetValue with a String argument stores a string value, replacing any value of that name.
    ''' </summary>
    Public Sub SetRegistryValue(ByVal HKey As enHKey, ByVal SubItems As String, _
                ByVal Keyword As String, ByVal Value As String)
        Dim regSub As RegistryKey
        '尋找所要的子關鍵機碼
        regSub = GetSubRegKey(HKey, SubItems)
        '寫入資料
        regSub.SetValue(Keyword, Value)
    End Sub
#End Region

#Region "刪除指定註冊機碼的內容值"
    ''' <summary>
    ''' False makes a missing value a no-op instead of an exception.
    ''' </summary>
    Public Sub DeleteRegistryValue(ByVal HKey As enHKey, ByVal SubItems As String, _
                ByVal DeleteItem As String)
        Dim regSub As RegistryKey
        '尋找所要的子關鍵機碼
        regSub = GetSubRegKey(HKey, SubItems)
        '刪除資料
        regSub.DeleteValue(DeleteItem, False)
    End Sub
#End Region

#Region "刪除指定註冊機碼"
    ''' <summary>
    ''' DeleteKey names a child of the key SubItems leads to; False ignores a missing child, but
    ''' DeleteSubKey still throws when that child has subkeys of its own.
    ''' </summary>
    Public Sub DeleteRegistryKey(ByVal HKey As enHKey, ByVal SubItems As String, _
                ByVal DeleteKey As String)
        Dim regSub As RegistryKey
        '尋找所要的子關鍵機碼
        regSub = GetSubRegKey(HKey, SubItems)

        '刪除資料
        regSub.DeleteSubKey(DeleteKey, False)
    End Sub
#End Region

#Region "基礎方法的使用-取得所要的子關鍵機碼資料"
    Private Function GetSubRegKey(ByVal HKey As enHKey, ByVal SubItems As String) As Microsoft.Win32.RegistryKey
        Dim regKey, regTmp As RegistryKey
        Dim strItem As String
        Dim aryItem() As String
        Dim strPath As String

        strPath = ""                                        '路徑的起始是從主機碼開始
        Select Case HKey
            Case enHKey.ClassesRoot : regKey = Registry.ClassesRoot
            Case enHKey.CurrentConfig : regKey = Registry.CurrentConfig
            Case enHKey.CurrentUser : regKey = Registry.CurrentUser
            Case enHKey.LocalMachine : regKey = Registry.LocalMachine
            Case enHKey.Users : regKey = Registry.Users
        End Select
        ' The prefix is always added, so SubItems "App\Cfg" becomes "Software\App\Cfg", and a
        ' caller passing "Software\App" ends up under "Software\Software\App".
        SubItems = "Software\" & SubItems                   '使用約定俗稱的寫法
        '將主機碼開始配對 Sub_Key 是否存在，不存在則將 Sub_Key 建立起來
        aryItem = SubItems.Split("\"c)
        regTmp = regKey                                     'Set Temp data value
        For Each strItem In aryItem
            ' strPath grows from the root: "Software", then "Software\App", then
            ' "Software\App\Cfg", each opened on the root key regTmp rather than on the previous
            ' level.
            strPath += "\" & strItem                        '取得路徑
            ' Only the first pass starts with "\" because strPath begins empty, and this strips
            ' it.
            If Microsoft.VisualBasic.Left(strPath, 1) = "\" Then        '如果第一個字元為 \ 則表示中間還有一個 \ 符號，所以進行底下的步驟
                strPath = Microsoft.VisualBasic.Right(strPath, Microsoft.VisualBasic.Len(strPath) - 1)  '將路徑的第一個 \ 符號做取消
            End If
            '取出是否已經存在
            regKey = regTmp.OpenSubKey(strPath, True)
            If regKey Is Nothing Then
                regKey = regTmp.CreateSubKey(strPath)
            End If
        Next strItem
        regTmp = Nothing                                    '釋放資源
        ' The key for the full path, from the last pass.
        Return regKey
    End Function
#End Region

End Class
