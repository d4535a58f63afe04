' Copies every file path listed in themestocopy to a connected device, showing progress in a
' dialog. Load starts a worker thread only when myrapi reports a device present, and otherwise
' closes the dialog. The worker updates the controls through Invoke and counts successful copies
' in pb1.Value. Cancel_Button's Tag is the cancel flag, checked before each file. Its Text changes
' to "Close" once the worker ends, which changes what the button does.
Imports System.Threading

Public Class copythemes
    ''' <summary>
    ''' A Thread can be started only once, so Load replaces this instance each time the dialog is
    ''' shown.
    ''' </summary>
    Dim copythread As New Thread(AddressOf Me.copythemesthread)
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK does nothing while the copy runs, so the dialog stays open until the worker finishes.
        If copythread.IsAlive Then
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' The Text reads "Close" only after the worker has finished; before that, this button
        ' cancels by setting the Tag.
        If Cancel_Button.Text = "Close" Then
            Cancel_Button.Tag = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Cancel_Button.Tag = "Cancelled"
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub copythemes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the dialog mid-copy ends the worker, which would otherwise keep calling Invoke
        ' on this form.
        copythread.Abort()
    End Sub

    Private Sub copythemes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cancel_Button.Tag = ""
        Cancel_Button.Text = "Cancel"
        copythread = New Thread(AddressOf Me.copythemesthread)
        If myrapi.DevicePresent = True Then
            copythread.Start()
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the copy thread; every change to the dialog's controls is handed to the dialog's
    ''' own thread through Invoke.
    ''' </summary>
    Sub copythemesthread()
        Me.Invoke(Sub()
                      ' Maximum is the total file count, while Value rises only on a successful
                      ' copy, so the final summary can compare the two.
                      pb1.Maximum = themestocopy.Count
                      pb1.Value = 0
                  End Sub)
        For Each xfile As String In themestocopy
            If Cancel_Button.Tag = "Cancelled" Then
                copythread.Abort()
            Else
                Me.Invoke(Sub()
                              Me.Refresh()
                              Label1.Text = "Copying " & pb1.Value + 1 & " of " & themestocopy.Count & " Themes"
                          End Sub)
                ' For "C:\Themes\blue.tsk" this gives "blue.tsk". A path with no backslash gives
                ' LastIndexOf -1, so Remove(0, 0) keeps the whole string.
                Dim filename As String = xfile.Remove(0, xfile.LastIndexOf("\") + 1)
                Dim destination As String
                If devicepath = "Device Memory" Then
                    destination = "My Documents\" & filename
                Else
                    destination = devicepath & "\" & filename
                End If

                ' When themeoverwrite is False, no prompt appears and the copy below runs with its
                ' overwrite argument True.
                If myrapi.DeviceFileExists(destination) = True Then
                    If themeoverwrite Then
                        ' The message box runs on the dialog's thread through Invoke, so the
                        ' worker waits for the answer.
                        Dim dr As DialogResult = Me.Invoke(Function() MsgBox("The Theme '" & destination & "' already exists, would you like to overwrite this file?", MsgBoxStyle.YesNo, "File Exists!"))
                        If dr = Windows.Forms.DialogResult.No Then
                            ' Answering No skips this file only, and it is not counted as copied.
                            GoTo 6
                        ElseIf dr = Windows.Forms.DialogResult.Yes Then
                            myrapi.DeleteDeviceFile(destination)
                        End If

                    End If
                End If
                ' The copy is tried up to three times. Only after the third failure is an error
                ' shown and the file skipped uncounted.
                Try
                    myrapi.CopyFileToDevice(xfile, destination, True)
                Catch ex As Exception
                    Try
                        myrapi.CopyFileToDevice(xfile, destination, True)
                    Catch ex2 As Exception
                        Try
                            myrapi.CopyFileToDevice(xfile, destination, True)
                        Catch ex3 As Exception
                            Me.Invoke(Sub() MsgBox("Error Transferring the Theme " & destination))
                            GoTo 6
                        End Try
                    End Try
                End Try
                Me.Invoke(Sub() pb1.Value = pb1.Value + 1)
6:
            End If
        Next
        Me.Invoke(Sub()
                      Label1.Text = themestocopy.Count & " Themes sucessfully copied!"
                      Label2.Text = "Click 'OK' to close this Dialog"
                      Cancel_Button.Text = "Close"
                      ' This replaces the text set above. With 5 files and 4 copied, it reads "4
                      ' Themes sucessfully copied! - Error copying 1 Themes!)".
                      Label1.Text = pb1.Value & " Themes sucessfully copied!"
                      If pb1.Value < pb1.Maximum Then
                          Label1.Text &= " - Error copying " & pb1.Maximum - pb1.Value & " Themes!)"
                      End If
                  End Sub)
    End Sub
End Class
