Imports Microsoft.Win32

Public Class EditorAndPreferencesTests
    Inherits BarTest

    <Fact>
    Public Sub EditorTakesAnExesDescriptionAndCancelSavesNothing()
        WriteButton(1, "Shell", "/bin/sh")
        Dim editor As New frmEdit(StartBar())
        SelectedButton = 1
        editor.Show()
        editor.txtProgram.Text = GetType(frmMain).Assembly.Location
        Assert.Equal(FileVersionInfo.GetVersionInfo(GetType(frmMain).Assembly.Location).FileDescription, editor.txtCaption.Text)
        Assert.NotEqual("", editor.txtCaption.Text)
        editor.cmdCancel.PerformClick()
        Assert.Equal("/bin/sh", ReadValue("Button1", "Program"))
        Assert.Equal("Shell", ReadValue("Button1", "Caption"))
    End Sub

    <Fact>
    Public Sub CancelledFileDialogsKeepTheProgramAndTheIconFile()
        WriteButton(1, "Shell", "/bin/sh")
        Dim editor As New frmEdit(StartBar())
        editor.Show()
        editor.txtProgram.Text = "/bin/sh"
        editor.txtIconFile.Text = "/usr/share/icons/sh.ico"
        For Each chooser In {editor.cmdFile, editor.cmdIcon}
            Assert.NotNull(CloseWhenShown(Function(f) TypeOf f IsNot frmMain And TypeOf f IsNot frmEdit, Sub() chooser.PerformClick()))
        Next
        Assert.Equal("/bin/sh", editor.txtProgram.Text)
        Assert.Equal("/usr/share/icons/sh.ico", editor.txtIconFile.Text)
    End Sub

    Private Shared Function RunEntry() As Object
        Using run = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            Return run?.GetValue("iCEBar")
        End Using
    End Function

    <Fact>
    Public Sub PreferencesAreSavedAndShownAgainAndRunAtStartupComesAndGoes()
        WriteOption("AutoHide", "0")
        WriteOption("HidePix", "4")
        Dim prefs As New frmPrefs
        prefs.Show()
        Assert.False(prefs.chkHide.Checked)
        Assert.Equal(4D, prefs.updnPixels.Value)
        prefs.chkHide.Checked = True
        prefs.chkStartup.Checked = True
        prefs.updnPixels.Value = 6
        prefs.updnUpDelay.Value = 900
        prefs.cmdOk.PerformClick()
        Assert.Equal({"1", "1", "6", "900"}, {ReadValue("Options", "AutoHide"), ReadValue("Options", "AutoStart"), ReadValue("Options", "HidePix"), ReadValue("Options", "RollUpDelay")})
        Assert.NotNull(RunEntry())

        prefs = New frmPrefs
        prefs.Show()
        Assert.True(prefs.chkHide.Checked)
        Assert.True(prefs.chkStartup.Checked)
        Assert.Equal(900D, prefs.updnUpDelay.Value)
        prefs.chkStartup.Checked = False
        Dim errorBox = CloseWhenShown(Function(f) Not TypeOf f Is frmPrefs And Not TypeOf f Is frmMain, Sub() prefs.cmdOk.PerformClick())
        Assert.Null(errorBox)
        Assert.Null(RunEntry())
        Assert.Equal("0", ReadValue("Options", "AutoStart"))
    End Sub

End Class
