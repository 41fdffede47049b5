''' <summary>
''' Checks that a write iBSetRegKey cannot complete raises a titled dialog, returns False and leaves
''' the earlier Top option unchanged.
''' </summary>
Public Class RegistryTests
    Inherits BarTest

    <Fact>
    Public Sub AValueTheRegistryRefusesOnAnExistingKeyIsReported()
        WriteOption("Top", "0")
        ' Starting at True makes the later assertion prove the call returned False.
        Dim written As Boolean = True
        Dim box = CloseWhenShown(Function(f) f.Text = "Registry Client::iBSetRegKey", Sub() written = iBSetRegKey(Microsoft.Win32.Registry.CurrentUser, Root & "Options", New String("x"c, 300), "1"))
        Assert.NotNull(box)
        Assert.False(written)
        Assert.Equal("0", ReadValue("Options", "Top"))
    End Sub

End Class
