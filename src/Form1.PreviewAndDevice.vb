' Renders a theme's Today-screen preview and moves theme files between the desktop list and a
' connected Windows Mobile device through OpenNETCF.Desktop.Communication (RAPI). Selecting a list
' entry sets listpc.Tag to a local file path and then calls selecttheme. For a device theme, that
' path is a copy pulled into datapath\temp.ltf. Every device action first calls connect(), which
' returns True at once while myrapi is connected and returns False without checking once deverror
' has set deviceerror. Installing copies the .tsk file, rewrites Today and colour registry values
' on the device, runs wceload, waits, and then rewrites BaseHue. The loadingthemes flag keeps
' SelectedIndexChanged idle while loaddevicethemes refills the list.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO.Compression
Imports Microsoft.Win32
Imports System.Drawing.Color
Imports OpenNETCF.Desktop.Communication
Imports System.Threading
Imports System.ComponentModel.ToolboxItemAttribute
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes pbtheme from the theme type and view, then centres both picture boxes. QVGA and VGA
    ''' share one set of sizes, and WQVGA and WVGA share another; for example, WVGA portrait gives
    ''' 240x400. A themetype or viewmode value not listed here leaves the size as it was. drawtheme
    ''' reads the resulting size back as devwidth and devheight, so this must run before any
    ''' drawing.
    ''' </summary>
    Public Sub showcorrectsize()
        Select Case currentthemetype
            Case themetype.QVGA
                Select Case currentview
                    Case viewmode.landscape
                        pbtheme.Size = New Size(320, 240)
                    Case viewmode.portrait
                        pbtheme.Size = New Size(240, 320)
                    Case viewmode.square
                        pbtheme.Size = New Size(240, 240)
                End Select
            Case themetype.VGA
                Select Case currentview
                    Case viewmode.landscape
                        pbtheme.Size = New Size(320, 240)
                    Case viewmode.portrait
                        pbtheme.Size = New Size(240, 320)
                    Case viewmode.square
                        pbtheme.Size = New Size(240, 240)
                End Select
            Case themetype.WQVGA
                Select Case currentview
                    Case viewmode.landscape
                        pbtheme.Size = New Size(400, 240)
                    Case viewmode.portrait
                        pbtheme.Size = New Size(240, 400)
                    Case viewmode.square
                        pbtheme.Size = New Size(240, 240)
                End Select
            Case themetype.WVGA
                Select Case currentview
                    Case viewmode.landscape
                        pbtheme.Size = New Size(400, 240)
                    Case viewmode.portrait
                        pbtheme.Size = New Size(240, 400)
                    Case viewmode.square
                        pbtheme.Size = New Size(240, 240)
                End Select
        End Select
        'center me
        centerme(pbtheme)
        centerme(PictureBox1)
    End Sub
    ''' <summary>
    ''' Centres horizontally in the parent and keeps the current Y. For example, a parent 500 wide
    ''' and a control 240 wide give X = 130; 501 gives 261/2 = 130.5, which the Integer conversion
    ''' rounds to 130. A control with no parent throws, and the empty Catch leaves it where it is.
    ''' </summary>
    Public Sub centerme(ByVal control As Control)
        Try
            Dim ctrlWidth As Integer = control.Parent.Width
            Dim location As New Point

            location.Y = control.Bounds.Y
            location.X = (ctrlWidth - control.Width) / 2

            control.Location = location
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' On any OS mode except wm6_5, the source is drawn 26 pixels lower into a new bitmap of the
    ''' same size. The top 26 rows stay empty and the last 26 source rows fall outside. The empty
    ''' strip is the height of topbar in drawtheme, which paints over it. On wm6_5 the input itself
    ''' is returned.
    ''' </summary>
    Public Function gettodaycrop(ByVal img As Bitmap) As Bitmap
        If Not currentos = osmode.wm6_5 Then
            Dim bitmp As New Bitmap(img.Width, img.Height)
            Dim g As Graphics = Graphics.FromImage(bitmp)
            g.DrawImage(img, New Rectangle(0, 26, bitmp.Width, bitmp.Height), New Rectangle(0, 0, bitmp.Width, bitmp.Height), GraphicsUnit.Pixel)
            g.Dispose()
            Return bitmp
        Else
            Return img
        End If
    End Function
    ''' <summary>
    ''' Stretches the input to exactly maxWidth x maxHeight with no regard to aspect ratio; the
    ''' input bitmap is not disposed here.
    ''' </summary>
    Private Function ResizeBitmap(ByVal inputimg As Bitmap, ByVal maxWidth As Integer, ByVal maxHeight As Integer) As Bitmap
        Dim i As New Bitmap(maxWidth, maxHeight)
        Dim g As Graphics = Graphics.FromImage(i)
        g.DrawImage(inputimg, 0, 0, i.Width, i.Height)
        g.Dispose()
        Return i
    End Function
    ''' <summary>
    ''' Draws the selected theme as the phone's Today screen: the wallpaper under the title bar and
    ''' the soft-key bar in the theme's bar colours, a few Today items in its text colours, and
    ''' the reflection in PictureBox1.
    ''' </summary>
    Public Sub drawtheme()
        ' The type label comes from the full-size todayimage. themesize is set elsewhere, for
        ' example by selectmobiletheme from the temp copy's length.
        lbthemetype.Text = getthemetype(todayimage.Width, todayimage.Height).ToString & " Theme (" & Numeric2Bytes(themesize) & ")"
        showcorrectsize()
        ' These are read only after showcorrectsize, so every rectangle below uses the box's final
        ' size.
        devwidth = pbtheme.Width
        devheight = pbtheme.Height
        ' The wallpaper is scaled to the box first, and the 26-pixel shift is applied to the
        ' scaled copy.
        Dim preview As Bitmap = gettodaycrop(ResizeBitmap(todayimage, devwidth, devheight))
        Dim gx As Graphics = Graphics.FromImage(preview)
        ' Both bars are 26 pixels high and are kept in fields. For a WQVGA landscape box of
        ' 400x240, bottombar starts at Y = 214.
        topbar = New Rectangle(0, 0, devwidth, 26)
        bottombar = New Rectangle(0, devheight - 26, devwidth, 26)
        ' A theme without a flat bar colour gets the WM6 gradient bar of that colour.
        If gradienttop Then
            createWM6gradientbar(gx, colorcollection(cols.solidtopbar), topbar)
        Else
            Using topbrush As New SolidBrush(colorcollection(cols.solidtopbar))
                gx.FillRectangle(topbrush, topbar)
            End Using
        End If
        If gradientbottom Then
            createWM6gradientbar(gx, colorcollection(cols.solidbottombar), bottombar)
        Else
            Using bottombrush As New SolidBrush(colorcollection(cols.solidbottombar))
                gx.FillRectangle(bottombrush, bottombar)
            End Using
        End If
        ' Far alignment inside a rectangle ending at devwidth - 6 puts the right edge of
        ' "Contacts" 6 pixels from the side, matching the 6-pixel left margin of "Start" and
        ' "Calendar".
        Using barbrush As New SolidBrush(colorcollection(cols.bottombartext)), farright As New StringFormat With {.Alignment = StringAlignment.Far}
            gx.DrawString("Start", todayfont, barbrush, 6, 6)
            gx.DrawString("Calendar", todayfont, barbrush, 6, devheight - 20)
            gx.DrawString("Contacts", todayfont, barbrush, New RectangleF(0, devheight - 20, devwidth - 6, 20), farright)
        End Using
        ' The second Today item is drawn as the highlighted one.
        Dim items() As String = {Today.ToLongDateString, "Tap here to set owner information", "No upcoming appointments", "No unread messages", "No tasks"}
        Using textbrush As New SolidBrush(colorcollection(cols.todayscreentext)), highlightbrush As New SolidBrush(colorcollection(cols.todayhighlighteditem)), highlighttextbrush As New SolidBrush(colorcollection(cols.todayhighlightedtext))
            For i As Integer = 0 To items.Length - 1
                ' Rows are 20 pixels high starting at Y = 30, just below the top bar, so the five
                ' items occupy Y 30 to 130 and fit inside the shortest 240-pixel box.
                Dim row As New Rectangle(0, 30 + i * 20, devwidth, 20)
                If i = 1 Then
                    gx.FillRectangle(highlightbrush, row)
                    gx.DrawString(items(i), todayfont, highlighttextbrush, 6, row.Y + 3)
                Else
                    gx.DrawString(items(i), todayfont, textbrush, 6, row.Y + 3)
                End If
            Next
        End Using
        ' The Graphics is released before the bitmap is handed to pbtheme. The bitmap that pbtheme
        ' held before is not disposed here.
        gx.Dispose()
        pbtheme.Image = preview
        PictureBox1.Image = turned(preview)
        ' Placed after the centring in showcorrectsize so that the reflection sits directly under
        ' pbtheme, with its left edge aligned.
        PictureBox1.Location = New Point(pbtheme.Left, pbtheme.Bottom)
    End Sub
    ''' <summary>
    ''' Reads the first six characters as RRGGBB hex pairs without a leading '#'; "FF8000" gives
    ''' 255, 128, 0. FromArgb with three values makes the colour fully opaque.
    ''' </summary>
    Function HEXCOL2RGB(ByVal HexColor As String) As Color
        ' Converts color in Hexadecimal format to Red, Green, Blue values
        Dim sRed As String
        Dim sGreen As String
        Dim sBlue As String
        Dim Red As Integer
        Dim Green As Integer
        Dim Blue As Integer
        Dim cReturn As Color
        sRed = Val("&H" & Mid(HexColor, 1, 2))
        sGreen = Val("&H" & Mid(HexColor, 3, 2))
        sBlue = Val("&H" & Mid(HexColor, 5, 2))
        Red = CInt(sRed)
        Green = CInt(sGreen)
        Blue = CInt(sBlue)
        cReturn = Color.FromArgb(Red, Green, Blue)
        Return cReturn
    End Function
    ''' <summary>
    ''' Each image is disposed and then set to Nothing, so no box is left holding a disposed bitmap.
    ''' The forced collection frees bitmap memory right away. todayimage is only dropped, not
    ''' disposed.
    ''' </summary>
    Public Sub clearimage()
        'clear the theme
        todayimage = Nothing
        If pbtheme.BackgroundImage IsNot Nothing Then
            pbtheme.BackgroundImage.Dispose()
            pbtheme.BackgroundImage = Nothing
        End If
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
        If pbtheme.Image IsNot Nothing Then
            pbtheme.Image.Dispose()
            pbtheme.Image = Nothing
        End If
        System.GC.Collect()
    End Sub
    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        pnview.Visible = False
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        savesettings()
    End Sub
    ''' <summary>
    ''' Order matters: settings load first, and the data folder is created before EXTRACT.EXE is
    ''' copied into it, overwriting any earlier copy. If the copy throws, none of the later steps
    ''' run. formloaded is set last, after the first connection attempt.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadsettings()
        Directory.CreateDirectory(datapath)
        File.Copy(Application.StartupPath & "\EXTRACT.EXE", datapath & "\EXTRACT.EXE", True)
        setarray()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        loaddefault()
        connect()
        formloaded = True
    End Sub
    Public Sub downloadthemes()
        Process.Start("http://www.lymadesign.com/windowsmobile_qvga_themes.htm")
    End Sub

    Public Sub noconnection()
        MessageBox.Show("There is no device connected!" + vbCrLf + _
         "Connect your device and click on the 'Connect Button'", "No Device", _
         MessageBoxButtons.OK, MessageBoxIcon.Error, _
         MessageBoxDefaultButton.Button1)
    End Sub
    Public Sub waitcursor()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
    End Sub
    Public Sub normalcursor()
        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub
    ''' <summary>
    ''' Requires a connection and a non-empty list. The file copied is the path in listpc.Tag.
    ''' "Device Memory" maps to My Documents and any other location is used as a device folder.
    ''' </summary>
    Public Sub sendtheme(ByVal location As String, ByVal themename As String, ByVal apply As Boolean, ByVal showoverwrite As Boolean)
        If connect() = False Then
            noconnection()
            Return
        End If
        If listpc.Items.Count <= 0 Then Exit Sub
        If themename <> "" Then
            themename = txthemename.Text & ".tsk"
        End If
        Dim installlocation As String
        If location = "Device Memory" Then
            installlocation = "My Documents\" & themename
        Else
            installlocation = location & "\" & themename
        End If
        'check for file existance
        If showoverwrite = True Then
            If myrapi.DeviceFileExists(installlocation) = True Then

                Dim answer = MsgBox("The Theme '" & installlocation & "' already exists, would you like to overwrite this file?", MsgBoxStyle.YesNo, "File Exists!")
                If answer = MsgBoxResult.No Then Exit Sub
                If answer = MsgBoxResult.Yes Then
                    myrapi.DeleteDeviceFile(installlocation)
                End If

            End If
        End If

        waitcursor()
        Try
            myrapi.CopyFileToDevice(CStr(listpc.Tag), installlocation, True)
        Catch ex As Exception
            lbcopied.ForeColor = Color.Red
            MsgBox("ERROR: Themes not copied")
            lbcopied.Text = "Error copying!"
            ' On a failed copy, the jump skips installing but still reaches the cursor reset and
            ' shows the error label.
            GoTo setit
        End Try
        If apply = True Then
            ' themeisvga only chooses the wait length inside installtheme.
            If installtheme(installlocation, themeisvga()) Then
                lbcopied.ForeColor = Color.Lime
                lbcopied.Text = "Theme Set!"
            Else
                lbcopied.ForeColor = Color.Red
                lbcopied.Text = "Error Setting!"
            End If
        Else
            lbcopied.ForeColor = Color.Lime
            lbcopied.Text = "Theme Copied!"
        End If
setit:
        normalcursor()
        lbcopied.Visible = True
    End Sub
    ''' <summary>
    ''' Points the Today Skin value at the copied file and removes several Today and colour values
    ''' so that the theme file supplies them. It also deletes old tdywater and stwater files, starts
    ''' wceload, and waits before rewriting BaseHue. Any exception outside the inner Try returns
    ''' False.
    ''' </summary>
    Public Function installtheme(ByVal theme As String, ByVal vga As Boolean) As Boolean
        Try
            Dim coloreg As OpenNETCF.Desktop.Communication.CERegistryKey
            waitcursor()
            ' A leading and trailing space around the quoted path separate it from the executable
            ' name and the switches.
            Dim quotedtheme As String = " """ & theme & """ "
            Dim todaykey As CERegistryKey
            ' CreateSubKey opens the key or makes it if it is absent, so this step does not fail
            ' on a fresh device.
            todaykey = OpenNETCF.Desktop.Communication.CERegistry.CurrentUser.CreateSubKey("Software\Microsoft\Today")
            todaykey.SetValue("Skin", theme)
            ' The False argument makes a missing value a no-op instead of an error. The same holds
            ' for every DeleteValue below.
            todaykey.DeleteValue("DPI", False)
            todaykey.DeleteValue("WatermarkDPI", False)
            todaykey.DeleteValue("UseStartImage", False)
            todaykey.DeleteValue("Scheme", False)
            todaykey.Close()
            ' Kept in its own Try so that a missing key, where OpenSubKey gives Nothing, does not
            ' abort the install.
            Try
                Dim regKey As OpenNETCF.Desktop.Communication.CERegistryKey
                regKey = OpenNETCF.Desktop.Communication.CERegistry.LocalMachine.OpenSubKey("SOFTWARE\Apps\Windows MinedexTheme", True)
                regKey.DeleteValue("Instl", False)
                regKey.Close()
            Catch ex As Exception

            End Try
            ' Unlike the key above, a missing colour key throws into the outer Catch and the
            ' install reports failure.
            coloreg = OpenNETCF.Desktop.Communication.CERegistry.LocalMachine.OpenSubKey("\SOFTWARE\Microsoft\Color", True)
            coloreg.DeleteValue("40", False)
            coloreg.DeleteValue("39", False)
            coloreg.DeleteValue("37", False)
            coloreg.DeleteValue("36", False)

            coloreg.DeleteValue("34", False)
            coloreg.DeleteValue("35", False)

            coloreg.DeleteValue("28", False)
            coloreg.DeleteValue("27", False)
            coloreg.DeleteValue("26", False)
            coloreg.DeleteValue("25", False)

            coloreg.DeleteValue("16", False)
            coloreg.DeleteValue("15", False)
            coloreg.DeleteValue("14", False)
            coloreg.DeleteValue("13", False)
            coloreg.DeleteValue("12", False)
            coloreg.DeleteValue("11", False)

            coloreg.DeleteValue("7", False)
            coloreg.DeleteValue("6", False)
            coloreg.DeleteValue("4", False)
            coloreg.Close()

            removeoldwallpaper(True, True)
            ' wceload runs on the device and CreateProcess returns at once. The quotes and spaces
            ' in quotedtheme keep a path that contains spaces together as one argument.
            myrapi.CreateProcess("\Windows\wceload.exe", quotedtheme & " /silent /nodelete /nouninstall /safe")


            ' This blocks the UI thread while wceload works, for 9 seconds with a VGA theme and 6
            ' seconds otherwise, so that BaseHue is written only after that wait.
            If vga = True Then
                System.Threading.Thread.Sleep(9000)
            Else
                System.Threading.Thread.Sleep(6000)
            End If

            resetbasehue()
            normalcursor()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub listpc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listpc.KeyDown
        If e.KeyCode = Keys.Delete Then
            If deviceshowing = True Then
                deletemobiletheme()
            Else
                deletedesktoptheme()

            End If

        End If
        ' Runs after every key press, not only Delete. It shows "1 Theme" in the singular and "n
        ' Themes" for any other count, including 0.
        If listpc.Items.Count <> 1 Then
            tbthemecount.Text = listpc.Items.Count & " Themes"
        Else
            tbthemecount.Text = 1 & " Theme"

        End If

    End Sub

    ''' <summary>
    ''' Copying needs both a checked item and a working connection, so connect() may try to connect
    ''' or show its dialogs here. Deleting needs only a checked item.
    ''' </summary>
    Public Sub getchecked()
        Dim count As Integer = listpc.CheckedItems.Count
        If count > 0 Then
            If (connect()) Then
                CopyAllCheckedThemesToolStripMenuItem.Enabled = True
            End If
            DeleteCheckedThemesToolStripMenuItem.Enabled = True
        Else
            CopyAllCheckedThemesToolStripMenuItem.Enabled = False
            DeleteCheckedThemesToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub listpc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listpc.MouseUp

        getchecked()


    End Sub

    Private Sub listpc_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles listpc.SelectedIndexChanged
        ' Skipped while loaddevicethemes rebuilds the list, so that Clear and Add do not start
        ' device copies.
        If loadingthemes = True Then Exit Sub
        If listpc.SelectedItems.Count = 0 Then
            notheme()
        Else
            ' For desktop themes, the path is the browsed folder plus the item name. In device
            ' mode, selectmobiletheme replaces this with the temp copy path.
            listpc.Tag = fb1.SelectedPath & "\" & listpc.SelectedItem

        End If
        resettheme()
        If deviceshowing = True Then
            selectmobiletheme()
        Else
            selecttheme()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the device is present and the desktop registry records DeviceType as
    ''' "PocketPC". "SmartPhone" first offers a web page, and any other value, including the
    ''' "nodevice" default, calls deverror. When no True is returned, the function falls through to
    ''' its default of False.
    ''' </summary>
    Public Function connect() As Boolean
        If deviceerror = True Then Return False
        If myrapi.Connected = True Then Return True
        If myrapi.DevicePresent = True Then
            myrapi.Connect()
            Dim devicetypeq As RegistryKey
            Dim dtype As String
            devicetypeq = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows CE Services")
            dtype = CStr(devicetypeq.GetValue("DeviceType", "nodevice"))
            devicetypeq.Close()
            If dtype = "SmartPhone" Then
                Dim answer As DialogResult = MessageBox.Show("This application is only for 'touchscreen' Windows Mobile devices." + vbCrLf + _
"Would you like to view the page for our non-touchscreen version?", "Incompatible Device", _
MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
MessageBoxDefaultButton.Button1)
                If answer = DialogResult.Yes Then
                    Process.Start("http://www.lymadesign.com/smartphone_theme_organizer.htm")
                End If
                deverror()
            End If
            If dtype <> "PocketPC" Then deverror()
            If deviceerror = False Then
                showconnected()
                Return True
            End If
        Else
            shownotconnected()
        End If
    End Function
    Public Sub deverror()
        deviceerror = True
        shownotconnected()
    End Sub
    ''' <summary>
    ''' Walks the units from YB down and uses the largest power of 1024 not above the value. For
    ''' example, 1536 gives 1.5, shown as "1.50 KB", and 150000 gives about 146.48, shown as "146
    ''' KB". Values below 1, including 0 and negatives, match no unit and come back as the plain
    ''' number.
    ''' </summary>
    Public Function Numeric2Bytes(ByVal P_Bytes As Double) As String
        Dim stmpSize(8) As String
        stmpSize(0) = "Bytes"
        stmpSize(1) = "KB"
        stmpSize(2) = "MB"
        stmpSize(3) = "GB"
        stmpSize(4) = "TB"
        stmpSize(5) = "PB"
        stmpSize(6) = "EB"
        stmpSize(7) = "ZB"
        stmpSize(8) = "YB"
        For i As Integer = UBound(stmpSize) To 0 Step -1
            If P_Bytes >= (1024 ^ i) Then
                Return ThreeNonZeroDigits(P_Bytes / (1024 ^ i)) & " " & stmpSize(i)
            End If
        Next
        Return P_Bytes
    End Function
    ''' <summary>
    ''' The number of decimals shrinks as the value grows, so most results show about three
    ''' significant digits.
    ''' </summary>
    Private Function ThreeNonZeroDigits(ByVal value As Double) As String
        If value >= 100 Then
            ' No digits after the decimal.
            Return Format(CInt(value))
        ElseIf value >= 10 Then
            ' One digit after the decimal.
            Return Format(value, "0.0")
        Else
            ' Two digits after the decimal.
            Return Format(value, "0.00")
        End If
    End Function
    ''' <summary>
    ''' Pulls the selected device file into datapath\temp.ltf, overwriting the previous copy, and
    ''' points listpc.Tag at it. The preview path then reads it like a desktop theme. btncopy.Tag
    ''' keeps devicepath and the item name. Any failure shows a message and clears the preview
    ''' through notheme.
    ''' </summary>
    Public Sub selectmobiletheme()

        If listpc.SelectedItems.Count = 0 Then
            notheme()
            Exit Sub
        End If

        If connect() = False Then
            noconnection()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        btncopy.Tag = devicepath & "\" & listpc.SelectedItem
        Try
            Dim devicefile As String
            resettheme()

            If devicepath = "Device Memory" Then
                devicefile = "My Documents\" & listpc.SelectedItem
            Else
                devicefile = devicepath & "\" & listpc.SelectedItem
            End If

            myrapi.CopyFileFromDevice(datapath & "\temp.ltf", devicefile, True)
            listpc.Tag = datapath & "\temp.ltf"
            ' Size is taken from the local copy after the transfer, since listpc.Tag now names it.
            themesize = New FileInfo(listpc.Tag).Length
            selecttheme()
            Cursor.Current = Cursors.Default

            viewdevice()
        Catch ex As Exception
            MsgBox("Could not load Device Theme")
            notheme()
        End Try
    End Sub

    ''' <summary>
    ''' loadingthemes is set before Clear and cleared only after the list is filled, so selection
    ''' events are ignored in between. A Nothing result from EnumFiles leaves the list empty. When
    ''' themes are found, the first one is selected and loaded, and the check-all menu items are
    ''' enabled only in that case.
    ''' </summary>
    Public Sub loaddevicethemes()
        btncopy.Tag = ""
        waitcursor()
        If connect() = False Then
            noconnection()
            Exit Sub
        End If
        loadingthemes = True
        listpc.Items.Clear()
        Dim f As FileList
        Dim searchpattern As String = devicepath & "\*.tsk"
        If devicepath = "Device Memory" Then
            searchpattern = "My Documents\*.tsk"
        End If
        loadingthemes = True
        f = myrapi.EnumFiles(searchpattern)
        If Not f Is Nothing Then
            If f.Count > 0 Then
                For i As Integer = 0 To f.Count - 1

                    ' Keeps only the part after the last backslash, so the list shows bare file
                    ' names.
                    listpc.Items.Add(f(i).FileName.ToString.Remove(0, f(i).FileName.ToString.LastIndexOf("\") + 1))

                Next
            End If
        End If
        If listpc.Items.Count <> 1 Then
            tbthemecount.Text = listpc.Items.Count & " Device Themes"
        Else
            tbthemecount.Text = 1 & " Device Theme"

        End If
        Cursor.Current = Cursors.Default
        loadingthemes = False
        If listpc.Items.Count > 0 Then
            listpc.SelectedIndex = 0
            selectmobiletheme()
            UncheckAllToolStripMenuItem.Enabled = True
            SellectAllToolStripMenuItem.Enabled = True

        Else
            notheme()
            UncheckAllToolStripMenuItem.Enabled = False
            SellectAllToolStripMenuItem.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' With confirmations turned off, it approves without asking. Otherwise only Yes approves; No,
    ''' Cancel and closing the box all refuse. The default button is No.
    ''' </summary>
    Public Function deleteconfirm(ByVal fromdevice As Boolean, ByVal filname As String) As Boolean
        If showdeleteconfirmation = False Then Return True
        Dim result As DialogResult = MessageBox.Show("Are you sure you want to permanently delete the file " & filname & "?", "Delete Confirmation", _
MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
MessageBoxDefaultButton.Button2)
        If result = DialogResult.Yes Then
            Return True
        Else
            Return False

        End If
    End Function
    Public Sub deletemobiletheme()
        If deleteconfirm(True, listpc.SelectedItem) = False Then Exit Sub
        Dim deletedindex As Integer = listpc.SelectedIndex
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        Try
            Dim devicefile As String

            If devicepath = "Device Memory" Then
                devicefile = "My Documents\" & listpc.SelectedItem
            Else
                devicefile = devicepath & "\" & listpc.SelectedItem
            End If
            ' The same "Device Memory" to My Documents mapping as in selectmobiletheme applies to
            ' the device path.
            myrapi.DeleteDeviceFile(devicefile)
            listpc.Items.Remove(listpc.SelectedItem)

            ' After removal, the old index points at the next item. If the deleted item was last,
            ' that index is out of range and throws, so the first item is chosen instead. For
            ' example, deleting index 2 of 3 selects index 0. An empty list gets no selection, and
            ' selectmobiletheme then calls notheme.
            Try
                listpc.SelectedIndex = deletedindex
            Catch ex As Exception
                If listpc.Items.Count > 0 Then
                    listpc.SelectedIndex = 0
                End If
            End Try
            selectmobiletheme()
        Catch ex As Exception
            MsgBox("Error deleting the Theme " & listpc.SelectedItem)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub deletedesktoptheme()
        If deleteconfirm(False, listpc.SelectedItem) = False Then Exit Sub
        Dim deletedindex As Integer = listpc.SelectedIndex

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        Try
            ' listpc.Tag holds the full path of the selected desktop file. Any failure here is
            ' ignored without a message.
            File.Delete(listpc.Tag)
            listpc.Items.Remove(listpc.SelectedItem)
            Try
                listpc.SelectedIndex = deletedindex
            Catch ex As Exception
                If listpc.Items.Count > 0 Then
                    listpc.SelectedIndex = 0
                End If
            End Try
            selecttheme()
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' With black bars checked and an OS other than wm6_5, huenumber is set to 160, and that value
    ''' stays in the field. An equal existing BaseHue is deleted before SetValue, so the value is
    ''' written fresh even when it does not change. All errors are swallowed.
    ''' </summary>
    Public Sub resetbasehue()
        Try
            Dim coloreg As OpenNETCF.Desktop.Communication.CERegistryKey
            coloreg = OpenNETCF.Desktop.Communication.CERegistry.LocalMachine.OpenSubKey("Software\Microsoft\Color", True)
            Try
                If chsetblackbars.Checked = True AndAlso Not currentos = osmode.wm6_5 Then
                    huenumber = 160
                End If
                If coloreg.GetValue("BaseHue", Nothing) = huenumber Then coloreg.DeleteValue("BaseHue", False)

            Catch ex As Exception
            End Try
            coloreg.SetValue("BaseHue", huenumber)
            coloreg.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Prefix matches ignore case. Attributes are reset to Normal before each delete so that
    ''' read-only or system files can be removed. The first error ends the whole scan without a
    ''' message.
    ''' </summary>
    Public Sub removeoldwallpaper(ByVal removewallpapers As Boolean, ByVal removestartpapers As Boolean)
        'removes old wallpapers
        Try
            Dim windowsfiles As FileList
            Dim file As FileInformation
            windowsfiles = myrapi.EnumFiles("Windows\*.***")
            For Each file In windowsfiles
                If removewallpapers = True Then
                    If UCase(file.FileName).StartsWith(UCase("tdywater")) Then
                        myrapi.SetDeviceFileAttributes("\Windows\" & file.FileName, RAPIFileAttributes.Normal)
                        myrapi.DeleteDeviceFile("\Windows\" & file.FileName)
                    End If
                End If
                If removestartpapers = True Then
                    If UCase(file.FileName).StartsWith(UCase("stwater")) Then
                        myrapi.SetDeviceFileAttributes("\Windows\" & file.FileName, RAPIFileAttributes.Normal)
                        myrapi.DeleteDeviceFile("\Windows\" & file.FileName)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub rbl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked, so only the newly checked one
        ' sets the view and redraws. In device mode the redraw copies the theme from the device
        ' again.
        If rbl.Checked = True Then
            currentview = viewmode.landscape
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If
    End Sub

    Private Sub rbp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbp.CheckedChanged
        If rbp.Checked = True Then
            currentview = viewmode.portrait
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills rect as four quadrants. The top half runs from very light to darkest and the bottom
    ''' half from darkest to lighter, with the diagonals mirrored left and right. The left pieces
    ''' are one pixel wider, and the bottom-right piece starts one pixel early, so the quadrants
    ''' overlap at the centre seam. For a 240x26 bar at Y 0, the quadrants are (120,0,120,13),
    ''' (0,0,121,13), (0,13,121,13) and (119,13,121,13).
    ''' </summary>
    Public Sub createWM6gradientbar(ByVal gx As Graphics, ByVal col As Color, ByVal rect As Rectangle)
        Dim grBrushes As LinearGradientBrush

        Dim rTR = New Rectangle(CInt(rect.Width / 2), rect.Y, CInt(rect.Width / 2), CInt(rect.Height / 2))
        grBrushes = New LinearGradientBrush(rTR, getverylight(col), getdarkest(col), LinearGradientMode.ForwardDiagonal)
        gx.FillRectangle(grBrushes, rTR)
        grBrushes.Dispose()
        Dim rTL = New Rectangle(rect.X, rect.Y, CInt(rect.Width / 2 + 1), CInt(rect.Height / 2))
        grBrushes = New LinearGradientBrush(rTL, getverylight(col), getdarkest(col), LinearGradientMode.BackwardDiagonal)
        gx.FillRectangle(grBrushes, rTL)
        grBrushes.Dispose()

        Dim rBL = New Rectangle(rect.X, CInt(rect.Y + rect.Height / 2), CInt(rect.Width / 2 + 1), CInt(rect.Height / 2))
        grBrushes = New LinearGradientBrush(rBL, getdarkest(col), getLighterColor(col), LinearGradientMode.ForwardDiagonal)
        gx.FillRectangle(grBrushes, rBL)
        grBrushes.Dispose()

        Dim rBR = New Rectangle(CInt(rect.Width / 2 - 1), CInt(rect.Y + rect.Height / 2), CInt(rect.Width / 2 + 1), CInt(rect.Height / 2))
        grBrushes = New LinearGradientBrush(rBR, getdarkest(col), getLighterColor(col), LinearGradientMode.BackwardDiagonal)
        gx.FillRectangle(grBrushes, rBR)
        grBrushes.Dispose()
    End Sub
End Class
