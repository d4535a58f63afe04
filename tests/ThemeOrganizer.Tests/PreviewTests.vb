Imports Theme_Organizer

''' <summary>
''' Selecting a theme previews it as the phone's Today screen (selecttheme, getthemevalues,
''' extractcolors, extractwallpaper, drawtheme).
''' </summary>
Public Class PreviewTests
    Implements IDisposable

    ''' <summary>
    ''' Casts the preview image to Bitmap and reads one pixel, so it needs pbtheme.Image to be set;
    ''' on Nothing the GetPixel call throws.
    ''' </summary>
    Private Shared Function Pixel(ByVal form As Form1, ByVal x As Integer, ByVal y As Integer) As Color
        Return CType(form.pbtheme.Image, Bitmap).GetPixel(x, y)
    End Function

    <Fact>
    Public Sub SelectedThemeIsDrawnWithItsWallpaperReflectionAndType()
        ' Twelve files: the extensions run .001 to .012.
        Samples.Theme(DefaultFolder, "Navy", morefiles:=10)
        ' The assertions expect the only theme in the default folder to be previewed as soon as
        ' the window shows.
        Dim form As Form1 = MainWindow()
        Assert.StartsWith("QVGA Theme (", form.lbthemetype.Text)
        Assert.Equal(New Size(240, 320), form.pbtheme.Image.Size)
        ' Samples.Theme paints the Today wallpaper navy at 240 by 320, so a point well below the
        ' top rows, such as (120, 200), should show the wallpaper.
        Assert.Equal(Color.Navy.ToArgb, Pixel(form, 120, 200).ToArgb)
        ' 160 is half the 320-pixel height of the sample wallpaper.
        Assert.Equal(160, form.PictureBox1.Image.Height)
        Assert.False(form.lbunsupported.Visible)
    End Sub

    <Fact>
    Public Sub LandscapeViewRedrawsThePreviewWide()
        Samples.Theme(DefaultFolder, "Navy")
        Dim form As Form1 = MainWindow()
        ' Checking rbl alone must redraw the preview, turning 240 by 320 into 320 by 240.
        form.rbl.Checked = True
        Assert.Equal(New Size(320, 240), form.pbtheme.Image.Size)
    End Sub

    <Fact>
    Public Sub PackageWithoutInstallFileIsUnsupported()
        ' Without the install file the cabinet holds only the two wallpaper files.
        Samples.Theme(DefaultFolder, "Broken", withinstallfile:=False)
        Dim form As Form1 = MainWindow()
        Assert.True(form.lbunsupported.Visible)
        Assert.Null(form.pbtheme.Image)
    End Sub

    <Fact>
    Public Sub BaseHueUpTo225IsGrayscaleAboveIsAPositionInTheColourTable()
        ' BitConverter.GetBytes(225) gives the four bytes of an Integer, written as the binary
        ' value's data.
        Samples.Theme(DefaultFolder, "Gray", New Dictionary(Of String, Byte()) From {{"BaseHue", BitConverter.GetBytes(225)}})
        Samples.Theme(DefaultFolder, "Hue", New Dictionary(Of String, Byte()) From {{"BaseHue", BitConverter.GetBytes(300)}})
        Dim form As Form1 = MainWindow()
        ' The highlighted Today item takes the base colour.
        Assert.Equal(Color.FromArgb(40, 40, 40).ToArgb, Pixel(form, 230, 52).ToArgb)
        ' Index 1 is the second theme, "Hue", and changing the selection must redraw the preview.
        form.listpc.SelectedIndex = 1
        Assert.Equal(Color.FromArgb(198, 211, 49).ToArgb, Pixel(form, 230, 52).ToArgb)
    End Sub

    <Fact>
    Public Sub Dpi192MakesAVgaTheme()
        ' 192S is a Short, so the value's data is two bytes.
        Samples.Theme(DefaultFolder, "Sharp", New Dictionary(Of String, Byte()) From {{"DPI", BitConverter.GetBytes(192S)}})
        Assert.StartsWith("VGA Theme (", MainWindow().lbthemetype.Text)
    End Sub

    <Fact>
    Public Sub UseStartImageShowsTheStartWallpaper()
        ' A string value before it leaves the next record where it starts.
        Samples.Theme(DefaultFolder, "Start", New Dictionary(Of String, Byte()) From {{"UseStartImage", {1}}}, strings:=New Dictionary(Of String, String) From {{"Wallpaper", "\Windows\stwater.jpg"}})
        ' Samples.Theme paints the Start wallpaper dark red, so this pixel can only match if the
        ' Start image is drawn.
        Assert.Equal(Color.DarkRed.ToArgb, Pixel(MainWindow(), 120, 200).ToArgb)
    End Sub

    <Fact>
    Public Sub FlatTitleColourFillsTheBarWithoutItTheBarIsAGradient()
        Samples.Theme(DefaultFolder, "Flat", New Dictionary(Of String, Byte()) From {{"Color_TitleFlatCenter", Rgb(0, 128, 255)}})
        Samples.Theme(DefaultFolder, "Gradient", New Dictionary(Of String, Byte()) From {{"5", Rgb(0, 128, 255)}})
        Dim form As Form1 = MainWindow()
        ' Rows 2 and 22 both lie in the title bar; with a flat colour both match it exactly.
        Assert.Equal(Color.FromArgb(0, 128, 255).ToArgb, Pixel(form, 230, 2).ToArgb)
        Assert.Equal(Color.FromArgb(0, 128, 255).ToArgb, Pixel(form, 230, 22).ToArgb)
        form.listpc.SelectedIndex = 1
        ' In the gradient the top and lower rows of the bar must differ.
        Assert.NotEqual(Pixel(form, 230, 2), Pixel(form, 230, 22))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clears the window, default folder, device variable and saved settings so each test
        ' starts empty.
        Samples.Reset()
    End Sub
End Class
