''' <summary>
''' Holds program-wide settings and the single RAPI connection that Device_Information reads, and
''' runs start-up checks before the main window appears. Main first looks for mscoree.dll in the
''' system folder, then for rapi.dll in the system folder or under the Windows directory's
''' WindowsMobile folder. Form1 is run as the message loop only once rapi.dll is found. When a
''' library is missing, the user sees an error, may be offered a download page, and Application.Exit
''' is called. GetOSVersion supplies the name that decides which missing-library message appears.
''' </summary>
Public Module StartUpTest
    Public devicepath As String = "My Documents"
    Public showdeleteconfirmation As Boolean = True
    Public themeoverwrite As Boolean = True
    ''' <summary>
    ''' A module field, so one connection object is created on first use of the module and shared by
    ''' every caller.
    ''' </summary>
    Public WithEvents myrapi As New OpenNETCF.Desktop.Communication.RAPI
    Public themestocopy As ArrayList
    ''' <summary>
    ''' Maps the platform and version numbers to a short name; for example, Win32NT with Major 5 and
    ''' Minor 1 gives "WinXP", while any Major 6 gives "Vista" whatever its minor number.
    ''' </summary>
    Public Function GetOSVersion() As String
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        Return "Win95"
                    Case 10
                        Return "Win98"
                    Case 90
                        Return "WinME"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Win2000"
                            Case 1
                                Return "WinXP"
                            Case 2
                                Return "Win2003"
                        End Select
                    Case 6
                        Return "Vista"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.WinCE

                Return "Win CE"
            Case Else
                Return "Unknown"
        End Select

        ' Reached only when an NT 5.x version has a minor number outside 0 to 2, because every
        ' other branch returns.
        Return "Unknown"
    End Function
    Public Sub checkactivesync()
        If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\rapi.dll") Then
            Dim f As New Form1
            Application.Run(f)
        Else

            Dim wmi As New clsWMI
            ' Checked only when the system folder lacks rapi.dll; visual styles are enabled on
            ' this path but not on the first one.
            If System.IO.File.Exists(wmi.WindowsDirectory & "\WindowsMobile\rapi.dll") Then
                Application.EnableVisualStyles()
                Application.Run(New Form1)
            Else

                ' The comparison depends on the exact text GetOSVersion returns, so changing that
                ' label changes which message is shown.
                If GetOSVersion() = "Vista" Then
                    Dim iResult As DialogResult = MessageBox.Show("Error, 'Pocket Theme Organizer' requires 'Windows Mobile Device Center' to be setup with a device, connect your device using your sync cable and reload this program.", "No Device connection", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                Else
                    Dim iResult As DialogResult = MessageBox.Show("Error, 'Pocket Theme Organizer' requires Microst ActiveSync installed on your Computer, would you like to visit the download page now?", "Error Loading Rapi.dll", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

                    If iResult = DialogResult.Yes Then
                        System.Diagnostics.Process.Start("http://www.microsoft.com/windowsmobile/activesync/activesync42.mspx")
                    End If
                End If
                ' Called after either message, whether or not the download page was opened.
                Application.Exit()
            End If

        End If
    End Sub
    Public Sub checknetframework()
        If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\mscoree.dll") Then
        Else
            Dim iResult As DialogResult = MessageBox.Show("Error, 'Pocket Theme Organizer' requires Microst .Net Framework installed on your Computer, would you like to visit the download page now?", "Error Loading .Net Framework", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

            If iResult = DialogResult.Yes Then
                System.Diagnostics.Process.Start("http://www.microsoft.com/downloads/details.aspx?familyid=0856EACB-4362-4B0D-8EDD-AAB15C5E04F5&displaylang=en")
            End If

            Application.Exit()
        End If

    End Sub
    Public Sub Main()
        ' The runtime check runs before the device library check, so a missing mscoree.dll is
        ' reported first.
        checknetframework()

        checkactivesync()

    End Sub

End Module
