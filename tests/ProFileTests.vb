Imports Library

''' <summary>ProFile's INI job, through the Kernel32 stand-in.</summary>
Public Class ProFileTests
    Private ReadOnly Ini As New ProFile
    ' Built as the program builds it, with "\".
    Private ReadOnly FileName As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName & "\Data.ini"

    <Fact>
    Public Sub WriteIniThenGetIni()
        ' Reading from a file that does not exist yet gives "".
        Assert.Equal("", Ini.GetIni(FileName, "系統資訊", "預設路徑"))
        Ini.WriteIni(FileName, "系統資訊", "預設路徑", "/圖片/相簿")
        Ini.WriteIni(FileName, "系統資訊", "Quality", "80")
        Assert.Equal("/圖片/相簿", Ini.GetIni(FileName, "系統資訊", "預設路徑"))
        ' Keys are matched without regard to case, so QUALITY finds Quality.
        Assert.Equal("80", Ini.GetIni(FileName, "系統資訊", "QUALITY"))
        Assert.Equal("", Ini.GetIni(FileName, "系統資訊", "沒有"))
    End Sub

    <Fact>
    Public Sub GetSectionAndGetKeyWordListWhatWasWritten()
        Ini.WriteIni(FileName, "系統資訊", "預設路徑", "/")
        Ini.WriteIni(FileName, "其他", "寬度", "800")
        Ini.WriteIni(FileName, "系統資訊", "高度", "600")
        ' Sections come back in the order they were first written, and keys do the same within a
        ' section.
        Assert.Equal({"系統資訊", "其他"}, Ini.GetSection(FileName))
        Assert.Equal({"預設路徑", "高度"}, Ini.GetKeyWord(FileName, "系統資訊"))
    End Sub

    <Fact>
    Public Sub WriteIniDeletesAKeyAndASection()
        Ini.WriteIni(FileName, "系統資訊", "預設路徑", "/")
        Ini.WriteIni(FileName, "系統資訊", "高度", "600")
        Ini.WriteIni(FileName, "其他", "寬度", "800")
        ' A Nothing value deletes only that key.
        Ini.WriteIni(FileName, "系統資訊", "預設路徑", Nothing)
        Assert.Equal({"高度"}, Ini.GetKeyWord(FileName, "系統資訊"))
        ' A Nothing key removes the whole section.
        Ini.WriteIni(FileName, "其他", Nothing, Nothing)
        Assert.Equal({"系統資訊"}, Ini.GetSection(FileName))
    End Sub
End Class
