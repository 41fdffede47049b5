''' <summary>
''' Checks the bar's layout, tooltips and width for prepared buttons, and that a first start seeds
''' two default buttons and transparency and opens the manager form.
''' </summary>
Public Class StartTests
    Inherits BarTest

    <Fact>
    Public Sub StartShowsAButtonPerSettingRightOfTheGrabBar()
        WriteButton(1, "Editor", "/bin/ed")
        WriteButton(2, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim grab = bar.Controls("GrabBar"), first = bar.Controls("Button1"), second = bar.Controls("Button2")
        Assert.True(bar.Visible)
        Assert.Equal("Editor", ToolTipOf(first))
        Assert.Equal("Shell", ToolTipOf(second))
        ' Buttons sit edge to edge, the first starting at the grab bar's right edge.
        Assert.Equal(grab.Right, first.Left)
        Assert.Equal(first.Right, second.Left)
        ' Each button is 22 wide here, so two buttons add 44 to the grab bar.
        Assert.Equal(grab.Width + 22 + 22, bar.Width)
    End Sub

    <Fact>
    Public Sub FirstStartWritesTwoDefaultButtonsAndOpensTheManager()
        Dim bar As frmMain = Nothing
        ' StartBar runs inside the callback so the manager form is caught when shown.
        Dim manager = CloseWhenShown(Function(f) TypeOf f Is frmApps, Sub() bar = StartBar())
        Assert.NotNull(manager)
        Assert.Equal("explorer.exe", ReadValue("Button1", "Program"))
        Assert.Equal("C:\", ReadValue("Button2", "Program"))
        Assert.Equal("1", ReadValue("Options", "Transparency"))
        Assert.NotNull(bar.Controls("Button1"))
        Assert.NotNull(bar.Controls("Button2"))
    End Sub

End Class
