Public Class DropTests
    Inherits BarTest

    <Fact>
    Public Sub FileDroppedOnABarButtonBecomesTheNextButton()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim script = WriteArgumentsScript()
        Assert.True(Drop(bar.Controls("Button1"), script))
        Assert.Equal(script, ReadValue("Button2", "Program"))
        Assert.Equal("0", ReadValue("Button2", "RunMode"))
        Assert.NotNull(bar.Controls("Button2"))
    End Sub

    <Fact>
    Public Sub FilesDroppedOnTheManagerAreAddedLastOnTheBarAndInTheList()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim manager = OpenManager(bar)
        Dim script = WriteArgumentsScript()
        Dim link = WriteShortcut("/bin/true", "--quiet", "Linked", "/usr/share/icons/true.ico", 2, 3)
        Assert.True(Drop(manager.lstApps, script, link))
        Assert.Equal(script, ReadValue("Button2", "Program"))
        Assert.Equal({"Linked", "/bin/true", "--quiet", "/usr/share/icons/true.ico", "2", "3"},
                     {"Caption", "Program", "Parameters", "IconFile", "IconIndex", "RunMode"}.Select(Function(name) ReadValue("Button3", name)))
        Assert.Equal("Linked", ToolTipOf(bar.Controls("Button3")))
        Assert.Equal({"Shell", "", "Linked"}, manager.lstApps.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.True(bar.Visible)
    End Sub

    <Fact>
    Public Sub FileDroppedOnTheEditorsProgramBoxFillsItAndAddsNoButton()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim editor As New frmEdit(bar)
        editor.Show()
        Assert.True(Drop(editor.txtProgram, "/bin/true"))
        Assert.Equal("/bin/true", editor.txtProgram.Text)
        Assert.Null(ReadValue("Button2", "Program"))
    End Sub

    <Fact>
    Public Sub AClosedManagerLeavesTheDropsToTheOpenEditor()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        OpenManager(bar).cmdDone.PerformClick()
        Dim editor As New frmEdit(bar)
        editor.Show()
        Assert.True(Drop(editor.txtProgram, "/bin/true"))
        Assert.Equal("/bin/true", editor.txtProgram.Text)
    End Sub

End Class
