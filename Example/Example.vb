Imports Library

''' <summary>A start for callers of Library: one call of each class, each result printed.</summary>
Module Example
    Sub Main()
        ' The file sits in the system temp folder. Because the WriteTxt call below passes False as
        ' its third argument, it replaces the file's content on each run rather than adding to it.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "example.txt")
        Dim files As New ProFile
        Dim reg As New Register

        Console.WriteLine("Numeric.ConvertToNT(""12456"") = " & New Numeric().ConvertToNT("12456"))
        Console.WriteLine("String.GetByte(""AB中文"") = " & New Library.String().GetByte("AB中文"))
        Console.WriteLine("Verify.CheckID(""A123456788"", 身份證字號) = " & New Verify().CheckID("A123456788", Verify.IDType.身份證字號))
        files.WriteTxt(file, "圖片壓縮", False)
        ' ReadText returns the file's lines as an array, so element 0 is the text just written. On
        ' an empty file it returns Nothing, and indexing it would then fail.
        Console.WriteLine("ProFile.ReadText(example.txt)(0) = " & files.ReadText(file)(0))
        reg.SetRegistryValue(Register.enHKey.CurrentUser, "Example", "Name", "圖片")
        Console.WriteLine("Register.GetRegistryValue(CurrentUser, ""Example"", ""Name"") = " & reg.GetRegistryValue(Register.enHKey.CurrentUser, "Example", "Name"))
    End Sub
End Module
