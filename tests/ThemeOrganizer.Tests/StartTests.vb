Imports Theme_Organizer

Public Class StartTests
    Implements IDisposable

    <Fact>
    Public Sub MainWindowListsTheDefaultFolderWithItsCount()
        Samples.Theme(DefaultFolder, "Alpha")
        Samples.Theme(DefaultFolder, "Beta")
        Dim form As Form1 = MainWindow()
        ' Expects exactly the two written packages, with Alpha listed before Beta.
        Assert.Equal({"Alpha.tsk", "Beta.tsk"}, form.listpc.Items.Cast(Of String))
        ' The count in brackets matches the two packages written to the default folder.
        Assert.Equal("\My Device Themes (2 Themes)", form.tbthemecount.Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Samples.Reset()
    End Sub
End Class
