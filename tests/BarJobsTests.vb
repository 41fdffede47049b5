Imports System.Net
Imports System.Reflection

Public Class BarJobsTests
    Inherits BarTest

    <Fact>
    Public Sub ClickingAButtonStartsItsProgramWithItsParameters()
        Dim script = WriteArgumentsScript()
        WriteButton(1, "Script", script, "one two")
        Dim bar = StartBar()
        CType(bar.Controls("Button1"), Button).PerformClick()
        Assert.Equal("one two", ArgumentsOf(script))
    End Sub

    <Fact>
    Public Sub ClickingAButtonWhoseProgramIsGoneShowsAnErrorAndTheBarStays()
        WriteButton(1, "Gone", "/nonexistent/program")
        Dim bar = StartBar()
        Dim box = CloseWhenShown(Function(f) f.Text = "Launch", Sub() CType(bar.Controls("Button1"), Button).PerformClick())
        Assert.NotNull(box)
        Assert.True(bar.Visible)
    End Sub

    <Fact>
    Public Sub LaunchFromTheMenuStartsTheButtonItWasOpenedOn()
        Dim first = WriteArgumentsScript(), second = WriteArgumentsScript()
        WriteButton(1, "First", first, "1")
        WriteButton(2, "Second", second, "2")
        Dim bar = StartBar()
        ' The menu opened on Button2: Windows Forms sets its source control when it shows it.
        GetType(ContextMenu).GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(f) f.FieldType Is GetType(Control)).SetValue(bar.iCEBarMainMenu, bar.Controls("Button2"))
        bar.mnuLaunch.PerformClick()
        Assert.Equal("2", ArgumentsOf(second))
        Assert.False(IO.File.Exists(first & ".args"))
    End Sub

    <Fact>
    Public Sub ChosenTransparencyIsKeptAcrossARedraw()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        bar.mnu50.PerformClick()
        Assert.Equal(0.5, bar.Opacity)
        bar.ReDrawBar()
        Assert.Equal(0.5, bar.Opacity)
    End Sub

    <Fact>
    Public Sub UpdateCheckSavesTheUrlsThatTheServerGives()
        Using listener As New HttpListener
            Dim url = "http://127.0.0.1:" & FreePort() & "/chkver/"
            listener.Prefixes.Add(url)
            listener.Start()
            listener.BeginGetContext(Sub(result)
                                         Dim context = listener.EndGetContext(result)
                                         Dim body = Text.Encoding.ASCII.GetBytes("3.1.4.15|http://127.0.0.1/upgrade|http://127.0.0.1/patch")
                                         context.Response.OutputStream.Write(body, 0, body.Length)
                                         context.Response.Close()
                                     End Sub, Nothing)
            WriteButton(1, "Shell", "/bin/sh")
            WriteOption("Updates", "1")
            WriteOption("URL", url)
            StartBar()
        End Using
        Assert.Equal("http://127.0.0.1/upgrade", ReadValue("Options", "UpgradeURL"))
        Assert.Equal("http://127.0.0.1/patch", ReadValue("Options", "PatchURL"))
        Assert.Equal({"3", "1", "4", "15"}, {VerRelease, VerMajor, VerMinor, VerBuild})
    End Sub

    <Fact>
    Public Sub UpdateCheckWithNoAnswerChangesNothing()
        WriteButton(1, "Shell", "/bin/sh")
        WriteOption("Updates", "1")
        WriteOption("URL", "http://127.0.0.1:" & FreePort() & "/chkver/")
        Dim bar = StartBar()
        Assert.True(bar.Visible)
        Assert.Null(ReadValue("Options", "UpgradeURL"))
    End Sub

    <Fact>
    Public Sub AutoHideRollsDownUnderTheMouseAndUpWhenItLeaves()
        WriteButton(1, "Shell", "/bin/sh")
        WriteOption("AutoHide", "1")
        WriteOption("HidePix", "3")
        WriteOption("RollDelay", "0")
        WriteOption("RollUpDelay", "0")
        Cursor.Position = New Point(0, 400)
        Dim bar = StartBar()
        Assert.Equal(-bar.Height + 3, bar.Top)
        Cursor.Position = New Point(bar.Left + 10, 1)
        Pump(500)
        Assert.Equal(0, bar.Top)
        Cursor.Position = New Point(bar.Left + 10, 400)
        Pump(500)
        Assert.Equal(-bar.Height + 3, bar.Top)
    End Sub

    <Fact>
    Public Sub RollDelaysWaitBeforeTheBarMoves()
        WriteButton(1, "Shell", "/bin/sh")
        WriteOption("AutoHide", "1")
        WriteOption("RollDelay", "700")
        WriteOption("RollUpDelay", "0")
        Cursor.Position = New Point(0, 400)
        Dim bar = StartBar()
        Cursor.Position = New Point(bar.Left + 10, 1)
        Dim watch = Stopwatch.StartNew()
        While bar.Top <> 0 And watch.ElapsedMilliseconds < 3000
            Application.DoEvents()
        End While
        Assert.Equal(0, bar.Top)
        Assert.InRange(watch.ElapsedMilliseconds, 700, 3000)
    End Sub

    <Fact>
    Public Sub DraggingPastTheRightEdgeKeepsTheBarOnScreenAndSavesItsPlace()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim screenWidth = Screen.PrimaryScreen.WorkingArea.Width
        bar.Left = screenWidth - 5
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar.GrabBar, {New MouseEventArgs(MouseButtons.Left, 0, 2, 2, 0)})
        Assert.Equal(screenWidth - bar.Width, bar.Left)
        Assert.Equal(screenWidth - bar.Width, CInt(Val(ReadValue("Options", "HLocTop"))))
    End Sub

    <Fact>
    Public Sub AboutNamesTheProgramAndItsVersion()
        WriteButton(1, "Shell", "/bin/sh")
        Dim bar = StartBar()
        Dim box = CloseWhenShown(Function(f) f.Text = "About", Sub() bar.mnuAbout.PerformClick())
        Dim texts = box.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(box)))
        Assert.Contains("iCEBarNet " & bar.ProductVersion, texts)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

End Class
