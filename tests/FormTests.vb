Imports Library
Imports 圖片壓縮工具

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Form1's jobs, driven through its buttons as a user would.</summary>
Public Class FormTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random folder and its
    ''' own copy of the image.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly ImageFile As String = Path.Combine(Folder, "photo.png")
    ' Where Form1 writes its result: a path it builds with "\", one plain name under Mono.
    Private ReadOnly TempFile As String = Application.StartupPath & "\Temp.png"

    ''' <summary>
    ''' The image is 1600 by 1200, a 4:3 ratio. The size checks below expect that ratio, for example
    ''' 800 by 600 after opening.
    ''' </summary>
    Public Sub New()
        Using image As New Bitmap(1600, 1200)
            image.Save(ImageFile, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Showing the form makes its buttons visible, which PerformClick needs before it raises Click.
    ''' </summary>
    Private Function NewForm() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>Clicks the button and closes the dialog it opens with OK, after choosing file
    ''' in the open dialog; returns the dialog's title, or Nothing when none opened.</summary>
    Private Function Answer(form As Form1, button As Button, Optional file As String = "") As String
        ' The title stays Nothing unless a second form opens while the button's handler runs.
        Dim title As String = Nothing
        ' PerformClick blocks until the modal dialog closes. This timer still ticks in the
        ' dialog's message loop, so its handler is the only thing that closes the dialog.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' Any open form other than the one under test is taken to be
                                   ' the dialog.
                                   For Each dialog As Form In Application.OpenForms
                                       If dialog IsNot form Then
                                           ' The timer stops before anything else, so a later tick
                                           ' cannot act on another form.
                                           timer.Stop()
                                           title = dialog.Text
                                           ' FileName is set while the dialog is still open, so
                                           ' the form reads it once OK returns.
                                           If file <> "" Then form.OpenFileDialog1.FileName = file
                                           dialog.DialogResult = DialogResult.OK
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        button.PerformClick()
        ' By this point the click's handler has finished, because PerformClick runs it
        ' synchronously.
        timer.Dispose()
        Return title
    End Function

    Private Function OpenImage() As Form1
        Dim form As Form1 = NewForm()
        Answer(form, form.Button1, ImageFile)
        Return form
    End Function

    <Fact>
    Public Sub WindowIsCreatedWithItsResources()
        Using form As Form1 = NewForm()
            Assert.NotNull(form.Button5.BackgroundImage)
            Assert.NotNull(form.Icon)
            ' Compress and Save both start disabled until an image has been opened.
            Assert.False(form.Button2.Enabled Or form.Button3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenShowsTheImageAndTheNewSizeByRatio()
        Using form As Form1 = OpenImage()
            ' Width and height are halved from 1600 by 1200 to 800 by 600, which keeps the ratio.
            Assert.Equal({"1600", "1200", "800", "600"}, {form.txtOWidth.Text, form.txtOHeight.Text, form.txtNWidth.Text, form.txtNHeight.Text})
            Assert.NotEqual("", form.txtOSize.Text)
            ' The suggested output name adds "_s" before the extension and keeps the original
            ' folder.
            Assert.Equal(Path.Combine(Folder, "photo_s.png"), form.txtNewFile.Text)
            Assert.True(form.Button2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenStartsInTheFolderThatDataIniNames()
        Dim ini As New ProFile
        Dim dataIni As String = Path.Combine(Folder, "Data.ini")
        ' The program's Data.ini is copied, so writing a path into it leaves the shipped file
        ' untouched.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data.ini"), dataIni)
        Assert.Equal("", ini.GetIni(dataIni, "系統資訊", "預設路徑"))
        ini.WriteIni(dataIni, "系統資訊", "預設路徑", Folder)
        Using form As Form1 = NewForm()
            ' The private field must point at the copy before the click, because Button1 reads the
            ' start folder from it.
            GetType(Form1).GetField("msDataIni", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, dataIni)
            ' No file is chosen, so the dialog closes with OK and an empty name, and txtOriFile
            ' stays empty.
            Assert.NotNull(Answer(form, form.Button1))
            Assert.Equal(Folder, form.OpenFileDialog1.InitialDirectory)
            Assert.Equal("", form.txtOriFile.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewSizeKeepsTheRatio()
        Using form As Form1 = OpenImage()
            ' The partner box is recomputed only when focus moves, so each edit is followed by
            ' focusing the other box: 400 × 1200 / 1600 = 300, and 900 × 1600 / 1200 = 1200.
            form.txtNWidth.Focus()
            form.txtNWidth.Text = "400"
            form.txtNHeight.Focus()
            Assert.Equal("300", form.txtNHeight.Text)
            form.txtNHeight.Text = "900"
            form.txtNWidth.Focus()
            Assert.Equal("1200", form.txtNWidth.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CompressWritesJpegOfTheNewSize()
        Using form As Form1 = OpenImage()
            ' With no focus change the ratio is not enforced, so the result is 600 by 600 at 50
            ' percent.
            form.txtNWidth.Text = "600"
            form.txtNHeight.Text = "600"
            form.txtPercent.Text = "50"
            form.Button2.PerformClick()
            Using result As Image = Image.FromFile(TempFile)
                Assert.Equal(Imaging.ImageFormat.Jpeg, result.RawFormat)
                Assert.Equal(New Size(600, 600), result.Size)
            End Using
            Assert.NotEqual("", form.txtNSize.Text)
            Assert.True(form.Button3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SaveStoresTheResultUnderTheNewName()
        Using form As Form1 = OpenImage()
            ' Compressing with the default size of 800 by 600 and then saving moves the result to
            ' small.jpg, and TempFile is no longer there afterwards.
            form.Button2.PerformClick()
            form.txtNewFile.Text = Path.Combine(Folder, "small.jpg")
            Assert.NotNull(Answer(form, form.Button3))
            Using result As Image = Image.FromFile(form.txtNewFile.Text)
                Assert.Equal(New Size(800, 600), result.Size)
            End Using
            Assert.False(File.Exists(TempFile))
        End Using
    End Sub

    <Fact>
    Public Sub CompressRefusesMissingImageBadValuesAndFailedWrite()
        Using form As Form1 = NewForm()
            ' The button is enabled by hand because no image is loaded. The dialog that opens
            ' carries the title 壓縮圖檔.
            form.Button2.Enabled = True
            Assert.Equal("壓縮圖檔", Answer(form, form.Button2))
        End Using
        ' The four cases are an empty width, a non-numeric height, a size above the original 1600
        ' by 1200, and an empty percent. Each one opens a dialog and leaves txtNSize empty.
        For Each size As String() In {({"", "600", "100"}), ({"800", "abc", "100"}), ({"2000", "1500", "100"}), ({"800", "600", ""})}
            Using form As Form1 = OpenImage()
                form.txtNWidth.Text = size(0)
                form.txtNHeight.Text = size(1)
                form.txtPercent.Text = size(2)
                Assert.NotNull(Answer(form, form.Button2))
                Assert.Equal("", form.txtNSize.Text)
            End Using
        Next
        ' A folder in the temp file's place makes writing it fail.
        File.Delete(TempFile)
        Directory.CreateDirectory(TempFile)
        Try
            Using form As Form1 = OpenImage()
                Assert.NotNull(Answer(form, form.Button2))
                Assert.Equal("", form.txtNSize.Text)
            End Using
        Finally
            ' The folder is removed so that later tests can write TempFile again.
            Directory.Delete(TempFile)
        End Try
    End Sub

    <Fact>
    Public Sub WebSiteButtonRunsExplorer()
        ' A wrapper ahead on PATH runs the stand-in on PATH and keeps what it prints.
        Dim paths As String = Environment.GetEnvironmentVariable("PATH")
        ' PATH is split on ":", which assumes a Unix PATH. First throws if no directory holds
        ' Explorer.exe.
        Dim explorer As String = paths.Split(":"c).Select(Function(d) Path.Combine(d, "Explorer.exe")).First(AddressOf File.Exists)
        Dim output As String = Path.Combine(Folder, "out.txt")
        ' The script writes to a .part file and then renames it, so the poll below never reads
        ' half-written output.
        File.WriteAllText(Path.Combine(Folder, "Explorer.exe"), "#!/bin/sh" & vbLf & "'" & explorer & "' ""$@"" > '" & output & ".part'; mv '" & output & ".part' '" & output & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(Folder, "Explorer.exe")).WaitForExit()
        ' Putting Folder first makes the wrapper win. The Finally block restores PATH even if the
        ' test fails.
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & paths)
        Try
            Using form As Form1 = NewForm()
                form.Button5.PerformClick()
            End Using
            ' The loop waits for the output for at most 100 × 100 ms, which is 10 seconds.
            For i As Integer = 1 To 100
                If File.Exists(output) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("Explorer.exe: http://www.imagetool.example", File.ReadAllText(output).Trim())
        Finally
            Environment.SetEnvironmentVariable("PATH", paths)
        End Try
    End Sub
End Class
