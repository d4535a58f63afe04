Imports System.Windows.Forms
Imports Theme_Organizer

''' <summary>
''' The desktop actions, each run from the main window on folders of sample themes.
''' </summary>
Public Class DesktopTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the text of the message box that NoteTheMessage last closed, so a test can compare it
    ''' after the action that showed the box.
    ''' </summary>
    Private said As String

    ''' <summary>
    ''' Closes the next message box, keeping its text in said.
    ''' </summary>
    Private Sub NoteTheMessage()
        ' This only sets up the answer, so tests call it before the action that shows the box.
        Answer("MessageBoxForm", Function(box)
                                     said = MessageText(box)
                                     box.Close()
                                     Return True
                                 End Function)
    End Sub

    <Fact>
    Public Sub OpenListsTheChosenFolderWithItsCount()
        ' The random parent folder keeps runs apart, and the last segment, "Dark Themes", is the
        ' name that the count label is expected to show.
        Dim folder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName, "Dark Themes")
        Samples.Theme(folder, "One")
        Samples.Theme(folder, "Two")
        Dim form As Form1 = MainWindow()
        form.fb1.SelectedPath = folder
        ' The folder dialog is answered OK without changing anything, so the folder opened is the
        ' one set in fb1.SelectedPath above.
        Answer("DialogForm", Function(dialog)
                                 dialog.DialogResult = DialogResult.OK
                                 Return True
                             End Function)
        Click(form.tsopen)
        Assert.Equal({"One.tsk", "Two.tsk"}, form.listpc.Items.Cast(Of String))
        ' After Open, the label is "/", then the folder name, then the count in parentheses: two
        ' themes give "(2 Themes)".
        Assert.Equal("/Dark Themes (2 Themes)", form.tbthemecount.Text)
    End Sub

    <Fact>
    Public Sub DefaultFolderIsCreatedAndListed()
        Dim form As Form1 = MainWindow()
        ' Deleting the default folder first makes this test check that tsdefault recreates it.
        ' With no themes the label ends "(0 Themes)" and starts with a backslash, not the "/" seen
        ' after Open.
        Directory.Delete(DefaultFolder, True)
        Click(form.tsdefault)
        Assert.True(Directory.Exists(DefaultFolder))
        Assert.Equal("\My Device Themes (0 Themes)", form.tbthemecount.Text)
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesAfterTheConfirmationAndSelectsTheNextTheme()
        Samples.Theme(DefaultFolder, "One")
        Samples.Theme(DefaultFolder, "Two")
        Dim form As Form1 = MainWindow(showdeleteconfirmation:=True)
        ' The Yes answer is set before the key press because the confirmation that
        ' showdeleteconfirmation asks for appears during Raise.
        AnswerYes()
        Raise(form.listpc, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.False(File.Exists(Path.Combine(DefaultFolder, "One.tsk")))
        Assert.Equal("Two.tsk", form.listpc.SelectedItem)
        ' With one theme left, the count is singular and carries no folder name.
        Assert.Equal("1 Theme", form.tbthemecount.Text)
    End Sub

    <Fact>
    Public Sub DeletingTheLastThemeSelectsTheFirst()
        Samples.Theme(DefaultFolder, "One")
        Samples.Theme(DefaultFolder, "Two")
        Samples.Theme(DefaultFolder, "Three")
        Dim form As Form1 = MainWindow()
        ' Index 2 is the last of three themes, so after the delete the selection is expected to
        ' wrap to index 0.
        form.listpc.SelectedIndex = 2
        form.DeleteThemeToolStripMenuItem.PerformClick()
        Assert.Equal(0, form.listpc.SelectedIndex)
        Assert.Equal("2 Themes", form.tbthemecount.Text)
    End Sub

    <Fact>
    Public Sub DeleteCheckedThemesDeletesOnlyTheCheckedOnes()
        Samples.Theme(DefaultFolder, "One")
        Samples.Theme(DefaultFolder, "Two")
        Samples.Theme(DefaultFolder, "Three")
        Dim form As Form1 = MainWindow()
        ' Select All and Uncheck All are each checked here before the real setup of this test.
        form.SellectAllToolStripMenuItem.PerformClick()
        Assert.Equal(3, form.listpc.CheckedItems.Count)
        form.UncheckAllToolStripMenuItem.PerformClick()
        Assert.Empty(form.listpc.CheckedItems)
        ' The list is in name order (One, Three, Two), so indices 0 and 2 are One and Two, and
        ' only Three should be left.
        form.listpc.SetItemChecked(0, True)
        form.listpc.SetItemChecked(2, True)
        AnswerYes()
        form.DeleteCheckedThemesToolStripMenuItem.PerformClick()
        Assert.Equal({"Three.tsk"}, form.listpc.Items.Cast(Of String))
        ' The folder on disk must match the list, not just the list alone.
        Assert.Equal({"Three.tsk"}, Directory.GetFiles(DefaultFolder).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub DeleteCheckedThemesWithNoneCheckedSaysSo()
        Samples.Theme(DefaultFolder, "One")
        Dim form As Form1 = MainWindow()
        NoteTheMessage()
        form.DeleteCheckedThemesToolStripMenuItem.PerformClick()
        Assert.Equal("No Themes are checked!", said)
        ' With nothing checked, only the message appears and the file stays.
        Assert.True(File.Exists(Path.Combine(DefaultFolder, "One.tsk")))
    End Sub

    <Fact>
    Public Sub SettingsAreSavedOnCloseAndReadAtTheNextStart()
        Dim form As Form1 = MainWindow()
        ' rbl and rbwm5 are set here, and form.Close is what saves them. The second MainWindow
        ' must read them back.
        form.rbl.Checked = True
        form.rbwm5.Checked = True
        form.Close()
        form = MainWindow()
        Assert.True(form.rbl.Checked)
        Assert.True(form.rbwm5.Checked)
    End Sub

    <Fact>
    Public Sub CountLabelShowsTheFolderAndAFormClickClosesTheViewPanel()
        Dim form As Form1 = MainWindow()
        NoteTheMessage()
        ' A click on the count label shows the full folder path (fb1.SelectedPath) in a message
        ' box.
        Raise(form.tbthemecount, "OnClick", EventArgs.Empty)
        Assert.Equal(form.fb1.SelectedPath, said)
        Click(form.tsview)
        Assert.True(form.pnview.Visible)
        ' A click on the form itself must hide the view panel that tsview opened.
        Raise(form, "OnClick", EventArgs.Empty)
        Assert.False(form.pnview.Visible)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for each test and disposes it afterwards, so Samples.Reset
        ' runs after every test.
        Samples.Reset()
    End Sub
End Class
