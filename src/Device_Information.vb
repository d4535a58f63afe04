' Shows a connected device's power source, battery level, free memory and free storage as text in
' a dialog. info reads three status structures through the RAPI connection shared in StartUpTest
' and formats them into one string for Label1. The sizes are formatted with Form1.Numeric2Bytes.
' info runs when the dialog loads and again on every Timer1 tick, so the text refreshes while the
' dialog stays open. If no device is present, the dialog closes itself instead.
Imports OpenNETCF
Imports OpenNETCF.Desktop.Communication


Public Class Device_Information

    Public Sub info()
        ' The presence check comes first so that no device query is made without a device; the
        ' dialog closes and the method returns before the label is touched.
        If StartUpTest.myrapi.DevicePresent Then

        Else
            Me.Close()
            Exit Sub
        End If
        Dim ps As String
        Dim batt As String
        Dim dmem As String
        Dim Sys_Power As New OpenNETCF.Desktop.Communication.SYSTEM_POWER_STATUS_EX
        Dim Sys_Memory As New OpenNETCF.Desktop.Communication.MEMORYSTATUS
        Dim Sys_Store As New OpenNETCF.Desktop.Communication.STORE_INFORMATION
        Dim fmem As String
        Dim output As String
        ' A failed query is swallowed, and the newly created structure keeps its default field
        ' values, which are then formatted below as if they had been read.
        Try
            StartUpTest.myrapi.GetDeviceStoreInformation(Sys_Store)
        Catch ex As Exception
        End Try

        Try
            StartUpTest.myrapi.GetDeviceSystemPowerStatus(Sys_Power)
        Catch ex As Exception

        End Try
        Try
            StartUpTest.myrapi.GetDeviceMemoryStatus(Sys_Memory)
        Catch ex As Exception

        End Try

        Try
            ' Readings above 100, such as 255 for an unknown level, are shown as "Unknown"; every
            ' other value is shown unchanged.
            If Sys_Power.BatteryLifePercent > 100 Then
                batt = "Unknown"
            Else
                batt = Sys_Power.BatteryLifePercent & "%"
            End If
        Catch ex As Exception
            batt = "Unknown"
        End Try

        Try
            dmem = Form1.Numeric2Bytes(Sys_Memory.dwAvailPhys)
        Catch ex As Exception
            dmem = "Unknown"
        End Try

        Try
            fmem = Form1.Numeric2Bytes(Sys_Store.dwFreeSize)
        Catch ex As Exception
            fmem = "Unknown"
        End Try
        output = ""
        ' Only an ACLineStatus of exactly 1 counts as external power; 0 and any other code,
        ' including an unknown status, show "Batteries".
        If Sys_Power.ACLineStatus = 1 Then
            ps = "charging"
        Else
            ps = "Batteries"
        End If
        ' Each entry is preceded by a line break and followed by an empty line, so the label opens
        ' with a blank line.
        output = output & vbCrLf & "Power Source:   " & ps
        output = output & vbCrLf
        output = output & vbCrLf & "Device Battery:   " & batt
        output = output & vbCrLf
        output = output & vbCrLf & "Device Memory:   " & dmem
        output = output & vbCrLf
        output = output & vbCrLf & "Device Storage:   " & fmem
        output = output & vbCrLf
        Label1.Text = output

    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Device_Information_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        info()
    End Sub

    ''' <summary>
    ''' Each tick repeats the full query; once the device is gone, the next tick closes the dialog
    ''' through the check at the top of info.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        info()
    End Sub

End Class
