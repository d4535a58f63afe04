' Form1's menu, toolbar and button handlers switch between a desktop theme folder and the themes
' on a connected device, and copy, install, set active or delete the themes listed in listpc. The
' shared flag deviceshowing picks the branch in almost every handler: device mode builds device
' paths from devicepath and calls installtheme or myrapi, while desktop mode uses fb1.SelectedPath
' and sendtheme. After any change to the list or the OS choice, selecttheme or selectmobiletheme
' redraws the preview, and notheme clears it once the list is empty. viewdesktop, viewdevice,
' showconnected and shownotconnected set which controls are visible and enabled for the current
' mode and connection state.
Imports OpenNETCF.Desktop.Communication
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' currentos holds one of these values; the handlers below compare it with wm6_5 to decide
    ''' whether the black bars option may be offered.
    ''' </summary>
    Enum osmode
        wm5
        wm6
        wm6_5
    End Enum
    Enum themetype
        QVGA
        VGA
        WVGA
        WQVGA
    End Enum
    Enum viewmode
        portrait
        landscape
        square
    End Enum
    ''' <summary>
    ''' Members take values from zero in the order they are declared, so inserting or reordering
    ''' members changes the number behind every later member.
    ''' </summary>
    Enum cols
        todayscreentext
        todaylines
        todayhighlighteditem
        todayhighlightedtext
        okbutton
        bottombartext
        bottombarhighlightedtext
        startmenutext
        selecteditems
        selecteditemstext
        menutextandSMlines
        dialog
        Alerttext
        tapholddots
        listr
        listl
        solidtopbar
        solidbottombar
        alertleft
        alertright
    End Enum
    Enum regflagtype
        singlestring
        stringarray
        dwordinteger
        binary
    End Enum

    ''' <summary>
    ''' The black bars checkbox may show only when the mode is not 6.5, chset is checked and the
    ''' list has at least one theme; chset_CheckedChanged applies the same rule.
    ''' </summary>
    Private Sub rb6point5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb6point5.CheckedChanged
        ' When this button is being cleared, the mode being chosen is not 6.5.
        If Not rb6point5.Checked Then
            If chset.Checked Then
                If Not listpc.Items.Count = 0 Then
                    chsetblackbars.Visible = True
                Else
                    chsetblackbars.Visible = False
                End If
            Else
                chsetblackbars.Visible = False
            End If
        Else
            chsetblackbars.Visible = False
        End If

        ' Choosing 6.5 hides the black bars option, records the OS and redraws the selected theme
        ' with the preview routine for the current view.
        If rb6point5.Checked Then
            chsetblackbars.Visible = False
            currentos = osmode.wm6_5
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the newly checked button acts, so the pair of CheckedChanged events fired by a radio
    ''' switch redraws once.
    ''' </summary>
    Private Sub wm6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wm6.CheckedChanged
        If wm6.Checked Then
            currentos = osmode.wm6
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Dispatch is by the clicked item's Text, so renaming a toolbar item's caption stops its case
    ''' from running.
    ''' </summary>
    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        Dim dr As DialogResult
        ' Any toolbar click other than View closes the view panel, and View toggles it.
        If Not e.ClickedItem.Text = "View" Then
            pnview.Visible = False
        End If
        Select Case e.ClickedItem.Text
            Case "View"
                If pnview.Visible Then
                    pnview.Visible = False
                Else
                    pnview.Visible = True
                End If
            Case "Options"
                Options.ShowDialog()
                ' Settings are reloaded after the dialog closes so that changes made in Options
                ' take effect at once.
                loadsettings()
            Case "Device"
                ' Nothing changes unless the connection succeeds. The first Device click clears
                ' the preview and loads the device list, and clicking again while the device list
                ' is showing opens the device information dialog.
                If Not connect() Then Exit Sub
                tsshowing.Text = "Device Themes"
                If Not deviceshowing Then
                    resettheme()
                    deviceshowing = True
                    SplitContainer1.BringToFront()
                    loaddevicethemes()
                Else
                    Device_Information.ShowDialog()
                End If
            Case "Click to connect"
                If Not connect() Then Exit Sub
            Case "Open"
                fb1.Description = "Select a directory containing Themes to load"
                dr = fb1.ShowDialog
                ' Cancelling the folder dialog leaves the current list and view as they were.
                If dr = DialogResult.Cancel Then Exit Sub

                SplitContainer1.BringToFront()
                tsshowing.Text = "Desktop Themes"
                deviceshowing = False
                loadthemes()
                ' The folder is recorded only after its themes have loaded.
                lastbrowsed = fb1.SelectedPath
            Case "Default Folder"
                SplitContainer1.BringToFront()
                tsshowing.Text = "Desktop Themes"
                deviceshowing = False
                loaddefault()
            Case "Download Themes"
                Process.Start("http://www.themegallery.example/themes.htm")
        End Select


    End Sub




    ''' <summary>
    ''' In device mode the selected theme is installed from its device path, and "Device Memory"
    ''' maps to the My Documents folder. In desktop mode it is sent with chset deciding whether it
    ''' also becomes the active theme, and themeoverwrite is passed through.
    ''' </summary>
    Private Sub btncopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopy.Click
        If deviceshowing Then
            Dim fp As String
            If devicepath = "Device Memory" Then
                fp = "My Documents\" & listpc.SelectedItem
            Else
                fp = devicepath & "\" & listpc.SelectedItem
            End If
            installtheme(fp, themeisvga)
        Else
            sendtheme(devicepath, listpc.SelectedItem, chset.Checked, themeoverwrite)
        End If
    End Sub

    Private Sub chsetblackbars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chsetblackbars.CheckedChanged
        If deviceshowing Then
            selectmobiletheme()
        Else
            selecttheme()
        End If
    End Sub

    ''' <summary>
    ''' Same path building as btncopy, but in desktop mode the theme is always made active.
    ''' </summary>
    Private Sub SetActiveThemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetActiveThemeToolStripMenuItem.Click
        If deviceshowing Then
            Dim fp As String
            If devicepath = "Device Memory" Then
                fp = "My Documents\" & listpc.SelectedItem
            Else
                fp = devicepath & "\" & listpc.SelectedItem
            End If
            installtheme(fp, themeisvga)
        Else
            sendtheme(devicepath, listpc.SelectedItem, True, themeoverwrite)
        End If
    End Sub

    ''' <summary>
    ''' In desktop mode this only copies the theme: the set-active flag and the overwrite flag are
    ''' both False.
    ''' </summary>
    Private Sub CopyThemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyThemeToolStripMenuItem.Click
        If deviceshowing Then
            Dim fp As String
            If devicepath = "Device Memory" Then
                fp = "My Documents\" & listpc.SelectedItem
            Else
                fp = devicepath & "\" & listpc.SelectedItem
            End If
            installtheme(fp, themeisvga)
        Else
            sendtheme(devicepath, listpc.SelectedItem, False, False)
        End If
    End Sub

    Private Sub DeleteThemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteThemeToolStripMenuItem.Click
        If deviceshowing Then
            deletemobiletheme()
        Else
            deletedesktoptheme()
        End If
        ' A count of exactly one gives the singular label, and any other count, including zero,
        ' gives the plural, such as "0 Themes".
        If Not listpc.Items.Count = 1 Then
            tbthemecount.Text = listpc.Items.Count & " Themes"
        Else
            tbthemecount.Text = 1 & " Theme"
        End If

    End Sub

    ''' <summary>
    ''' With nothing checked only an information box is shown. Its OK result never equals Yes, so no
    ''' file is touched.
    ''' </summary>
    Private Sub DeleteCheckedThemesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCheckedThemesToolStripMenuItem.Click
        Dim dr As DialogResult
        Dim i As Integer
        If listpc.CheckedItems.Count = 0 Then
            dr = MessageBox.Show("No Themes are checked!")
        ElseIf listpc.CheckedItems.Count = 1 Then
            dr = MessageBox.Show("Are you sure you want to permanently delete the file " & listpc.CheckedItems.Item(0) & "?", "Delete Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        Else
            dr = MessageBox.Show("Are you sure you want to permanently delete the " & listpc.CheckedItems.Count & " checked Themes?", "Delete Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End If

        If dr = DialogResult.Yes Then
            ' The checked indices are copied into an ArrayList so that removing items from listpc
            ' later cannot change the set being walked.
            Dim checkedindices As New ArrayList
            checkedindices.AddRange(listpc.CheckedIndices)
            For Each i In checkedindices
                If deviceshowing Then
                    Dim fp As String
                    If devicepath = "Device Memory" Then
                        fp = "My Documents\" & listpc.Items.Item(i)
                    Else
                        fp = devicepath & "\" & listpc.Items.Item(i)
                    End If
                    ' Each device delete has its own error message, so one failure does not stop
                    ' the remaining deletions.
                    Try
                        myrapi.DeleteDeviceFile(fp)
                    Catch ex As Exception
                        MsgBox("Error deleting the Theme " & fp)
                    End Try
                Else
                    deletefile(fb1.SelectedPath & "\" & listpc.Items.Item(i))
                End If

            Next
            ' Items are removed from the highest index down so that lower indices stay valid. For
            ' example, with indices 1 and 3 checked, item 3 is removed first and item 1 still
            ' points at the same theme.
            checkedindices.Reverse()
            Dim index As Integer
            For Each index In checkedindices
                Dim fp As String = fb1.SelectedPath & "\" & listpc.Items.Item(index)
                If deviceshowing Then fp = If(devicepath = "Device Memory", "My Documents", devicepath) & "\" & listpc.Items.Item(index)
                ' An item leaves the list only when its file is really gone, so a theme whose
                ' deletion failed stays listed.
                If Not If(deviceshowing, myrapi.DeviceFileExists(fp), IO.File.Exists(fp)) Then
                    listpc.Items.RemoveAt(index)
                End If
            Next
            ' After deletion the first remaining theme is selected and previewed. If none remain,
            ' the preview and the theme actions are cleared.
            If listpc.Items.Count > 0 Then
                listpc.SelectedIndex = 0
                If deviceshowing Then
                    selectmobiletheme()
                Else
                    selecttheme()
                End If
            Else
                notheme()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Reads store, power and memory status from the device over RAPI. Each read sits in its own
    ''' Try, so a failed call leaves that structure at its default values. It also stores the free
    ''' storage size in devicememory, which CopyAllCheckedThemes uses for its space check.
    ''' </summary>
    Sub info()
        If myrapi.DevicePresent = False Then
            Me.Close()
        End If
        Dim strPowerStatus, strBat, strFreeMem, strFreeStor As String
        Dim Mem As New MEMORYSTATUS
        Dim strSysInfo As String
        Dim storeinfo As New STORE_INFORMATION
        Dim pstat As New SYSTEM_POWER_STATUS_EX
        Try
            myrapi.GetDeviceStoreInformation(storeinfo)
        Catch ex As Exception

        End Try
        Try
            myrapi.GetDeviceSystemPowerStatus(pstat)
        Catch ex As Exception

        End Try
        Try
            myrapi.GetDeviceMemoryStatus(Mem)
        Catch ex As Exception

        End Try
        Try
            ' Readings above 100, such as 255 for an unknown level, are shown as Unknown.
            If pstat.BatteryLifePercent > 100 Then
                strBat = "Unknown"
            Else
                strBat = pstat.BatteryLifePercent & "%"
            End If


        Catch ex As Exception
            strBat = "Unknown"
        End Try
        Try
            strFreeMem = Numeric2Bytes(Mem.dwAvailPhys)
        Catch ex As Exception
            strFreeMem = "Unknown"
        End Try
        Try
            strFreeStor = Numeric2Bytes(storeinfo.dwFreeSize)
            ' devicememory is set only if the size conversion above it succeeds.
            devicememory = storeinfo.dwFreeSize
        Catch ex As Exception
            strFreeStor = "Unknown"
        End Try


        strSysInfo = ""
        ' An ACLineStatus of 1 is reported as charging, and every other value, including unknown,
        ' as Batteries.
        If pstat.ACLineStatus = 1 Then
            strPowerStatus = "charging"
        Else
            strPowerStatus = "Batteries"
        End If
        strSysInfo = strSysInfo & vbCrLf & "Power Source:   " & strPowerStatus
        strSysInfo = strSysInfo & vbCrLf
        strSysInfo = strSysInfo & vbCrLf & "Device Battery:   " & strBat
        strSysInfo = strSysInfo & vbCrLf
        strSysInfo = strSysInfo & vbCrLf & "Device Memory:   " & strFreeMem
        strSysInfo = strSysInfo & vbCrLf
        strSysInfo = strSysInfo & vbCrLf & "Device Storage:   " & strFreeStor
        strSysInfo = strSysInfo & vbCrLf
    End Sub

    ''' <summary>
    ''' themestocopy is rebuilt from scratch on every click, so themes from an earlier batch never
    ''' carry over.
    ''' </summary>
    Private Sub CopyAllCheckedThemesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllCheckedThemesToolStripMenuItem.Click
        themestocopy = New ArrayList
        If myrapi.DevicePresent Then
            ' Called first to refresh devicememory before the size check below.
            info()
            Dim totalthemesize As Long = 0
            Dim checkedindices As New ArrayList
            checkedindices.AddRange(listpc.CheckedIndices)
            Dim i As Integer
            For Each i In checkedindices
                Dim themefile As New IO.FileInfo(fb1.SelectedPath & "\" & listpc.Items.Item(i))
                totalthemesize += themefile.Length
            Next
            ' The space check applies only when the target is device memory. For example,
            ' 2,000,000 bytes free against checked themes of 1,500,000 and 800,000 bytes
            ' (2,300,000 in total) shows the message and copies nothing.
            If devicememory < totalthemesize AndAlso devicepath = "Device Memory" Then
                MsgBox("There is not enough storage space on your device" & vbCrLf & "Device Free Storage: " & Numeric2Bytes(devicememory) & vbCrLf & "Total Theme Size: " & Numeric2Bytes(totalthemesize))
                Exit Sub
            End If
            Dim fileName As String
            ' Full desktop paths of the checked themes are collected in the same order as the
            ' checked indices.
            For Each i In checkedindices
                fileName = fb1.SelectedPath & "\" & listpc.Items.Item(i)
                themestocopy.Add(fileName)
            Next


            Dim frm As New copythemes
            ' All checks are cleared only when the copy dialog returns OK, so after a cancel the
            ' selection can be reused.
            If frm.ShowDialog = DialogResult.OK Then
                Dim y As Integer
                For y = 0 To listpc.Items.Count - 1
                    listpc.SetItemChecked(y, False)
                Next
            End If
        End If
    End Sub


    Private Sub SellectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellectAllToolStripMenuItem.Click
        Dim i As Integer
        For i = 0 To listpc.Items.Count - 1
            listpc.SetItemChecked(i, True)
        Next

    End Sub

    Private Sub UncheckAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAllToolStripMenuItem.Click
        Dim i As Integer
        For i = 0 To listpc.Items.Count - 1
            listpc.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Shows the desktop folder path, and only in desktop mode, where the count refers to that
    ''' folder.
    ''' </summary>
    Private Sub tbthemecount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbthemecount.Click
        If deviceshowing = True Then Exit Sub
        MsgBox(fb1.SelectedPath)
    End Sub
    ''' <summary>
    ''' Device mode reuses the copy button as Set and hides the copy actions, the set-active
    ''' checkbox and the theme name box, which apply only to desktop themes.
    ''' </summary>
    Sub viewdevice()

        btncopy.Text = "Set"
        CopyThemeToolStripMenuItem.Visible = False
        CopyAllCheckedThemesToolStripMenuItem.Visible = False
        chset.Visible = False
        txthemename.Visible = False
    End Sub

    ''' <summary>
    ''' Each control depends on a non-empty list and, for device actions, a successful connect().
    ''' Items are only switched on here; turning them off is done by notheme and shownotconnected.
    ''' </summary>
    Sub viewdesktop()

        If listpc.Items.Count > 0 Then
            DeleteThemeToolStripMenuItem.Enabled = True
        End If
        If connect() AndAlso listpc.Items.Count > 0 Then
            SetActiveThemeToolStripMenuItem.Enabled = True
        End If
        CopyThemeToolStripMenuItem.Visible = True
        If connect() AndAlso listpc.Items.Count > 0 Then
            CopyThemeToolStripMenuItem.Enabled = True
        End If
        If listpc.Items.Count > 0 Then
            DeleteThemeToolStripMenuItem.Enabled = True
        End If
        If connect() AndAlso listpc.Items.Count > 0 Then
            SetActiveThemeToolStripMenuItem.Enabled = True
        End If
        CopyAllCheckedThemesToolStripMenuItem.Visible = True
        If connect() AndAlso listpc.Items.Count > 0 Then
            CopyAllCheckedThemesToolStripMenuItem.Enabled = True
        End If
        If connect() AndAlso listpc.Items.Count > 0 Then
            txthemename.Visible = True
        Else
            txthemename.Visible = False
        End If


        If listpc.Items.Count > 0 Then
            chset.Visible = True
        End If
        If connect() AndAlso listpc.Items.Count > 0 Then
            chset.Enabled = True
        Else
            chset.Enabled = False
        End If

        If listpc.Items.Count > 0 Then
            btncopy.Visible = True
        Else
            btncopy.Visible = False
        End If
        If connect() Then
            btncopy.Enabled = True
        Else
            btncopy.Enabled = False
        End If
        ' The button caption follows chset: Set when the theme will be made active, otherwise
        ' Transfer.
        If chset.Checked = True Then
            btncopy.Text = "Set"
        Else
            btncopy.Text = "Transfer"
        End If

    End Sub
    ''' <summary>
    ''' Puts the form in its empty-list state: the preview, colours and type label are cleared,
    ''' colorsloaded is reset, and every theme action is hidden or disabled.
    ''' </summary>
    Sub notheme()

        lbunsupported.Visible = False
        clearimage()
        resetcols()
        colorsloaded = False
        lbthemetype.Text = ""
        btncopy.Visible = False
        chsetblackbars.Visible = False

        CopyThemeToolStripMenuItem.Enabled = False
        SetActiveThemeToolStripMenuItem.Enabled = False
        DeleteThemeToolStripMenuItem.Enabled = False
        chset.Visible = False
        pbtheme.BorderStyle = BorderStyle.None
        txthemename.Visible = False
    End Sub
    ''' <summary>
    ''' Theme actions are revealed only when a list item is selected. The set-active checkbox and
    ''' name box are further limited to desktop mode, because viewdevice hides them for the device
    ''' list.
    ''' </summary>
    Sub showconnected()

        tsconnect.Text = "Connected"
        tsconnect.Image = My.Resources.connected
        If listpc.SelectedItems.Count > 0 Then
            btncopy.Visible = True
            CopyThemeToolStripMenuItem.Enabled = True
            If deviceshowing = False Then
                SetActiveThemeToolStripMenuItem.Visible = True
            End If
            If deviceshowing = False Then
                chset.Visible = True
            End If
            If deviceshowing = False Then
                chset.Enabled = True
            End If
            SetActiveThemeToolStripMenuItem.Enabled = True
            If deviceshowing = False Then
                txthemename.Visible = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Losing the connection hides or disables every action that needs the device, in either mode.
    ''' </summary>
    Sub shownotconnected()

        tsconnect.Text = "Click to connect"
        tsconnect.Image = My.Resources.connect
        btncopy.Visible = False
        CopyThemeToolStripMenuItem.Enabled = False
        SetActiveThemeToolStripMenuItem.Enabled = False
        chset.Visible = False
        txthemename.Visible = False

    End Sub

    ''' <summary>
    ''' viewdesktop runs first so that the button caption and the enabled state follow the new
    ''' checkbox value before the black bars rule is applied.
    ''' </summary>
    Private Sub chset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chset.CheckedChanged
        viewdesktop()
        If Not currentos = osmode.wm6_5 Then
            If chset.Checked Then
                If Not listpc.Items.Count = 0 Then
                    chsetblackbars.Visible = True
                Else
                    chsetblackbars.Visible = False
                End If
            Else
                chsetblackbars.Visible = False
            End If
        Else
            chsetblackbars.Visible = False
        End If
    End Sub

    Private Sub DownloadThemesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadThemesToolStripMenuItem.Click
        Process.Start("http://www.themegallery.example/windowsmobile_qvga_themes.htm")
    End Sub

    ''' <summary>
    ''' Hiding the black bars option always unchecks it, so a hidden option can never stay in effect
    ''' for the next copy or preview.
    ''' </summary>
    Private Sub chsetblackbars_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chsetblackbars.VisibleChanged
        If Not chsetblackbars.Visible Then
            chsetblackbars.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Clicks outside the view panel close it, matching the toolbar behaviour for every item except
    ''' View.
    ''' </summary>
    Private Sub pbtheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbtheme.Click
        pnview.Visible = False
    End Sub

    Private Sub SplitContainer1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseDown
        pnview.Visible = False
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        pnview.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking the name box clears any text already in it.
    ''' </summary>
    Private Sub txthemename_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txthemename.MouseDown
        txthemename.Text = ""
    End Sub

    ''' <summary>
    ''' Label2 is shown and hidden together with the theme name box.
    ''' </summary>
    Private Sub txthemename_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txthemename.VisibleChanged
        Label2.Visible = txthemename.Visible
    End Sub
End Class
