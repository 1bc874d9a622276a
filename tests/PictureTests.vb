''' <summary>
''' Builds small PNGs in the temporary folder and opens them through the form's dialog. It then
''' checks the picture tab's results: the loaded image in PictureBox1, the grey image in PictureBox2
''' set by the colour weight track bars, text turned into a picture, and engraving code written into
''' the G-code list.
''' </summary>
Public Class PictureTests
    ''' <summary>Opens a picture through the form: width x height pixels, painted by column.</summary>
    Private Shared Function OpenPicture(ByVal form As CncControllerForm, ByVal width As Integer, ByVal height As Integer, ByVal paint As Func(Of Integer, Color)) As String
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "picture.png")
        Using picture As New Bitmap(width, height)
            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' Every pixel of column x gets paint(x), so patterns vary only across the
                    ' width.
                    picture.SetPixel(x, y, paint(x))
                Next
            Next
            picture.Save(fileName)
        End Using
        form.OpenImageDialog.FileName = fileName
        PressAndAccept(form.OpenPicButton)
        Return fileName
    End Function

    Private Shared Function HalfBlack(ByVal x As Integer) As Color
        ' Columns 0 and 1 are black and the rest white; on the 4-pixel-wide pictures used here
        ' that is the left half.
        Return If(x < 2, Color.Black, Color.White)
    End Function

    <Fact>
    Public Sub OpensAPictureWithoutKeepingItsFile()
        Using form As CncControllerForm = ShowForm()
            Dim fileName As String = OpenPicture(form, 4, 2, AddressOf HalfBlack)
            ' Deleting the file before checking shows the form's image does not depend on the file
            ' staying on disk.
            File.Delete(fileName)
            Assert.Equal(New Size(4, 2), form.PictureBox1.Image.Size)
            Assert.Equal(Color.White.ToArgb(), CType(form.PictureBox2.Image, Bitmap).GetPixel(3, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub GreyFollowsTheColourWeights()
        Using form As CncControllerForm = ShowForm()
            OpenPicture(form, 1, 1, Function(x) Color.Red)
            form.TrackBarG.Value = 0
            form.TrackBarB.Value = 0
            form.TrackBarR.Value = 100
            Assert.Equal("Red 100", form.RedLabel.Text)
            ' With only red weighted, pure red (255, 0, 0) comes out at full grey 255; with only
            ' green weighted it comes out 0, because the red pixel has no green.
            Assert.Equal(255, CType(form.PictureBox2.Image, Bitmap).GetPixel(0, 0).G)
            form.TrackBarR.Value = 0
            form.TrackBarG.Value = 100
            Assert.Equal(0, CType(form.PictureBox2.Image, Bitmap).GetPixel(0, 0).G)
            Dim savedName As String = Path.Combine(Path.GetTempPath(), "grey.png")
            File.Delete(savedName)
            form.SaveImageDialog.FileName = savedName
            PressAndAccept(form.SavePicButton)
            Using saved As New Bitmap(savedName)
                ' The saved file holds the grey result (black, from the last weights), not the red
                ' original.
                Assert.Equal(Color.Black.ToArgb(), saved.GetPixel(0, 0).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TurnsTextIntoAPicture()
        Using form As CncControllerForm = ShowForm()
            Press(form.PutTxtButton)
            Assert.Equal("Type a text first", form.ConnectionStatusLabel.Text)
            form.PutTxtTextBox.Text = "CNC text"
            PressAndAccept(form.PutTxtButton)
            Assert.True(form.PictureBox1.Image.Width > form.PictureBox1.Image.Height)
        End Using
    End Sub

    <Fact>
    Public Sub MakesEngravingCodeFromThePicture()
        Using form As CncControllerForm = ShowForm()
            OpenPicture(form, 4, 2, AddressOf HalfBlack)
            form.PrintWTextBox.Text = "8"
            form.PrintHTextBox.Text = "4"
            form.SpindlePwmTrackBar.Value = 500
            Press(form.MakeGButton)
            WaitFor(Function() form.MakeGButton.Enabled, "the code")
            ' 4 pixels over 8 mm and 2 pixels over 4 mm make each pixel 2 mm. The two black
            ' columns therefore run from X0 to X4 at S500 (the spindle track bar) and the white
            ' ones on to X8 at S0. The top pixel row is cut at Y2 and the bottom one at Y0.
            Assert.Equal({"G90", "G21", "M4", "G0 X0 Y2", "G1 X4 S500 F1000", "G1 X8 S0 F1000",
                          "G0 X0 Y0", "G1 X4 S500 F1000", "G1 X8 S0 F1000", "M5", "G0 X0 Y0"},
                         form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems(1).Text))
            Assert.Equal(100, form.ProgressBar1.Value)
            form.PrintWTextBox.Text = "wide"
            Press(form.MakeGButton)
            Assert.Equal("Width (mm) is not a number", form.ConnectionStatusLabel.Text)
        End Using
    End Sub
End Class
