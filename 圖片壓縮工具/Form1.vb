' Lets the user pick one image, preview it, shrink it to a chosen width and height with a chosen
' quality, and save the result under a new name. Button1 loads the file into moImage and fills the
' original-size boxes. Button2 checks the inputs and calls zsZipImage, which scales, centre-crops
' and encodes the image into msTempFile and shows it in the second preview. Button3 moves
' msTempFile to the target name. The buttons must run in that order, so each click enables only
' the next button.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Library

Public Class Form1
    ''' <summary>
    ''' INI file beside the executable; Button1 reads the default folder for the open dialog from
    ''' it.
    ''' </summary>
    Private msDataIni As String = Application.StartupPath & "\Data.ini"
    Private objIni As New ProFile
    ''' <summary>
    ''' Source image set by Button1 and copied by zsZipImage, so compressing again reuses it without
    ''' reopening the file.
    ''' </summary>
    Private moImage As Image
    ''' <summary>
    ''' Written by zsZipImage and moved away by Button3; its value stays set between the two clicks.
    ''' </summary>
    Private msTempFile As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim iHeightOld As Short
        Dim iWidthOld As Short
        Dim lSize As Integer
        Dim iWidth As Short
        Dim iHeight As Short
        Dim strFile As String
        ' A blank or missing folder leaves the dialog's own starting directory in place.
        Dim strPath As String = CStr(objIni.GetIni(msDataIni, "系統資訊", "預設路徑"))

        If strPath <> "" AndAlso IO.Directory.Exists(strPath) Then OpenFileDialog1.InitialDirectory = strPath
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName = "" Then Exit Sub

        PictureBox2.Image = Nothing
        Button2.Enabled = False
        Button3.Enabled = False
        strFile = OpenFileDialog1.FileName

        '取得原始檔圖片
        moImage = zfGetBitmapByStream(strFile)
        iWidthOld = moImage.Width
        iHeightOld = moImage.Height

        txtOriFile.Text = strFile
        ' The new name keeps the folder and extension and adds "_s" before the extension, so
        ' photo.png becomes photo_s.png.
        Dim strType As String = Path.GetExtension(strFile)
        '設定預設為壓縮後的檔案檔名,用檔案原本的附檔名
        txtNewFile.Text = strFile.Substring(0, strFile.Length - strType.Length) & "_s" & strType

        txtOWidth.Text = iWidthOld
        txtOHeight.Text = iHeightOld
        ' Above 1 MiB the size shows in M, otherwise in K; 1,572,864 bytes gives 1.5, then 1.501,
        ' which the one-decimal format shows as "1.5".
        lSize = FileLen(strFile)
        If lSize > 1048576 Then
            txtOSize.Text = Format(Math.Round(lSize / 1024 / 1024, 2) + 0.001, "#,#0.#")
            lblSize1.Text = "M"
        Else
            txtOSize.Text = Format(Math.Round(lSize / 1024, 2) + 0.001, "#,#0.#")
            lblSize1.Text = "K"
        End If

        '設定預覽視窗大小
        iWidth = 500
        ' Fits the preview inside 500 x 375 and keeps the aspect ratio: 1600 x 1200 gives 500 x
        ' 375, while 800 x 1200 first gives height 750, so it becomes 375 high and 250 wide.
        iHeight = CInt(iHeightOld / iWidthOld * iWidth)
        If iHeight > 375 Then
            iHeight = 375
            iWidth = CInt(iWidthOld / iHeightOld * iHeight)
        End If

        PictureBox1.Width = iWidth
        PictureBox1.Height = iHeight
        ' Centres the preview inside its panel.
        PictureBox1.Left = (Panel1.Width - iWidth) / 2
        PictureBox1.Top = (Panel1.Height - iHeight) / 2

        PictureBox2.Width = iWidth
        PictureBox2.Height = iHeight
        PictureBox2.Left = (Panel2.Width - iWidth) / 2
        PictureBox2.Top = (Panel2.Height - iHeight) / 2

        PictureBox1.Image = moImage

        PictureBox2.Image = Nothing
        ' The first load defaults the width to 800; later loads keep the typed width. Both paths
        ' recompute the height from the new image's ratio, so 1600 x 1200 at width 800 gets height
        ' 600.
        If txtNWidth.Text = "" Then
            txtNWidth.Text = "800"
            If txtNWidth.Text <> "" Then txtNHeight.Text = CInt(CDbl(txtOHeight.Text) * CDbl(txtNWidth.Text) / CDbl(txtOWidth.Text))
        Else
            If txtNWidth.Text <> "" Then txtNHeight.Text = CInt(CDbl(txtOHeight.Text) * CDbl(txtNWidth.Text) / CDbl(txtOWidth.Text))
        End If

        txtNSize.Text = ""
        Button2.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim MSG As String = ""

        If PictureBox1.Image Is Nothing Then
            MsgBox("尚未開啟圖檔，無法執行「壓縮圖檔」的動作！", MsgBoxStyle.Critical, "壓縮圖檔")
            Exit Sub
        End If

        ' Messages collect into MSG, so every bad field is reported in one box.
        If txtNWidth.Text = "" Then
            MSG = "尚未輸入新的寬度！" & vbCrLf
        ElseIf Not IsNumeric(txtNWidth.Text) Then
            MSG = "所輸入新的寬度不是一個正確的數字！" & vbCrLf
        End If

        If txtNHeight.Text = "" Then
            MSG &= "尚未輸入新的高度！" & vbCrLf
        ElseIf Not IsNumeric(txtNHeight.Text) Then
            MSG &= "所輸入新的高度不是一個正確的數字！" & vbCrLf
        End If
        If Not IsNumeric(txtPercent.Text) Then MSG &= "所輸入的壓縮品質不是一個正確的數字！" & vbCrLf

        If MSG <> "" Then
            MsgBox(MSG, MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' Rejects the job if either dimension would grow, so zsZipImage only ever shrinks.
        If Val(txtNWidth.Text) > Val(txtOWidth.Text) Or Val(txtNHeight.Text) > Val(txtOHeight.Text) Then
            MsgBox("此工具軟體只能縮小圖片，無法放大圖片！", MsgBoxStyle.Exclamation, "壓縮圖片")
            Exit Sub
        End If

        zsZipImage()
        Button3.Enabled = True
    End Sub

    Private Sub txtNWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNWidth.KeyPress
        ' Enter recomputes the height from the width using the original ratio, so the pair keeps
        ' the source's proportions.
        If e.KeyChar = Chr(13) AndAlso txtNWidth.Text <> "" Then txtNHeight.Text = CInt(CDbl(txtOHeight.Text) * CDbl(txtNWidth.Text) / CDbl(txtOWidth.Text))
    End Sub

    Private Sub txtNWidth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNWidth.Leave
        ' Leaving the box does the same as pressing Enter, so the dimension edited last decides
        ' the other one.
        If txtNWidth.Text <> "" Then txtNHeight.Text = CInt(CDbl(txtOHeight.Text) * CDbl(txtNWidth.Text) / CDbl(txtOWidth.Text))
    End Sub

    Private Sub txtNHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNHeight.KeyPress
        ' Mirror of the width handler: the width follows the height by the original ratio.
        If e.KeyChar = Chr(13) AndAlso txtNHeight.Text <> "" Then txtNWidth.Text = CInt(CDbl(txtOWidth.Text) * CDbl(txtNHeight.Text) / CDbl(txtOHeight.Text))
    End Sub

    Private Sub txtNHeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNHeight.Leave
        If txtNHeight.Text <> "" Then txtNWidth.Text = CInt(CDbl(txtOWidth.Text) * CDbl(txtNHeight.Text) / CDbl(txtOHeight.Text))
    End Sub

    ''' <summary>
    ''' Scales the image so it covers the whole requested box, then crops the overshoot from the
    ''' centre. From 1600 x 1200 to 600 x 600, the scaled height at width 600 is 1200 * 600 / 1600 =
    ''' 450.
    ''' </summary>
    Private Sub zsZipImage()
        ' All four sizes come from the text boxes, not from moImage, so they must hold whole
        ' numbers that Button2 has checked.
        Dim iWidthOld As Integer = CInt(txtOWidth.Text)
        Dim iHeightOld As Integer = CInt(txtOHeight.Text)
        Dim iWidthNew As Integer = CInt(txtNWidth.Text)
        Dim iHeightNew As Integer = CInt(txtNHeight.Text)
        ' Continuing the example above: 450 < 600, so the height becomes 600 and the width 1600 *
        ' 600 / 1200 = 800.
        Dim iScaledHeight As Integer = CInt(iHeightOld * iWidthNew / iWidthOld)

        Dim iCropLeft As Integer
        Dim iScaledWidth As Integer
        Dim iCropTop As Integer
        Dim moGraphics As Graphics '畫板
        Dim moNewBitmap As Bitmap '新圖片
        Dim moSolidBrush As SolidBrush '空白畫筆
        Dim moGraphics2 As Graphics '建立畫板
        Dim moThImage As Image
        Dim rect As Rectangle

        '設定圖片成為最大的寬度
        If iScaledHeight < iHeightNew Then
            iScaledHeight = iHeightNew
            iScaledWidth = CInt(iWidthOld * iHeightNew / iHeightOld)
        Else
            iScaledWidth = iWidthNew
        End If

        iCropLeft = 0
        iCropTop = 0

        '過度圖片
        Dim oSTempImage As Image = New Bitmap(moImage)
        Dim bitmapImage As Bitmap
        Dim moNewBitmap1 As Bitmap

        '建立過度圖片
        moThImage = oSTempImage.GetThumbnailImage(iScaledWidth, iScaledHeight, Nothing, Me.Handle)
        ' From here on the working image is the thumbnail at the scaled size.
        oSTempImage = moThImage

        ' Only when the scaled image overshoots the box is it cropped; at an exact fit the else
        ' branch just redraws it at that size.
        If iScaledWidth > iWidthNew Or iScaledHeight > iHeightNew Then
            If iScaledWidth > iWidthNew Then
                ' Half of the overshoot is cut from each side: width 800 into a 600 box gives a
                ' left offset of 100, with top 0.
                iCropLeft = CInt((iScaledWidth - iWidthNew) / 2)
            End If
            If iScaledHeight > iHeightNew Then
                iCropTop = CInt((iScaledHeight - iHeightNew) / 2)
            End If
            ' Crop window in scaled-image coordinates, always exactly the requested width and
            ' height.
            rect = New Rectangle(iCropLeft, iCropTop, iWidthNew, iHeightNew)
            moNewBitmap = New Bitmap(iScaledWidth, iScaledHeight)

            '取得圖片
            moGraphics = Graphics.FromImage(moNewBitmap)
            moGraphics.DrawImage(oSTempImage, 0, 0, iScaledWidth, iScaledHeight)

            '裁切指定大小
            '裁切前
            bitmapImage = New Bitmap(moNewBitmap)
            '裁切後圖片
            moNewBitmap1 = bitmapImage.Clone(rect, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

            '指定顯示在畫板的位置
            moGraphics = Graphics.FromImage(moNewBitmap)
            moGraphics.DrawImage(moNewBitmap, 0, 0)
            moGraphics.DrawImage(moNewBitmap1, iWidthNew, iHeightNew)
            ' The centre crop becomes the working image that goes on to encoding.
            oSTempImage = moNewBitmap1
        Else
            moNewBitmap = New Bitmap(iScaledWidth, iScaledHeight)
            moGraphics = Graphics.FromImage(moNewBitmap)
            moGraphics.DrawImage(oSTempImage, 0, 0, iScaledWidth, iScaledHeight)
            oSTempImage = moNewBitmap
        End If

        'moNewBitmap1 的大小和 moNewBitmap 一樣
        moNewBitmap1 = New Bitmap(oSTempImage.Width, oSTempImage.Height, Imaging.PixelFormat.Format32bppPArgb)
        ' The premultiplied-alpha canvas starts transparent; it is filled white before drawing, so
        ' transparent pixels end up on white.
        moGraphics2 = Graphics.FromImage(moNewBitmap1)

        rect = New Rectangle(0, 0, oSTempImage.Width, oSTempImage.Height)

        '空白畫筆
        moSolidBrush = New SolidBrush(Color.White)
        moGraphics2.FillRectangle(moSolidBrush, rect)
        rect = New Rectangle(0, 0, oSTempImage.Width, oSTempImage.Height)
        moGraphics2.DrawImage(oSTempImage, rect)

        ' The JPEG codec is used for every input extension; the quality value from txtPercent is
        ' its only parameter.
        Dim codec As System.Drawing.Imaging.ImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
        Dim qualityEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
        Dim encoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
        ' Button2_Click has checked that txtPercent holds a number. Its designer default is 100.
        Dim qualityParameter As New System.Drawing.Imaging.EncoderParameter(qualityEncoder, CLng(txtPercent.Text))

        ' The temp name is "Temp" plus the source extension in the startup folder, for example
        ' Temp.png for a PNG source.
        msTempFile = Application.StartupPath & "\Temp" & IO.Path.GetExtension(txtOriFile.Text)
        encoderParameters.Param(0) = qualityParameter

        Dim strType As String
        Dim ImageFormate As ImageFormat

        '取得不同格式的圖片
        strType = Path.GetExtension(txtOriFile.Text).ToUpper
        If strType = ".GIF" Then
            ImageFormate = ImageFormat.Gif
        ElseIf strType = ".JPG" OrElse strType = "JPEG" Then
            ImageFormate = ImageFormat.Jpeg
        ElseIf strType = ".BMP" Then
            ImageFormate = ImageFormat.Bmp
        ElseIf strType = ".ICO" Then
            ImageFormate = ImageFormat.Icon
        ElseIf strType = ".PNG" Then
            ImageFormate = ImageFormat.Png
        ElseIf strType = ".WMF" Then
            ImageFormate = ImageFormat.Wmf
        End If

        moThImage = moNewBitmap1.GetThumbnailImage(oSTempImage.Width, oSTempImage.Height, Nothing, Nothing)
        ' Removes any previous result first, so a failed save cannot leave an old file to be read
        ' back as the new one.
        If File.Exists(msTempFile) Then File.Delete(msTempFile)

        Try
            ' On a save error the message is shown and the sizes and preview are not updated.
            moThImage.Save(msTempFile, codec, encoderParameters)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        '結果檔案大小
        Dim lSize As Integer
        ' Same M/K rule as Button1, applied to the encoded file.
        lSize = FileLen(msTempFile)
        If lSize > 1048576 Then
            txtNSize.Text = Format(Math.Round(lSize / 1024 / 1024, 2) + 0.001, "#,#0.#")
            lblSize2.Text = "M"
        Else
            txtNSize.Text = Format(Math.Round(lSize / 1024, 2) + 0.001, "#,#0.#")
            lblSize2.Text = "K"
        End If

        '取的暫存的檔案大小來設定預覽視窗大小
        iScaledWidth = moThImage.Width : iScaledHeight = moThImage.Height
        ' Shrinks the preview into 500 x 375 using the new size's ratio: 600 x 600 becomes 500
        ' wide, then 500 high, which is over 375, so it ends as 375 x 375.
        If moThImage.Width >= 500 Or moThImage.Height > 375 Then
            iScaledWidth = 500
            iScaledHeight = CInt(iHeightNew / iWidthNew * iScaledWidth)
            If iScaledHeight > 375 Then
                iScaledHeight = 375
                iScaledWidth = CInt(iWidthNew / iHeightNew * iScaledHeight)
            End If
        End If
        PictureBox2.Width = iScaledWidth
        PictureBox2.Height = iScaledHeight
        ' Centred against a fixed 500 x 375 area rather than the panel's size; (500 - 375) / 2 =
        ' 62.5 rounds to 62.
        PictureBox2.Left = (500 - iScaledWidth) / 2
        PictureBox2.Top = (375 - iScaledHeight) / 2
        ' Loaded through zfGetBitmapByStream so the temp file stays free for Button3 to move.
        PictureBox2.Image = zfGetBitmapByStream(msTempFile)
    End Sub

    ''' <summary>
    ''' Searches GDI+'s decoder list for the codec whose FormatID matches the format's Guid,
    ''' comparing their string forms; returns Nothing when none matches.
    ''' </summary>
    Private Function GetEncoder(ByVal Format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()

        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID.ToString() = Format.Guid.ToString() Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Starts as Yes, so with no name clash the save goes ahead without asking.
        Dim iResult As MsgBoxResult = MsgBoxResult.Yes

        If PictureBox2.Image Is Nothing Then
            MsgBox("尚未執行「壓縮圖檔」的動作，無法儲存圖檔！", MsgBoxStyle.Critical, "儲存圖檔")
            Exit Sub
        End If

        '如果是一樣的檔後時
        If txtNewFile.Text = txtOriFile.Text Then
            ' Same name as the source asks before the original is replaced.
            iResult = MsgBox("新的檔名已經存在，請問是否繼續存檔？" & vbCrLf & vbCrLf & "檔名：" & Path.GetFileName(txtNewFile.Text), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "儲存圖檔")
        ElseIf File.Exists(txtNewFile.Text) Then
            iResult = MsgBox("新的檔名已經存在，請問是否繼續存檔？" & vbCrLf & vbCrLf & "檔名：" & Path.GetFileName(txtNewFile.Text), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "儲存圖檔")
        End If

        If iResult = MsgBoxResult.Yes Then

            ' The normal path moves the encoded temp file. The target is deleted first because
            ' File.Move throws if the destination already exists.
            If File.Exists(msTempFile) Then
                If File.Exists(txtNewFile.Text) Then File.Delete(txtNewFile.Text)
                File.Move(msTempFile, txtNewFile.Text)
            Else
                ' Without a temp file the preview image is written out with Image.Save's default
                ' format choice.
                PictureBox2.Image.Save(txtNewFile.Text)
            End If

            Try
                MsgBox("圖片存檔成功！", MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives a Bitmap whose source file can be moved or deleted right away; both Button1 and the
    ''' result preview rely on this.
    ''' </summary>
    Public Function zfGetBitmapByStream(ByVal PhotoName As String) As Bitmap
        Dim objStr As System.IO.Stream
        Dim MyBitmap As Bitmap

        ' The file stream is closed before returning, so no handle stays open on the file and it can
        ' later be moved or deleted. The image reads from a copy in memory, which stays open with it.
        objStr = New System.IO.FileStream(PhotoName, FileMode.Open, FileAccess.Read)
        Dim objMemory As New System.IO.MemoryStream
        objStr.CopyTo(objMemory)
        objMemory.Position = 0
        ' The two True arguments keep embedded colour management and validate the image data while
        ' decoding.
        MyBitmap = Image.FromStream(objMemory, True, True)

        objStr.Close()
        objStr.Dispose()
        objStr = Nothing

        Return MyBitmap
    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Starts Explorer on a fixed web address, maximised and focused, and does not wait for it
        ' to exit.
        Call Shell("Explorer.exe http://www.imagetool.example", AppWinStyle.MaximizedFocus, False)
    End Sub

End Class
