' Stand-in for the RAPI library OpenNETCF.Desktop.Communication and the phone behind it, for a
' machine with no ActiveSync, rapi.dll or device. The device is the folder that the environment
' variable RAPI_DEVICE names; it is present while that folder exists. Device paths are backslash
' paths relative to that folder. device.txt in it holds the device's own state (Name=Value lines:
' DeviceType, ACLineStatus, BatteryLifePercent, AvailPhys, StoreSize, StorageCards), and
' CreateProcess writes its command lines to processes.log there.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Namespace OpenNETCF.Desktop.Communication

    Public Enum RAPIFileAttributes
        Normal = &H80
    End Enum

    Public Class FileInformation
        Public FileName As String
        Public FileAttributes As Integer
    End Class

    Public Class FileList
        Inherits List(Of FileInformation)
    End Class

    Public Structure STORE_INFORMATION
        Public dwStoreSize As Integer
        Public dwFreeSize As Integer
    End Structure

    Public Structure SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryLifePercent As Byte
    End Structure

    Public Structure MEMORYSTATUS
        Public dwAvailPhys As Integer
    End Structure

    Public Class RAPI
        Private connectedroot As String

        Friend Shared ReadOnly Property Root() As String
            Get
                Return Environment.GetEnvironmentVariable("RAPI_DEVICE")
            End Get
        End Property

        ''' <summary>
        ''' Maps a device path on the device folder: a leading "\" is optional, empty segments are
        ''' skipped and each segment matches an existing entry whatever its case.
        ''' </summary>
        Friend Shared Function LocalPath(ByVal devicepath As String) As String
            Dim full As String = If(Root, "")
            For Each part As String In devicepath.Split("\"c)
                If part = "" Then Continue For
                Dim found As String = Nothing
                If Directory.Exists(full) Then
                    For Each entry As String In Directory.GetFileSystemEntries(full)
                        If String.Equals(Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase) Then found = entry
                    Next
                End If
                full = If(found, Path.Combine(full, part))
            Next
            Return full
        End Function

        Private Function State(ByVal name As String) As String
            Dim statefile As String = Path.Combine(Root, "device.txt")
            If File.Exists(statefile) Then
                For Each line As String In File.ReadAllLines(statefile)
                    If line.StartsWith(name & "=", StringComparison.OrdinalIgnoreCase) Then Return line.Substring(name.Length + 1).Trim
                Next
            End If
            Return ""
        End Function

        Public ReadOnly Property DevicePresent() As Boolean
            Get
                Return Root <> "" AndAlso Directory.Exists(Root)
            End Get
        End Property

        Public ReadOnly Property Connected() As Boolean
            Get
                Return DevicePresent AndAlso connectedroot = Root
            End Get
        End Property

        ''' <summary>
        ''' Connects to the device folder that RAPI_DEVICE names now and, as ActiveSync does on the desktop, records the device's type under
        ''' HKEY_CURRENT_USER\Software\Microsoft\Windows CE Services.
        ''' </summary>
        Public Sub Connect()
            If Not DevicePresent Then Throw New IOException("No device is connected")
            Dim services As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows CE Services")
            services.SetValue("DeviceType", State("DeviceType"))
            services.Close()
            connectedroot = Root
        End Sub

        Public Function DeviceFileExists(ByVal remotefile As String) As Boolean
            Return File.Exists(LocalPath(remotefile))
        End Function

        Public Sub DeleteDeviceFile(ByVal remotefile As String)
            File.Delete(LocalPath(remotefile))
        End Sub

        Public Sub CopyFileToDevice(ByVal localfile As String, ByVal remotefile As String, ByVal overwrite As Boolean)
            File.Copy(localfile, LocalPath(remotefile), overwrite)
        End Sub

        Public Sub CopyFileFromDevice(ByVal localfile As String, ByVal remotefile As String, ByVal overwrite As Boolean)
            File.Copy(LocalPath(remotefile), localfile, overwrite)
        End Sub

        Public Sub SetDeviceFileAttributes(ByVal remotefile As String, ByVal attributes As RAPIFileAttributes)
            File.SetAttributes(LocalPath(remotefile), CType(attributes, FileAttributes))
        End Sub

        ''' <summary>
        ''' Lists the entries of a folder that match a Windows wildcard such as "Windows\*.***":
        ''' folders carry 16, storage cards 16 + 256, files their own attributes.
        ''' </summary>
        Public Function EnumFiles(ByVal pattern As String) As FileList
            Dim slash As Integer = pattern.LastIndexOf("\")
            Dim folder As String = LocalPath(pattern.Substring(0, slash + 1))
            Dim matcher As New Regex("^" & Regex.Escape(pattern.Substring(slash + 1)).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
            Dim cards As String() = State("StorageCards").Split(","c)
            Dim list As New FileList
            If Not Directory.Exists(folder) Then Return list
            For Each entry As String In Directory.GetFileSystemEntries(folder)
                Dim info As New FileInformation
                info.FileName = Path.GetFileName(entry)
                If Not matcher.IsMatch(info.FileName) Then Continue For
                info.FileAttributes = CInt(File.GetAttributes(entry))
                If Directory.Exists(entry) Then
                    info.FileAttributes = 16
                    If folder = Root AndAlso Array.Exists(cards, Function(c) String.Equals(c.Trim, info.FileName, StringComparison.OrdinalIgnoreCase)) Then info.FileAttributes = 272
                End If
                list.Add(info)
            Next
            Return list
        End Function

        ''' <summary>
        ''' Programs can't run here: the command line is written to processes.log on the device.
        ''' </summary>
        Public Sub CreateProcess(ByVal application As String, ByVal arguments As String)
            File.AppendAllText(Path.Combine(Root, "processes.log"), application & " " & arguments & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Free storage is the device's StoreSize less the bytes that the device folder holds.
        ''' </summary>
        Public Sub GetDeviceStoreInformation(ByRef storeinfo As STORE_INFORMATION)
            Dim used As Long = 0
            For Each f As String In Directory.GetFiles(Root, "*", SearchOption.AllDirectories)
                used += New FileInfo(f).Length
            Next
            storeinfo.dwStoreSize = CInt(Val(State("StoreSize")))
            storeinfo.dwFreeSize = CInt(Math.Max(0, storeinfo.dwStoreSize - used))
        End Sub

        Public Sub GetDeviceSystemPowerStatus(ByRef powerstatus As SYSTEM_POWER_STATUS_EX)
            powerstatus.ACLineStatus = CByte(Val(State("ACLineStatus")))
            powerstatus.BatteryLifePercent = CByte(Val(State("BatteryLifePercent")))
        End Sub

        Public Sub GetDeviceMemoryStatus(ByRef memorystatus As MEMORYSTATUS)
            memorystatus.dwAvailPhys = CInt(Val(State("AvailPhys")))
        End Sub
    End Class

End Namespace
