Imports System.Windows.Forms
Imports Theme_Organizer

''' <summary>
''' The device actions, each run from the main window on a device folder laid out by Samples.Device.
''' </summary>
Public Class DeviceTests
    Implements IDisposable

    ''' <summary>
    ''' Reads the stub's registry.txt as raw text, so the asserts match the exact "[key]" header
    ''' lines and the "Name=dword:N" lines for Integer values that CERegistryKey.Save writes.
    ''' </summary>
    Private Shared Function Registry(ByVal device As String) As String
        Return File.ReadAllText(Path.Combine(device, "registry.txt"))
    End Function

    <Fact>
    Public Sub ConnectShowsConnected()
        Dim form As Form1 = MainWindow()
        ' The window is built before Samples.Device lays out the device folder, so it starts
        ' unconnected and the tsconnect click is what connects.
        Assert.Equal("Click to connect", form.tsconnect.Text)
        Samples.Device()
        Click(form.tsconnect)
        Assert.Equal("Connected", form.tsconnect.Text)
    End Sub

    <Fact>
    Public Sub DeviceThatIsNotPocketPCIsRefusedAndStaysRefused()
        ' The device starts as type Unknown. The device.txt rewrite below changes its type to
        ' PocketPC, yet the next click must still be refused.
        Dim device As String = Samples.Device("Unknown")
        Dim form As Form1 = MainWindow()
        Assert.Equal("Click to connect", form.tsconnect.Text)
        File.WriteAllText(Path.Combine(device, "device.txt"), "DeviceType=PocketPC")
        Click(form.tsconnect)
        Assert.Equal("Click to connect", form.tsconnect.Text)
    End Sub

    <Fact>
    Public Sub TransferCopiesTheSelectedThemeUnderItsNewName()
        Dim device As String = Samples.Device()
        Samples.Theme(DefaultFolder, "Navy")
        Dim form As Form1 = MainWindow()
        ' The name typed in txthemename, not the source file's name, becomes the file name under
        ' the device's My Documents folder.
        form.txthemename.Text = "Renamed"
        form.btncopy.PerformClick()
        Assert.True(File.Exists(Path.Combine(device, "My Documents", "Renamed.tsk")))
        Assert.Equal("Theme Copied!", form.lbcopied.Text)
    End Sub

    <Fact>
    Public Sub SetActiveInstallsTheThemeOnTheDevice()
        Dim device As String = Samples.Device()
        Samples.Theme(DefaultFolder, "Navy")
        Dim form As Form1 = MainWindow()
        form.chset.Checked = True
        form.chsetblackbars.Checked = True
        form.btncopy.PerformClick()
        Assert.Equal("Theme Set!", form.lbcopied.Text)
        ' The header and the Skin line are joined by a NewLine, so Skin must be the first value
        ' that Save writes under the Today key. BaseHue is stored as an Integer, which is why it
        ' appears as "dword:160".
        Assert.Contains("[HKEY_CURRENT_USER\Software\Microsoft\Today]" & Environment.NewLine & "Skin=My Documents\Navy.tsk", Registry(device))
        Assert.Contains("BaseHue=dword:160", Registry(device))
        Assert.DoesNotContain("4=dword:1", Registry(device))
        ' The theme file must not be copied into the device's Windows folder.
        Assert.Empty(Directory.GetFiles(Path.Combine(device, "Windows")))
        ' The stub joins the application and its arguments with one space, and the arguments begin
        ' with their own space. This gives the two spaces after wceload.exe.
        Assert.Contains("wceload.exe  ""My Documents\Navy.tsk""  /silent", File.ReadAllText(Path.Combine(device, "processes.log")))
    End Sub

    <Fact>
    Public Sub SetActiveWithoutTheColorKeyIsAnError()
        ' colorkey:=False lays out the device without the registry entry that setting a theme
        ' needs, so the action must fail with "Error Setting!".
        Samples.Device(colorkey:=False)
        Samples.Theme(DefaultFolder, "Navy")
        Dim form As Form1 = MainWindow()
        form.SetActiveThemeToolStripMenuItem.PerformClick()
        Assert.Equal("Error Setting!", form.lbcopied.Text)
    End Sub

    <Fact>
    Public Sub DeviceListsItsThemesPreviewsAndSetsThem()
        Dim device As String = Samples.Device()
        ' Putting the theme straight into the device's My Documents folder lets tsdevice list it
        ' without any copy from the desktop.
        Samples.Theme(Path.Combine(device, "My Documents"), "OnPhone")
        Dim form As Form1 = MainWindow()
        Click(form.tsdevice)
        Assert.Equal({"OnPhone.tsk"}, form.listpc.Items.Cast(Of String))
        Assert.Equal("1 Device Theme", form.tbthemecount.Text)
        Assert.NotNull(form.pbtheme.Image)
        ' In the device view the copy button reads "Set", and pressing it sets the listed device
        ' theme as the Today skin.
        Assert.Equal("Set", form.btncopy.Text)
        form.btncopy.PerformClick()
        Assert.Contains("Skin=My Documents\OnPhone.tsk", Registry(device))
    End Sub

    <Fact>
    Public Sub DeviceInformationShowsTheDeviceState()
        Samples.Device()
        Dim form As Form1 = MainWindow()
        Click(form.tsdevice)
        Dim shown As String = Nothing
        ' The answer is set up between the two clicks, so only the window from the second tsdevice
        ' click is read. The expected texts follow the device.txt values from Samples.Device,
        ' which the stub reads back for power, battery, memory and storage.
        Answer("Device_Information", Function(info)
                                         shown = info.Controls("Label1").Text
                                         info.Close()
                                         Return True
                                     End Function)
        Click(form.tsdevice)
        Assert.Contains("Power Source:   charging", shown)
        Assert.Contains("Device Battery:   76%", shown)
        Assert.Contains("Device Memory:   3.00 MB", shown)
        Assert.Contains("Device Storage:   47.7 MB", shown)
    End Sub

    <Fact>
    Public Sub DeleteOnTheDeviceRemovesTheFileAndTheItem()
        Dim device As String = Samples.Device()
        Samples.Theme(Path.Combine(device, "My Documents"), "First")
        Samples.Theme(Path.Combine(device, "My Documents"), "Second")
        Samples.Theme(Path.Combine(device, "My Documents"), "Third")
        Dim form As Form1 = MainWindow()
        Click(form.tsdevice)
        ' The first theme is selected when this runs, so First is deleted. That leaves Second and
        ' Third, so checked index 1 is Third and only Second should remain.
        form.DeleteThemeToolStripMenuItem.PerformClick()
        Assert.False(File.Exists(Path.Combine(device, "My Documents", "First.tsk")))
        form.listpc.SetItemChecked(1, True)
        AnswerYes()
        form.DeleteCheckedThemesToolStripMenuItem.PerformClick()
        Assert.Equal({"Second.tsk"}, form.listpc.Items.Cast(Of String))
        Assert.Equal({"Second.tsk"}, Directory.GetFiles(Path.Combine(device, "My Documents")).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub CopyAllCheckedThemesCopiesEachAndClearsTheChecks()
        Dim device As String = Samples.Device()
        Samples.Theme(DefaultFolder, "One")
        Samples.Theme(DefaultFolder, "Two")
        Dim form As Form1 = MainWindow()
        form.SellectAllToolStripMenuItem.PerformClick()
        Dim progress As String = Nothing
        Answer("copythemes", Function(dialog)
                                 ' Returning False leaves the progress dialog for a later try
                                 ' until Cancel_Button reads "Close". The label is then read once
                                 ' the copy has reported its result.
                                 If dialog.Controls.Find("Cancel_Button", True)(0).Text <> "Close" Then Return False
                                 progress = dialog.Controls.Find("Label1", True)(0).Text
                                 CType(dialog.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                                 Return True
                             End Function)
        form.CopyAllCheckedThemesToolStripMenuItem.PerformClick()
        ' "sucessfully" is spelt as the program shows it.
        Assert.Equal("2 Themes sucessfully copied!", progress)
        Assert.True(File.Exists(Path.Combine(device, "My Documents", "One.tsk")))
        Assert.True(File.Exists(Path.Combine(device, "My Documents", "Two.tsk")))
        ' After the copy, every check mark must be cleared.
        Assert.Empty(form.listpc.CheckedItems)
    End Sub

    <Fact>
    Public Sub CopyAllCheckedThemesGoesOnPastAThemeTheUserWillNotOverwrite()
        Dim device As String = Samples.Device()
        ' A different One.tsk is already on the device. themeoverwrite makes the program ask about
        ' it, and the No answer below must leave "kept" in place.
        File.WriteAllText(Path.Combine(device, "My Documents", "One.tsk"), "kept")
        Samples.Theme(DefaultFolder, "One")
        Samples.Theme(DefaultFolder, "Two")
        Dim form As Form1 = MainWindow(themeoverwrite:=True)
        form.SellectAllToolStripMenuItem.PerformClick()
        Answer("MessageBoxForm", Function(box)
                                     box.DialogResult = DialogResult.No
                                     Return True
                                 End Function)
        Dim progress As String = Nothing
        Dim waited As Stopwatch = Stopwatch.StartNew
        Answer("copythemes", Function(dialog)
                                 ' After 10 seconds the label is read whatever the button says, so
                                 ' a stuck copy fails the assert instead of hanging the test.
                                 If dialog.Controls.Find("Cancel_Button", True)(0).Text <> "Close" AndAlso waited.Elapsed.TotalSeconds < 10 Then Return False
                                 progress = dialog.Controls.Find("Label1", True)(0).Text
                                 dialog.Close()
                                 Return True
                             End Function)
        form.CopyAllCheckedThemesToolStripMenuItem.PerformClick()
        ' The theme that the user would not overwrite counts as one error, while Two counts as the
        ' one success.
        Assert.Equal("1 Themes sucessfully copied! - Error copying 1 Themes!)", progress)
        Assert.Equal("kept", File.ReadAllText(Path.Combine(device, "My Documents", "One.tsk")))
        Assert.True(File.Exists(Path.Combine(device, "My Documents", "Two.tsk")))
    End Sub

    <Fact>
    Public Sub CopyAllCheckedThemesIsRefusedWhenTheyDoNotFitInDeviceMemory()
        ' The stub computes free storage as StoreSize less the bytes under the device folder,
        ' floored at 0. With storesize 1000, any files already present leave less than 1000 bytes,
        ' so the theme cannot fit.
        Dim device As String = Samples.Device(storesize:=1000)
        Samples.Theme(DefaultFolder, "One")
        ' The location is set in both StartUpTest.devicepath and the saved settings, so the copy
        ' checks space in device memory.
        StartUpTest.devicepath = "Device Memory"
        SaveSetting("Theme Organizer 3", "Settings", "devicepath", "Device Memory")
        Dim form As Form1 = MainWindow()
        form.SellectAllToolStripMenuItem.PerformClick()
        Dim refused As Boolean = False
        Answer("MessageBoxForm", Function(box)
                                     refused = True
                                     box.Close()
                                     Return True
                                 End Function)
        form.CopyAllCheckedThemesToolStripMenuItem.PerformClick()
        Assert.True(refused)
        ' Being refused, nothing may be copied to the device.
        Assert.Empty(Directory.GetFiles(Path.Combine(device, "My Documents")))
    End Sub

    <Fact>
    Public Sub OptionsListStorageCardsAndTheChosenLocationIsUsed()
        Dim device As String = Samples.Device()
        Samples.Theme(DefaultFolder, "Navy")
        Dim form As Form1 = MainWindow()
        Dim locations As String() = Nothing
        ' The first pass closes Options without OK and the second pass presses OK. In both passes
        ' the combo must list the storage card before Device Memory.
        For Each ok As Boolean In {False, True}
            Answer("Options", Function(options)
                                  Dim box As ComboBox = CType(options.Controls("chdevicelocation"), ComboBox)
                                  locations = box.Items.Cast(Of String).ToArray
                                  box.SelectedItem = "Storage Card\"
                                  If ok Then CType(options.Controls("OK_Button"), Button).PerformClick() Else options.Close()
                                  Return True
                              End Function)
            Click(form.tsoptions)
            Assert.Equal({"Storage Card\", "Device Memory"}, locations)
            form.CopyThemeToolStripMenuItem.PerformClick()
            ' Closing the dialog without OK keeps the location it had.
            Assert.Equal(ok, File.Exists(Path.Combine(device, "Storage Card", "Navy.tsk")))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The device folder and the themes are reset after each test, as in DesktopTests.
        Samples.Reset()
    End Sub
End Class
