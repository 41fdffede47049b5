Imports System.Reflection

Public Class ManagerTests
    Inherits BarTest

    Private Shared Function Row(ByVal manager As frmApps, ByVal index As Integer) As String()
        Return manager.lstApps.Items(index).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    Private Shared Function YesButton(ByVal f As Form) As Button
        Return f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
    End Function

    Private Shared Function IsYesNoBox(ByVal f As Form) As Boolean
        Return YesButton(f) IsNot Nothing
    End Function

    Private Shared Sub AnswerYes(ByVal box As Form)
        YesButton(box).PerformClick()
    End Sub

    <Fact>
    Public Sub ManagerListsARowPerButtonInOrder()
        WriteButton(1, "Editor", "/bin/ed", "-p x")
        WriteButton(2, "Shell", "/bin/sh")
        Dim manager = OpenManager(StartBar())
        Assert.Equal(2, manager.lstApps.Items.Count)
        Assert.Equal({"Editor", "/bin/ed", "-p x", "0", "0", ""}, Row(manager, 0))
        Assert.Equal({"Shell", "/bin/sh", "", "0", "0", ""}, Row(manager, 1))
    End Sub

    <Fact>
    Public Sub AddWritesTheNextButtonAndShowsIt()
        WriteButton(1, "Editor", "/bin/ed")
        WriteButton(2, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim manager = OpenManager(bar)
        WhenShown(Function(f) TypeOf f Is frmEdit,
                  Sub(f)
                      Dim editor = CType(f, frmEdit)
                      editor.txtCaption.Text = "Added"
                      editor.txtProgram.Text = "/bin/true"
                      editor.cmdOk.PerformClick()
                  End Sub,
                  Sub() manager.cmdAdd.PerformClick())
        Assert.Equal("/bin/true", ReadValue("Button3", "Program"))
        Assert.Equal("/bin/ed", ReadValue("Button1", "Program"))
        Assert.Equal("Added", ToolTipOf(bar.Controls("Button3")))
        Assert.Equal("Added", Row(manager, 2)(0))
    End Sub

    <Fact>
    Public Sub EditChangesTheRowsButton()
        WriteButton(1, "Editor", "/bin/ed")
        WriteButton(2, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim manager = OpenManager(bar)
        manager.lstApps.Items(1).Focused = True
        WhenShown(Function(f) TypeOf f Is frmEdit,
                  Sub(f)
                      Dim editor = CType(f, frmEdit)
                      Assert.Equal("/bin/sh", editor.txtProgram.Text)
                      editor.txtCaption.Text = "Login shell"
                      editor.txtParams.Text = "-l"
                      editor.cmdOk.PerformClick()
                  End Sub,
                  Sub() manager.mnuEdit.PerformClick())
        Assert.Equal("-l", ReadValue("Button2", "Parameters"))
        Assert.Equal("Editor", ReadValue("Button1", "Caption"))
        Assert.Equal("Login shell", ToolTipOf(bar.Controls("Button2")))
        Assert.Equal({"Login shell", "/bin/sh", "-l"}, Row(manager, 1).Take(3))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheKeyAndRedrawsTheBar()
        WriteButton(1, "Editor", "/bin/ed")
        WriteButton(2, "Shell", "/bin/sh")
        WriteButton(3, "True", "/bin/true", "x")
        Dim bar = StartBar()
        Dim manager = OpenManager(bar)
        manager.lstApps.Items(1).Focused = True
        Dim box = WhenShown(AddressOf IsYesNoBox, AddressOf AnswerYes, Sub() manager.cmdDelete.PerformClick())
        Assert.NotNull(box)
        Assert.Equal({"True", "/bin/true", "x"}, {ReadValue("Button2", "Caption"), ReadValue("Button2", "Program"), ReadValue("Button2", "Parameters")})
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Root & "Button3"))
        Assert.Equal({"Editor", "True"}, {ToolTipOf(bar.Controls("Button1")), ToolTipOf(bar.Controls("Button2"))})
        Assert.Null(bar.Controls("Button3"))
        Assert.Equal({"Editor", "True"}, manager.lstApps.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub EditAndDeleteWithNoFocusedRowDoNothing()
        WriteButton(1, "Editor", "/bin/ed")
        Dim manager = OpenManager(StartBar())
        ' Deleting the last button makes the bar write the first start's buttons and open a second
        ' manager; once that is closed, this manager's list is empty.
        WhenShown(AddressOf IsYesNoBox, AddressOf AnswerYes, Sub() CloseWhenShown(Function(f) TypeOf f Is frmApps And f IsNot manager, Sub() manager.cmdDelete.PerformClick()))
        Assert.Null(manager.lstApps.FocusedItem)
        Assert.Null(CloseWhenShown(Function(f) TypeOf f IsNot frmMain And TypeOf f IsNot frmApps, Sub() manager.cmdEdit.PerformClick()))
        Assert.Null(WhenShown(AddressOf IsYesNoBox, AddressOf AnswerYes, Sub() manager.cmdDelete.PerformClick()))
        Assert.Equal("explorer.exe", ReadValue("Button1", "Program"))
    End Sub

    <Fact>
    Public Sub DraggingARowOntoAnotherSwapsTheTwoButtons()
        WriteButton(1, "Editor", "/bin/ed")
        WriteButton(2, "Shell", "/bin/sh")
        WriteButton(3, "True", "/bin/true", "x")
        Dim manager = OpenManager(StartBar())
        Dim list = manager.lstApps
        Dim first = list.Items(0).Bounds.Location + New Size(5, 5)
        Dim third = list.PointToScreen(list.Items(2).Bounds.Location + New Size(5, 5))
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 1, first.X, first.Y, 0)})
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New DragEventArgs(New DataObject("Editor"), 0, third.X, third.Y, DragDropEffects.Move, DragDropEffects.Move)})
        Assert.Equal({"True", "/bin/true", "x"}, {ReadValue("Button1", "Caption"), ReadValue("Button1", "Program"), ReadValue("Button1", "Parameters")})
        Assert.Equal({"Editor", "/bin/ed", ""}, {ReadValue("Button3", "Caption"), ReadValue("Button3", "Program"), ReadValue("Button3", "Parameters")})
        Assert.Equal({"True", "Shell", "Editor"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal({"True", "/bin/true", "x", "0", "0", ""}, Row(manager, 0))
    End Sub

End Class
