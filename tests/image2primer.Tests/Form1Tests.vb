Imports System.IO
Imports System.Text
Imports image2primer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test drives the real Form1: its buttons open the real dialogs, which a timer answers as a user would.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()
    ''' <summary>
    ''' Each test instance gets a fresh randomly named temp folder, so files from one test never
    ''' reach another; Dispose deletes it again.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly picture As String = Path.Combine(folder, "pic.png")

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Two columns, three rows; the top row is fully transparent.
        Using bmp As New Bitmap(2, 3)
            ' The pixel layout is 2 wide by 3 high: row 0 is transparent, row 1 is red then blue,
            ' and row 2 is green then grey. The expected outputs below are traced from this
            ' layout.
            bmp.SetPixel(0, 0, Color.Transparent)
            bmp.SetPixel(1, 0, Color.Transparent)
            bmp.SetPixel(0, 1, Color.FromArgb(255, 0, 0))
            bmp.SetPixel(1, 1, Color.FromArgb(0, 0, 255))
            bmp.SetPixel(0, 2, Color.FromArgb(0, 255, 0))
            bmp.SetPixel(1, 2, Color.FromArgb(128, 128, 128))
            ' PNG keeps the alpha channel, so the top row stays transparent when the form loads
            ' the file.
            bmp.Save(picture, Imaging.ImageFormat.Png)
        End Using
        ' Mono's file dialogs would else open in the folder that they last used, which an earlier test has deleted.
        form.OpenFileDialog1.InitialDirectory = folder
        form.SaveFileDialog1.InitialDirectory = folder
        ' The form must be shown because Button.PerformClick does nothing on a control that cannot
        ' be selected, and an unshown control cannot be.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The recursive delete also removes the picture and every .h file that a test has written.
        Directory.Delete(folder, True)
    End Sub

    ' Clicks a button of the form; each dialog that it opens in turn is handed to the next answer.
    Private Sub ClickAndAnswer(button As Button, ParamArray answers As Action(Of Form)())
        Dim answered As New List(Of Form)
        ' PerformClick blocks while a modal dialog runs its own message loop. This Windows Forms
        ' timer ticks inside that loop on the UI thread, so it can reach the dialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Any open form other than the main one counts as a dialog. A
                                   ' dialog that was already answered but is still closing is
                                   ' skipped, so it is not handed to the next answer.
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso Not answered.Contains(f))
                                   If dialog Is Nothing Then Return
                                   answered.Add(dialog)
                                   ' Stopping before the last answer runs means no tick can fire
                                   ' while that answer closes its dialog.
                                   If answered.Count = answers.Length Then timer.Stop()
                                   ' The answer is picked by position, so the first dialog gets
                                   ' answers(0), the second answers(1), and so on.
                                   answers(answered.Count - 1)(dialog)
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
    End Sub

    Private Shared Function FileNameBox(dialog As Form) As ComboBox
        ' Single throws unless exactly one editable combo box exists. Here that box is taken to be
        ' the file-name entry.
        Return dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    Private Shared Sub Press(dialog As Form, text As String)
        ' First throws if no button has exactly this caption, so a wrong caption fails the test.
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    Private Shared Sub Pick(dialog As Form, fileName As String, text As String)
        FileNameBox(dialog).Text = fileName
        Press(dialog, text)
    End Sub

    Private Sub LoadPicture()
        ClickAndAnswer(form.Button1, Sub(d) Pick(d, picture, "Open"))
    End Sub

    <Fact>
    Public Sub StartShowsLabelTextAndIconFromResources()
        Assert.Equal("image2primer - devshop.example", form.Text)
        Assert.Contains("<image file name>.h", form.Label1.Text)
        Assert.Equal(New Size(16, 16), form.Icon.Size)
    End Sub

    <Fact>
    Public Sub LoadImageShowsThePictureAndCancelOrABadFileLoadsNothing()
        ClickAndAnswer(form.Button1, Sub(d) Press(d, "Cancel"))
        Assert.Null(form.PictureBox1.Image)

        Dim bad = Path.Combine(folder, "bad.png")
        File.WriteAllText(bad, "not an image")
        ' The bad file needs two answers: the open dialog, then a second dialog that is closed
        ' with OK.
        ClickAndAnswer(form.Button1, Sub(d) Pick(d, bad, "Open"), Sub(d) Press(d, "OK"))
        Assert.Null(form.PictureBox1.Image)

        LoadPicture()
        Assert.Equal(New Size(2, 3), form.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub BackgroundcolorFillsTransparentPixelsOnConvertAndCancelKeepsIt()
        Dim output = Path.Combine(folder, "out.h")
        ' Setting the open dialog's colour picks it there, as a click on a swatch does.
        ClickAndAnswer(form.Button3, Sub(d)
                                         form.ColorDialog1.Color = Color.FromArgb(255, 0, 0)
                                         Press(d, "Cancel")
                                     End Sub)
        ' Cancel discards the colour set in the dialog, so the background stays black.
        Assert.Equal(Color.Black.ToArgb(), form.PictureBox1.BackColor.ToArgb())

        ClickAndAnswer(form.Button3, Sub(d)
                                         form.ColorDialog1.Color = Color.FromArgb(255, 255, 255)
                                         Press(d, "OK")
                                     End Sub)
        Assert.Equal(Color.FromArgb(255, 255, 255).ToArgb(), form.PictureBox1.BackColor.ToArgb())

        LoadPicture()
        ClickAndAnswer(form.Button2, Sub(d) Pick(d, output, "Save"))
        ' Each output line is one column read bottom-up. Column 0 gives green, then red, then the
        ' transparent pixel now filled with white (0xFFFF). Column 1 gives grey, then blue, then
        ' white.
        Assert.Equal("0xE007, 0x00F8, 0xFFFF, " & vbCrLf & "0x1084, 0x1F00, 0xFFFF, " & vbCrLf, File.ReadAllText(output))
    End Sub

    <Fact>
    Public Sub ConvertSavesByteSwappedRgb565ColumnsBottomUpAndCancelOrNoImageSavesNothing()
        Dim output = Path.Combine(folder, "out.h")
        ' No image is loaded, so the dialog here is closed with OK. The later check for .h files
        ' shows that no file was written.
        ClickAndAnswer(form.Button2, Sub(d) Press(d, "OK"))
        LoadPicture()
        Dim offered As String = Nothing
        ClickAndAnswer(form.Button2, Sub(d)
                                         offered = FileNameBox(d).Text
                                         Press(d, "Cancel")
                                     End Sub)
        ' The offered name is the picture's file name with ".h" appended.
        Assert.Equal("pic.png.h", offered)
        Assert.Empty(Directory.GetFiles(folder, "*.h"))

        ClickAndAnswer(form.Button2, Sub(d) Pick(d, output, "Save"))
        ' Red 0x00F8, green 0xE007, blue 0x1F00, grey 128 rounds to 0x1084; transparent takes the black background.
        Assert.Equal(Encoding.ASCII.GetBytes("0xE007, 0x00F8, 0x0000, " & vbCrLf & "0x1084, 0x1F00, 0x0000, " & vbCrLf),
                     File.ReadAllBytes(output))
    End Sub

    <Fact>
    Public Sub ChangeBackColorFillsTransparentPixelsOnly()
        Using source As New Bitmap(2, 1)
            source.SetPixel(0, 0, Color.Transparent)
            source.SetPixel(1, 0, Color.FromArgb(10, 20, 30))
            ' ChangeBackColor is called directly on a bitmap, without any dialog.
            Dim result = DirectCast(form.ChangeBackColor(source, Color.FromArgb(0, 0, 255)), Bitmap)
            Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), result.GetPixel(0, 0).ToArgb())
            ' An opaque pixel keeps its colour, so only transparent pixels take the new
            ' background.
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), result.GetPixel(1, 0).ToArgb())
        End Using
    End Sub
End Class
