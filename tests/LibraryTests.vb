Imports Library
Imports Microsoft.Win32

''' <summary>Library's jobs through its own classes. The byte-wise rules need the zh-TW culture
''' (LANG=zh_TW.UTF-8), without which they fail.</summary>
Public Class LibraryTests
    ''' <summary>
    ''' Each test gets fresh instances, because xUnit creates a new class instance for every test.
    ''' </summary>
    Private ReadOnly Numbers As New Numeric
    Private ReadOnly Text As New Library.String
    Private ReadOnly Check As New Verify

    <Fact>
    Public Sub FullAndHalfConvertBothWays()
        ' Only characters of the chosen kind are converted: "A" stays half-width under 阿拉伯數字, and
        ' 中 is untouched under 英文字母.
        Assert.Equal("A１", Numbers.Full("A1", Numeric.NumericType.阿拉伯數字))
        Assert.Equal("Ａｂ中", Numbers.Full("Ab中", Numeric.NumericType.英文字母))
        Assert.Equal("一○二", Numbers.Full("102", Numeric.NumericType.小寫中文))
        Assert.Equal("壹零玖", Numbers.Full("109", Numeric.NumericType.大寫中文))
        Assert.Equal("12", Numbers.Half("１２", Numeric.NumericType.阿拉伯數字))
        Assert.Equal("Ab", Numbers.Half("Ａｂ", Numeric.NumericType.英文字母))
        ' The full-width ３ is not a 小寫中文 digit, so it passes through unchanged.
        Assert.Equal("３2", Numbers.Half("３二", Numeric.NumericType.小寫中文))
        Assert.Equal("109", Numbers.Half("壹零玖", Numeric.NumericType.大寫中文))
    End Sub

    <Fact>
    Public Sub CarryChangesBase()
        Assert.Equal("1111111111101111", Numbers.Carry("FFEF", 16, 2))
        ' The optional fourth argument is a width. FFE gives 12 binary digits, which are padded
        ' with leading zeros to 20.
        Assert.Equal("00000000111111111110", Numbers.Carry("FFE", 16, 2, 20))
        Assert.Equal("7FF", Numbers.Carry("11111111111", 2, 16, 3))
        Assert.Equal("A", Numbers.Carry("10", 10, 16))
    End Sub

    <Fact>
    Public Sub ConvertToNTSpellsNumbers()
        Assert.Equal("壹萬貳仟肆佰伍拾陸", Numbers.ConvertToNT("12456"))
        ' Inner zeros collapse to a single 零, so 1005 reads 壹仟零伍.
        Assert.Equal("壹仟零伍", Numbers.ConvertToNT("1005"))
        Assert.Equal("壹佰萬", Numbers.ConvertToNT("1000000"))
        ' A 零 is also written across the empty 萬 group between 億 and 壹.
        Assert.Equal("壹億零壹", Numbers.ConvertToNT("100000001"))
        Assert.Equal("壹億", Numbers.ConvertToNT("100000000"))
        ' A 21-digit number is returned as it was given.
        Assert.Equal("123456789012345678901", Numbers.ConvertToNT("123456789012345678901"))
    End Sub

    <Fact>
    Public Sub WriteTxtAndReadText()
        Dim files As New ProFile
        Dim name As String = Path.GetTempFileName()
        File.WriteAllText(name, "一" & vbCrLf & vbCrLf & "三", System.Text.Encoding.Default)
        ' The empty middle line is kept as an empty element.
        Assert.Equal({"一", "", "三"}, files.ReadText(name))
        files.WriteTxt(name, "第一行", False)
        files.WriteTxt(name, "second")
        files.WriteTxt(name, "第三行", True)
        Assert.Equal("第一行" & vbCrLf & "second" & vbCrLf & "第三行" & vbCrLf, File.ReadAllText(name, System.Text.Encoding.Default))
        Assert.Equal({"第一行", "second", "第三行"}, files.ReadText(name))
        File.WriteAllText(name, "")
        ' An empty file gives Nothing, not an empty array.
        Assert.Null(files.ReadText(name))
    End Sub

    <Fact>
    Public Sub RegisterSetsGetsAndDeletes()
        Dim reg As New Register
        ' The random subkey keeps runs from colliding.
        Dim key As String = "LibraryTests\" & Path.GetRandomFileName()
        reg.SetRegistryValue(Register.enHKey.CurrentUser, key, "路徑", "/圖片")
        Assert.Equal("/圖片", reg.GetRegistryValue(Register.enHKey.CurrentUser, key, "路徑"))
        reg.DeleteRegistryValue(Register.enHKey.CurrentUser, key, "路徑")
        ' The fourth argument is the value returned once the named value is gone.
        Assert.Equal("無", reg.GetRegistryValue(Register.enHKey.CurrentUser, key, "路徑", "無"))
        ' Substring(13) drops "LibraryTests\" (12 characters plus the backslash), leaving the
        ' random child name.
        reg.DeleteRegistryKey(Register.enHKey.CurrentUser, "LibraryTests", key.Substring(13))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\" & key))
    End Sub

    <Fact>
    Public Sub ByteWiseCountsChineseAsTwo()
        ' 中 and 文 count two bytes each: 1 + 1 + 2 + 2 = 6.
        Assert.Equal(6S, Text.GetByte("AB中文"))
        ' Starting at byte 2 of "123456789" and taking 5 bytes gives 34567.
        Assert.Equal("34567", Text.SubByte(2, 5, "123456789"))
        ' Byte 1 falls inside 中, yet the result is the whole 中.
        Assert.Equal("中", Text.SubByte(1, 2, "中A"))
        ' Two bytes from the left cover "A" and half of 中, and that half becomes a space.
        Assert.Equal("A ", Text.LeftByte("A中", 2))
        Assert.Equal("中", Text.RightByte("A中", 2))
        ' Asking for more bytes than the string holds (3) returns the whole string.
        Assert.Equal("A中", Text.RightByte("A中", 5))
    End Sub

    <Fact>
    Public Sub StringMembers()
        Assert.Equal("中文", Text.LeftStr("中文字", 2))
        Assert.Equal("文字", Text.RightStr("中文字", 2))
        ' Overlapping matches count, so "aa" is found at positions 0 and 1 in "aaa".
        Assert.Equal(2S, Text.SubCount("aaa", "aa"))
        Assert.Equal("bc", Text.GetMidString("a[bc]d", "[", "]"))
        ' The "]" that comes before "[" is ignored.
        Assert.Equal("c", Text.GetMidString("a]b[c]d", "[", "]"))
        Assert.Equal("007", Text.FormatString("7", "0", 3))
        Assert.Equal("700", Text.FormatString("7", "0", 3, Library.String.PadType.emPadRight))
    End Sub

    <Fact>
    Public Sub CheckIDOfIDNumber()
        Assert.Equal("", Check.CheckID("A123456789", Verify.IDType.身份證字號))
        Assert.Equal("", Check.CheckID("W123456789", Verify.IDType.身份證字號))
        Assert.Equal("錯誤的身份證號碼！", Check.CheckID("A123456788", Verify.IDType.身份證字號))
        Assert.Equal("身份證首碼不是英文字母！", Check.CheckID("1123456789", Verify.IDType.身份證字號))
        ' A nine-character ID fails the length rule. StartsWith is used because the message
        ' continues after this text.
        Assert.StartsWith("錯誤的身份證編碼！", Check.CheckID("A12345678", Verify.IDType.身份證字號))
    End Sub

    <Fact>
    Public Sub CheckIDOfCompanyID()
        Assert.Equal("", Check.CheckID("04595257", Verify.IDType.公司統一編號))
        Assert.Equal("", Check.CheckID("10458574", Verify.IDType.公司統一編號))
        Assert.Equal("錯誤的統一編號！", Check.CheckID("04595258", Verify.IDType.公司統一編號))
        Assert.StartsWith("錯誤的統一編號！", Check.CheckID("0459525", Verify.IDType.公司統一編號))
        Assert.StartsWith("錯誤的統一編號！", Check.CheckID("0459525A", Verify.IDType.公司統一編號))
        ' An empty company ID passes with no message.
        Assert.Equal("", Check.CheckID("", Verify.IDType.公司統一編號))
    End Sub

    <Fact>
    Public Sub CheckIDOfTelAndFax()
        Assert.Equal("", Check.CheckID("(02)2345-6789#12", Verify.IDType.電話號碼))
        ' Each bad character is listed in 【】 after a CrLf.
        Assert.Equal("電話號碼中含有錯誤的字元！" & vbCrLf & "【x】、【.】", Check.CheckID("02x2345.6789", Verify.IDType.電話號碼))
        Assert.StartsWith("傳真號碼有兩個以上的（", Check.CheckID("(02(03)2345", Verify.IDType.傳真號碼))
        Assert.Equal("傳真號碼中的左右小括號未對稱！", Check.CheckID("02)2345(6789", Verify.IDType.傳真號碼))
    End Sub

    <Fact>
    Public Sub CheckIDOfEMail()
        Assert.Equal("", Check.CheckID("user@example.com", Verify.IDType.電子郵件))
        ' Both missing-symbol messages are joined with CrLf.
        Assert.Equal("電子郵件中缺少 @ 的符號！" & vbCrLf & "電子郵件中缺少 . 的符號！", Check.CheckID("user", Verify.IDType.電子郵件))
    End Sub
End Class
