' Shows the app's settings in a dialog and lets the user edit them. On load, findstorage fills the
' device location list from the connected device through myrapi, and then the shared setting
' values are copied into the controls. When the dialog closes with OK, the control values are
' copied back to those shared settings and Form1.savesettings is called to save them. Closing it
' any other way leaves the settings unchanged.
Imports OpenNETCF.Desktop.Communication
Imports OpenNETCF.Desktop
Imports System.Management

Public Class Options

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Sub findstorage()

        If myrapi.DevicePresent Then
            Try
                ' The current text is kept before the list is cleared, so the user's choice
                ' survives the refresh. If it was empty, the text falls back to "Device Memory".
                Dim filepathstring As String = chdevicelocation.Text
                chdevicelocation.Items.Clear()
                Dim enumOfFiles As FileList = myrapi.EnumFiles("*")
                For n As Integer = 0 To enumOfFiles.Count - 1
                    ' Only entries whose attribute value is exactly 272 are listed, each with a
                    ' trailing backslash added. Entries with any other attribute combination are
                    ' skipped.
                    If CInt(enumOfFiles.Item(n).FileAttributes) = 272 Then
                        chdevicelocation.Items.Add(enumOfFiles.Item(n).FileName & "\")
                    End If
                Next n
                Try
                    chdevicelocation.Items.Add("Device Memory")
                    If filepathstring = "" Then
                        chdevicelocation.Text = "Device Memory"
                    Else
                        chdevicelocation.Text = filepathstring
                    End If
                Catch ex As Exception
                    chdevicelocation.SelectedIndex = 0
                End Try
            Catch ex As Exception
                ' Catch the exception
            End Try

            ' This check runs even if enumeration threw, so the box is never left empty while a
            ' device is present.
            If chdevicelocation.Text = "" Then
                chdevicelocation.Text = "Device Memory"
            End If
        Else
            ' With no device, the box is disabled, and both load and closing then skip devicepath,
            ' so the stored path is kept.
            chdevicelocation.Enabled = False
        End If
    End Sub

    Private Sub Options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only OK keeps the changes; closing the dialog any other way discards them.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        showdeleteconfirmation = chshowdelete.Checked
        themeoverwrite = chthemeoverwrite.Checked

        If chdevicelocation.Enabled Then
            devicepath = chdevicelocation.Text
        End If

        Form1.savesettings()

    End Sub

    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label4.Text = Application.ProductVersion

        Try
            findstorage()
        Catch ex As Exception
            '' Catch the exception
        End Try

        chshowdelete.Checked = showdeleteconfirmation
        chthemeoverwrite.Checked = themeoverwrite
        ' This replaces the text that findstorage chose with the saved path.
        If chdevicelocation.Enabled Then
            chdevicelocation.Text = devicepath
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        System.Diagnostics.Process.Start("http://www.lymadesign.com/Upgrades/pocketthemeorganizerv3.htm")
    End Sub
End Class
