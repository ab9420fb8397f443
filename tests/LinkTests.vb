''' <summary>
''' Form1's Read and Write buttons against the stand-in controller, which stubs/start.sh starts on
''' a scratch copy of stubs/controller.txt.
''' </summary>
Public Class LinkTests

    Private ReadOnly port As String = Environment.GetEnvironmentVariable("DALVELIN_PORT")
    Private ReadOnly file As String = Environment.GetEnvironmentVariable("DALVELIN_CONTROLLER")

    ' The image that the stand-in keeps, byte 0 first.
    Private Function StoredImage() As Byte()
        Dim hex As String = IO.File.ReadAllLines(file)(3)

        Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(2 * i, 2), 16)).ToArray()
    End Function

    ' Form1 as the program shows it, with the stand-in's port typed in.
    Private Function ShownForm() As Form1
        Dim form As Form1 = DalveLin.My.MyProject.Forms.Form1

        form.Show()
        form.PortName.Text = port
        Return form
    End Function

    <Fact>
    Public Sub ReadFillsForm1WithTheControllersValues()
        Dim image() As Byte = StoredImage()
        Dim form As Form1 = ShownForm()

        form.ReadButton.PerformClick()

        Assert.Equal(IO.File.ReadAllLines(file)(0), AvrDeviceVerTxt)
        Assert.Equal(image(0).ToString("00") & image(1).ToString("00"), AvrDataVer)
        ' Words are low byte first and kept in tenths: bytes D2 04 give 1234, shown as 123.4.
        Assert.Equal((image(2) + 256 * image(3)) / 10D, form.StaticAngle.Value)
        Assert.Equal(image(4) * 100D, form.RevLimit.Value)
        Assert.Equal((image(222) + 256 * image(223)) / 10D, form.Ign2Tps3Angle12.Value)
        Assert.Equal(image(335) = 1, form.TpsEnable.Checked)
        Assert.Equal(image(455) * 100D, form.Pv5Rpm8.Value)
    End Sub

    <Fact>
    Public Sub WriteLeavesTheChangedImageWithTheControllerAndReadShowsIt()
        Dim image() As Byte = StoredImage()
        Dim form As Form1 = ShownForm()

        form.ReadButton.PerformClick()
        form.RevLimit.Value = 9000
        form.Pv1Angle3.Value = 77
        form.WriteButton.PerformClick()

        ' Rev limit is kept in hundreds, so 9000 becomes 90 at byte 4; the third pv angle, byte
        ' 370, is kept unscaled; every other byte must come back as it was.
        image(4) = 90
        image(370) = 77
        Assert.Equal(ModuleTests.HexOf(image), IO.File.ReadAllLines(file)(3))

        ' Zeroed so that only the Read can bring the written values back into the boxes.
        form.RevLimit.Value = 0
        form.Pv1Angle3.Value = 0
        form.ReadButton.PerformClick()
        Assert.Equal(9000D, form.RevLimit.Value)
        Assert.Equal(77D, form.Pv1Angle3.Value)
    End Sub

End Class
