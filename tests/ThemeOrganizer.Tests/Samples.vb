Imports System.Text
Imports System.Windows.Forms
Imports Theme_Organizer

''' <summary>
''' Sample themes built as ../shared/theme-format.md describes them and packed with Debian's gcab,
''' device folders laid out as the README says, and the program's main window.
''' </summary>
Public Module Samples
    Public ReadOnly DefaultFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "My Device Themes")

    Public Function Rgb(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As Byte()
        Return New Byte() {r, g, b, 0}
    End Function

    ''' <summary>
    ''' Writes name.tsk into folder: a Today wallpaper (navy) and a Start wallpaper (dark red) of the
    ''' given size, as many more files as asked, and, unless left out, the install file with the
    ''' given string values first, then the other registry values.
    ''' </summary>
    Public Function Theme(ByVal folder As String, ByVal name As String, Optional ByVal values As Dictionary(Of String, Byte()) = Nothing, Optional ByVal width As Integer = 240, Optional ByVal height As Integer = 320, Optional ByVal withinstallfile As Boolean = True, Optional ByVal morefiles As Integer = 0, Optional ByVal strings As Dictionary(Of String, String) = Nothing) As String
        Dim work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Dim parts As New List(Of String)
        Dim names As New List(Of String) From {"tdywater.jpg", "stwater.jpg"}
        For Each wallpaper In {Color.Navy, Color.DarkRed}
            parts.Add(Path.Combine(work, "theme." & (parts.Count + 1).ToString("000")))
            Using image As New Bitmap(width, height), g As Graphics = Graphics.FromImage(image)
                g.Clear(wallpaper)
                image.Save(parts.Last, Imaging.ImageFormat.Png)
            End Using
        Next
        For i As Integer = 1 To morefiles
            parts.Add(Path.Combine(work, "theme." & (parts.Count + 1).ToString("000")))
            File.WriteAllText(parts.Last, "file " & i)
            names.Add("more" & i & ".txt")
        Next
        If withinstallfile Then
            parts.Add(Path.Combine(work, "LDTHEM~1.000"))
            File.WriteAllBytes(parts.Last, InstallFile(names.ToArray, If(values, New Dictionary(Of String, Byte())), If(strings, New Dictionary(Of String, String))))
        End If
        Directory.CreateDirectory(folder)
        Dim tsk As String = Path.Combine(folder, name & ".tsk")
        Dim gcab As Process = Process.Start(New ProcessStartInfo("gcab", "-c -n """ & tsk & """ """ & String.Join(""" """, parts) & """") With {.UseShellExecute = False})
        gcab.WaitForExit()
        Directory.Delete(work, True)
        Return tsk
    End Function

    Private Function InstallFile(ByVal names As String(), ByVal values As Dictionary(Of String, Byte()), ByVal strings As Dictionary(Of String, String)) As Byte()
        Dim files As New MemoryStream, keys As New MemoryStream
        Dim filewriter As New BinaryWriter(files), keywriter As New BinaryWriter(keys)
        For i As Short = 0 To CShort(names.Length - 1)
            filewriter.Write(CShort(i + 1)) : filewriter.Write(0S) : filewriter.Write(0S) : filewriter.Write(0)
            filewriter.Write(CShort(names(i).Length + 1)) : filewriter.Write(Encoding.ASCII.GetBytes(names(i) & vbNullChar))
        Next
        ' Type bytes (0,0): a string, its text and a NUL; type bytes (1,0): binary, kept as its data
        ' bytes.
        Dim records = strings.Select(Function(text) Tuple.Create(New Byte() {0, 0, 0, 0}, Encoding.ASCII.GetBytes(text.Key & vbNullChar & text.Value & vbNullChar))).Concat(
                      values.Select(Function(value) Tuple.Create(New Byte() {1, 0, 0, 0}, Encoding.ASCII.GetBytes(value.Key & vbNullChar).Concat(value.Value).ToArray)))
        Dim keynumber As Short = 0
        For Each record In records
            keywriter.Write(keynumber) : keywriter.Write(0S) : keywriter.Write(0S) : keywriter.Write(record.Item1)
            keywriter.Write(CShort(record.Item2.Length)) : keywriter.Write(record.Item2)
            keynumber += 1S
        Next
        Dim header As New MemoryStream, writer As New BinaryWriter(header)
        writer.Write(Encoding.ASCII.GetBytes("MSCE"))
        For i As Integer = 1 To 11 : writer.Write(0) : Next
        For Each count As Short In {0S, 0S, CShort(names.Length), 0S, keynumber, 0S} : writer.Write(count) : Next
        For Each offset As Integer In {100, 100, 100, 100, CInt(100 + files.Length), 100} : writer.Write(offset) : Next
        For i As Integer = 1 To 8 : writer.Write(0S) : Next
        writer.Write(files.ToArray) : writer.Write(keys.ToArray)
        Return header.ToArray
    End Function

    ''' <summary>
    ''' Lays out a device folder in a temporary folder and points RAPI_DEVICE at it.
    ''' </summary>
    Public Function Device(Optional ByVal devicetype As String = "PocketPC", Optional ByVal storesize As Integer = 50000000, Optional ByVal colorkey As Boolean = True) As String
        Dim root As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Directory.CreateDirectory(Path.Combine(root, "My Documents"))
        Directory.CreateDirectory(Path.Combine(root, "Storage Card"))
        Directory.CreateDirectory(Path.Combine(root, "Windows"))
        File.WriteAllText(Path.Combine(root, "Windows", "tdywater_old.jpg"), "old")
        File.WriteAllText(Path.Combine(root, "Windows", "stwater_old.jpg"), "old")
        File.WriteAllLines(Path.Combine(root, "device.txt"), {"DeviceType=" & devicetype, "ACLineStatus=1", "BatteryLifePercent=76", "AvailPhys=3145728", "StoreSize=" & storesize, "StorageCards=Storage Card"})
        If colorkey Then File.WriteAllLines(Path.Combine(root, "registry.txt"), {"[HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Color]", "4=dword:1"})
        Environment.SetEnvironmentVariable("RAPI_DEVICE", root)
        Return root
    End Function

    ''' <summary>
    ''' Shows the program's main window, the default instance of Form1 that the application
    ''' framework starts, with the confirmations that the code reads set as given.
    ''' </summary>
    Private shown As Form1

    Public Function MainWindow(Optional ByVal showdeleteconfirmation As Boolean = False, Optional ByVal themeoverwrite As Boolean = False) As Form1
        StartUpTest.showdeleteconfirmation = showdeleteconfirmation
        SaveSetting("Theme Organizer 3", "Settings", "themeoverwrite", CStr(themeoverwrite))
        shown = Global.Theme_Organizer.My.MyProject.Forms.Form1
        shown.Show()
        Windows.Forms.Application.DoEvents()
        Return shown
    End Function

    ''' <summary>
    ''' Raises an event of a control as Windows Forms does, through its On... method.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType.GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Clicks a toolbar item: the toolbar raises ItemClicked for it, as a mouse click does.
    ''' </summary>
    Public Sub Click(ByVal item As ToolStripItem)
        Raise(item.Owner, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
    End Sub

    ''' <summary>
    ''' The text of an open message box.
    ''' </summary>
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>
    ''' Answers the next modal window of the given type as a user would: the answer runs on each
    ''' timer tick while that window is open, until it returns True.
    ''' </summary>
    Public Sub Answer(ByVal typename As String, ByVal answerer As Func(Of Form, Boolean))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Windows.Forms.Application.OpenForms
                                       If open.GetType.Name = typename AndAlso open.Visible Then
                                           If answerer(open) Then timer.Stop()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub AnswerYes()
        Answer("MessageBoxForm", Function(box)
                                     box.DialogResult = DialogResult.Yes
                                     Return True
                                 End Function)
    End Sub

    ''' <summary>
    ''' After a test: closes the main window, empties the default folder, unplugs the device and
    ''' forgets the saved settings.
    ''' </summary>
    Public Sub Reset()
        If shown IsNot Nothing Then shown.Close()
        shown = Nothing
        If Directory.Exists(DefaultFolder) Then Directory.Delete(DefaultFolder, True)
        Environment.SetEnvironmentVariable("RAPI_DEVICE", Nothing)
        Try
            DeleteSetting("Theme Organizer 3")
        Catch ex As ArgumentException
        End Try
    End Sub
End Module
