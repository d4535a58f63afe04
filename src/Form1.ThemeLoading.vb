' Lists .tsk theme files from a chosen folder, unpacks the selected one into the working folder
' datapath with EXTRACT.EXE, copies its numbered parts out for preview, and keeps user settings in
' the registry through GetSetting and SaveSetting. A folder choice flows through loadthemes into
' listpc. Selecting a theme runs selecttheme, which first clears datapath with resettheme, then
' extracts, renames the parts using the themeimages table, and hands off to the color, wallpaper
' and drawing routines. The deviceshowing flag is shared state: when it is set, temp.ltf stays in
' datapath and is reused rather than copied from the list. loadsettings and savesettings use the
' same five keys under one application name.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub loadthemes()
        If fb1.SelectedPath = "" Then Exit Sub
        listpc.Items.Clear()
        Dim di1 As System.IO.DirectoryInfo
        Dim foldername As String
        ' The substring starts at the last slash or backslash, so the separator is kept: a path
        ' ending in "\Blue" gives "\Blue", which appears in the count label.
        foldername = fb1.SelectedPath.Substring(fb1.SelectedPath.LastIndexOfAny("\/"))
        di1 = New System.IO.DirectoryInfo(fb1.SelectedPath)

        ' Creates the folder if it is missing, so the GetFiles call below runs against an existing
        ' folder.
        If System.IO.Directory.Exists(fb1.SelectedPath) = False Then System.IO.Directory.CreateDirectory(fb1.SelectedPath)
        Dim fi1 As System.IO.FileInfo
        ' Only files with the .tsk extension are listed, each added unchecked.
        For Each fi1 In di1.GetFiles("*.tsk")
            listpc.Items.Add(fi1.Name, False)
        Next
        listpc.Focus()
        ' With at least one theme, the first is selected and the copy, delete and bulk-check menu
        ' items are enabled; with none, notheme clears the preview and the bulk-check items are
        ' disabled.
        If listpc.Items.Count > 0 Then
            CopyThemeToolStripMenuItem.Enabled = True
            DeleteThemeToolStripMenuItem.Enabled = True
            listpc.SelectedIndex = 0
            UncheckAllToolStripMenuItem.Enabled = True
            SellectAllToolStripMenuItem.Enabled = True
        Else
            notheme()
            UncheckAllToolStripMenuItem.Enabled = False
            SellectAllToolStripMenuItem.Enabled = False
        End If

        ' Zero themes, or two or more, give "name (N Themes)"; exactly one gives "1 Theme" without
        ' the folder name.
        If listpc.Items.Count <> 1 Then
            tbthemecount.Text = foldername & " (" & listpc.Items.Count & " Themes)"
        Else
            tbthemecount.Text = 1 & " Theme"
        End If

    End Sub
    ''' <summary>
    ''' Clears ReadOnly, System and Hidden so the file can be overwritten or deleted.
    ''' </summary>
    Public Sub removeatts(ByVal pathname As String)
        Dim fi1 As New System.IO.FileInfo(pathname)
        ' Each flag is subtracted only after checking that it is set, so the subtraction cannot
        ' borrow into other attribute bits; each assignment writes the attributes to the file at
        ' once.
        If (fi1.Attributes And System.IO.FileAttributes.ReadOnly) <> 0 Then _
            fi1.Attributes -= System.IO.FileAttributes.ReadOnly
        If (fi1.Attributes And System.IO.FileAttributes.System) <> 0 Then _
            fi1.Attributes -= System.IO.FileAttributes.System
        If (fi1.Attributes And System.IO.FileAttributes.Hidden) <> 0 Then _
            fi1.Attributes -= System.IO.FileAttributes.Hidden
    End Sub
    ''' <summary>
    ''' Despite its name, index is a file extension such as ".003". The first file in datapath whose
    ''' Extension equals it is returned as a full path; if none matches, the function ends without a
    ''' Return and yields Nothing.
    ''' </summary>
    Public Function getfilenamebyindex(ByVal index As String) As String
        Dim directory As New System.IO.DirectoryInfo(datapath)
        Dim fi1 As System.IO.FileInfo
        Dim arrfi As System.IO.FileInfo() = directory.GetFiles()
        For Each fi1 In arrfi
            If fi1.Extension = index Then
                Return fi1.FullName
            End If
        Next
    End Function
    ''' <summary>
    ''' Empties datapath before a new theme is unpacked, so getfilenamebyindex cannot pick up a
    ''' numbered part left from the previous theme. EXTRACT.EXE is always kept. temp.ltf is kept
    ''' only while deviceshowing is set, because selecttheme then extracts that existing file. UCase
    ''' makes both name checks case-insensitive.
    ''' </summary>
    Public Sub resettheme()
        colorsloaded = False
        clearimage()
        Dim directory As New System.IO.DirectoryInfo(datapath)
        Dim fi1 As System.IO.FileInfo
        Dim arrfi As System.IO.FileInfo() = directory.GetFiles()
        For Each fi1 In arrfi
            If deviceshowing Then
                If UCase(fi1.Name) <> "TEMP.LTF" Then
                    If UCase(fi1.Name) <> "EXTRACT.EXE" Then
                        removeatts(fi1.FullName)
                        deletefile(fi1.FullName)
                    End If
                End If
            Else
                If UCase(fi1.Name) <> "EXTRACT.EXE" Then
                    removeatts(fi1.FullName)
                    deletefile(fi1.FullName)
                End If
            End If
        Next
    End Sub
    Public Sub selecttheme()
        ' Clears datapath only when no device theme is shown; otherwise the folder, including
        ' temp.ltf, is left for extraction.
        If deviceshowing = False Then resettheme()
        Try
            pnview.Visible = False
            lbcopied.Visible = False
            ' With nothing selected, the preview is cleared and nothing is extracted.
            If listpc.SelectedItems.Count = 0 Then notheme() : Exit Sub

            ' listpc.Tag is used as the full path of the selected theme file; its length is stored
            ' in themesize.
            Dim fi1 As New System.IO.FileInfo(listpc.Tag)
            themesize = fi1.Length
            If deviceshowing = False Then
                ' The theme is copied to a fixed name so the extract command line is the same for
                ' every theme; True lets it overwrite the previous copy.
                System.IO.File.Copy(listpc.Tag, datapath & "\temp.ltf", True)
            End If
            ' The arguments become /y /e /l, then the quoted datapath, then the quoted temp.ltf
            ' path; addquotes also pads with spaces, so the command line contains doubled spaces.
            CallProcess(datapath & "\EXTRACT.EXE", "/y /e /l " & addquotes(datapath) & " " & addquotes(datapath & "\temp.ltf"))
            txthemename.Text = fi1.Name.Replace(".tsk", "")
            ' LDTHEM~1.000 must exist after extraction; otherwise the theme is reported as
            ' unsupported, with the label centered over pbtheme, and nothing further is loaded.
            If Not System.IO.File.Exists(datapath & "\LDTHEM~1.000") Then
                notheme()
                pbtheme.BorderStyle = BorderStyle.Fixed3D
                lbunsupported.Visible = True
                centerobject(lbunsupported, pbtheme)
                Exit Sub
            Else
                lbunsupported.Visible = False
            End If

            ' The .000 part is copied to msc.temp before getthemevalues runs, and its attributes
            ' are cleared afterwards.
            System.IO.File.Copy(getfilenamebyindex(".000"), datapath & "\msc.temp", True)
            getthemevalues()
            removeatts(getfilenamebyindex(".000"))
            Dim j As Integer
            ' Extension "." & j in three digits pairs with themeimages(j); for example, j = 2 copies
            ' the .002 file under the name stored in themeimages(2), and j = 12 the .012 file.
            For j = 1 To filecount
                System.IO.File.Copy(getfilenamebyindex("." & Format(j, "000")), datapath & "\" & themeimages(j), True)
            Next
            ' Colors, wallpaper, drawing and the desktop view run in this order, only after all
            ' parts are copied.
            extractcolors()
            extractwallpaper()

            drawtheme()
            viewdesktop()
        Catch e As Exception
            notheme()
            MsgBox("Error loading Theme")
        End Try
    End Sub
    ''' <summary>
    ''' Example: a parent at X = 10 with width 200 and a child of width 50 gives X = 10 + 150 / 2 =
    ''' 85. The / operator yields a Double that is converted back to Integer, so a difference of 51
    ''' turns 25.5 into 26.
    ''' </summary>
    Public Sub centerobject(ByVal c As Control, ByVal cparent As Control)
        Dim p As Point
        p.X = cparent.Location.X + ((cparent.Width - c.Width) / 2)
        p.Y = cparent.Location.Y + ((cparent.Height - c.Height) / 2)
        c.Location = p
    End Sub
    ''' <summary>
    ''' addquotes("C:\My Data") returns a space, the path in double quotes, then a space, so a path
    ''' with spaces stays one argument.
    ''' </summary>
    Public Function addquotes(ByVal str As String) As String
        Return " " & Chr(34) & str & Chr(34) & " "
    End Function
    ''' <summary>
    ''' Errors are swallowed, so a file that cannot be removed stays in place and resettheme carries
    ''' on with the next file.
    ''' </summary>
    Public Sub deletefile(ByVal fname As String)
        Try
            removeatts(fname)
            System.IO.File.Delete(fname)
        Catch e As Exception

        End Try
    End Sub

    Public Sub loaddefault()
        fb1.SelectedPath = getdefaultpath()
        listpc.Items.Clear()
        loadthemes()
    End Sub
    Public Sub showlastbrowsed()
        ' The stored lastbrowsed folder is used only if it still exists; otherwise the default
        ' themes folder is listed, and it is created if needed.
        If System.IO.Directory.Exists(GetSetting("Theme Organizer 3", "Settings", "lastbrowsed", "")) Then
            fb1.SelectedPath = GetSetting("Theme Organizer 3", "Settings", "lastbrowsed", "")
        Else
            fb1.SelectedPath = getdefaultpath()
        End If
        listpc.Items.Clear()
        loadthemes()
    End Sub
    ''' <summary>
    ''' Returns "My Device Themes" under the user's Personal (Documents) folder, creating it first
    ''' when absent.
    ''' </summary>
    Public Function getdefaultpath() As String
        If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\My Device Themes") Then
            System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\My Device Themes")
        End If
        Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\My Device Themes"
    End Function
    Public Sub loadsettings()
        ' Each GetSetting default is the value already in memory (devicepath defaults to "My
        ' Documents"), so a missing registry key leaves that setting unchanged.
        StartUpTest.themeoverwrite = CBool(GetSetting("Theme Organizer 3", "Settings", "themeoverwrite", CStr(StartUpTest.themeoverwrite)))
        lastbrowsed = GetSetting("Theme Organizer 3", "Settings", "lastbrowsed", lastbrowsed)
        StartUpTest.devicepath = GetSetting("Theme Organizer 3", "Settings", "devicepath", "My Documents")
        ' The black-bars option shows only when the OS mode is not wm6_5, chset is checked and at
        ' least one theme is listed; currentos here holds its value from before it is read from
        ' the registry below.
        If currentos <> osmode.wm6_5 AndAlso chset.Checked AndAlso listpc.Items.Count > 0 Then
            chsetblackbars.Visible = True
        Else
            chsetblackbars.Visible = False
        End If
        ' Enums are stored as integers; only the radio button that matches the loaded value is
        ' checked.
        currentview = CType(CInt(GetSetting("Theme Organizer 3", "Settings", "viewmode", CStr(CInt(currentview)))), viewmode)
        If currentview = viewmode.landscape Then rbl.Checked = True
        If currentview = viewmode.portrait Then rbp.Checked = True
        If currentview = viewmode.square Then rbsquare.Checked = True
        currentos = CType(CInt(GetSetting("Theme Organizer 3", "Settings", "os", CStr(CInt(currentos)))), osmode)
        If currentos = osmode.wm5 Then rbwm5.Checked = True
        If currentos = osmode.wm6 Then wm6.Checked = True
        If currentos = osmode.wm6_5 Then rb6point5.Checked = True
    End Sub
    Public Sub savesettings()
        ' Writes the same five keys loadsettings reads, with enums saved as integers so they
        ' round-trip through CInt and CType.
        SaveSetting("Theme Organizer 3", "Settings", "lastbrowsed", lastbrowsed)
        SaveSetting("Theme Organizer 3", "Settings", "devicepath", StartUpTest.devicepath)
        SaveSetting("Theme Organizer 3", "Settings", "viewmode", CStr(CInt(currentview)))
        SaveSetting("Theme Organizer 3", "Settings", "os", CStr(CInt(currentos)))
        SaveSetting("Theme Organizer 3", "Settings", "themeoverwrite", CStr(StartUpTest.themeoverwrite))
    End Sub
    ''' <summary>
    ''' Sets the Today lines and screen text colors back to black and repaints the preview so the
    ''' change shows.
    ''' </summary>
    Public Sub resetcols()
        colorcollection(cols.todaylines) = Color.Black
        colorcollection(cols.todayscreentext) = Color.Black
        pbtheme.Refresh()
    End Sub
    Public Sub extractwallpaper()
        Dim startimage, tdyimage As String
        Dim imgname As String
        ' Names match by prefix, case-insensitively; if several match, the last one in themeimages
        ' wins.
        For Each imgname In themeimages
            If UCase(imgname).StartsWith("STWATER") Then
                startimage = imgname
            ElseIf UCase(imgname).StartsWith("TDYWATER") Then
                tdyimage = imgname
            End If
        Next
        ' themeusesstartimage decides which of the two images becomes todayimage; it is loaded
        ' from datapath, where selecttheme copied the parts.
        If Not themeusesstartimage() Then
            todayimage = New Bitmap(IO.Path.Combine(datapath, tdyimage))
        Else
            todayimage = New Bitmap(IO.Path.Combine(datapath, startimage))
        End If
    End Sub
    ''' <summary>
    ''' Sizes up to 320 by 320 give QVGA, or VGA when themeisvga is true; exactly 400 by 400 gives
    ''' WQVGA or WVGA in the same way. For example, 240 by 320 with themeisvga false returns QVGA
    ''' and stores it in currentthemetype.
    ''' </summary>
    Public Function getthemetype(ByVal w As Integer, ByVal h As Integer) As themetype
        If w <= 320 And h <= 320 Then
            If themeisvga() Then
                currentthemetype = themetype.VGA
                Return themetype.VGA
            End If
            currentthemetype = themetype.QVGA
            Return themetype.QVGA
        End If
        If w = 320 And h = 320 Then
            If themeisvga() Then
                currentthemetype = themetype.VGA
                Return themetype.VGA
            End If
            currentthemetype = themetype.QVGA
            Return themetype.QVGA
        End If
        If w = 400 And h = 400 Then
            If themeisvga() Then
                currentthemetype = themetype.WVGA
                Return themetype.WVGA
            End If
            currentthemetype = themetype.WQVGA
            Return themetype.WQVGA
        End If
        ' Any other size returns the enum's zero value and leaves currentthemetype as it was.
        Dim result As themetype
        Return result
    End Function
End Class
