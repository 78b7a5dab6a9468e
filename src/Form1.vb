''' <summary>
''' Lets the user pick an image and a background colour, then exports the image as text for a header
''' file. The second button reopens the file last chosen in the open dialog and draws it over the
''' colour held in bkgcol, which the third button sets. It then encodes each pixel as a four-digit
''' hexadecimal 16-bit code and saves the text as ASCII.
''' </summary>
Public Class Form1
    Dim bkgcol As Color = Color.Black
    Public Function ChangeBackColor(ByVal Source As Image, _
ByVal Back As System.Drawing.Color) As Image
        ' Painting the solid colour before drawing the image makes transparent areas show Back.
        ' The caller owns the returned bitmap.
        Dim returnImage As New Bitmap(Source.Width, Source.Height)
        Dim g As Graphics = Graphics.FromImage(returnImage)
        Dim brush As New SolidBrush(Back)
        g.FillRectangle(brush, 0, 0, _
           Source.Width, Source.Height)
        g.DrawImage(Source, 0, 0, Source.Width, Source.Height)
        brush.Dispose()
        g.Dispose()
        Return returnImage
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                PictureBox1.Load(OpenFileDialog1.FileName)
            Catch
                MsgBox("Not a valid image: " & OpenFileDialog1.FileName)
            End Try
        End If
    End Sub

    Private Function GetColorCode(ByVal pixelColor As Color) As Integer

        Dim B As Integer
        Dim R As Integer
        Dim G As Integer

        ' Dividing with / gives a Double, which rounds to the nearest Integer on assignment, so
        ' G=128 gives 31.62 and becomes 32.
        R = (31 * pixelColor.R / 255)
        G = (63 * pixelColor.G / 255)
        B = (31 * pixelColor.B / 255)

        ' The bits are laid out as green's top three at 0-2, red at 3-7, blue at 8-12 and green's
        ' low three at 13-15, which is 5-6-5 with its two bytes swapped. White gives
        ' 7+0xF8+0x1F00+0xE000=0xFFFF.
        Dim colorCode As Integer = 0
        colorCode += (Int(G / 8) And &H7)
        colorCode += ((G And &H7) * &H2000)
        colorCode += ((R And &H1F) * &H8)
        colorCode += ((B And &H1F) * &H100)

        Return colorCode
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim sourceImage As Image
        Try
            ' This reads from the dialog's file name, not the picture box, so it fails until a
            ' file has been chosen.
            sourceImage = Image.FromFile(OpenFileDialog1.FileName)
        Catch
            MsgBox("Please load a valid image first.")
            Exit Sub
        End Try
        Dim bmp As Bitmap = New Bitmap(sourceImage.Width, sourceImage.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim brush As New SolidBrush(bkgcol)
        g.FillRectangle(brush, 0, 0, bmp.Width, bmp.Height)
        g.DrawImage(sourceImage, 0, 0, bmp.Width, bmp.Height)
        brush.Dispose()
        g.Dispose()
        sourceImage.Dispose()

        Dim str As String = ""

        ' Each column becomes one output line, read from bottom to top.
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = bmp.Height - 1 To 0 Step -1
                str &= "0x" & (GetColorCode(bmp.GetPixel(x, y))).ToString("X4") & ", "
            Next y
            str &= vbCrLf
        Next x
        bmp.Dispose()

        ' The default name keeps the original extension, so logo.png becomes logo.png.h.
        SaveFileDialog1.FileName = My.Computer.FileSystem.GetName(OpenFileDialog1.FileName) & ".h"
        If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Computer.FileSystem.WriteAllText(Me.SaveFileDialog1.FileName, _
                                              str, False, System.Text.Encoding.ASCII)
        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox1.BackColor = ColorDialog1.Color
            bkgcol = ColorDialog1.Color
        End If

    End Sub
End Class
