Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from an empty Software\Evleria\iCEBar3 key and removes it after, with every
''' form it left open closed.
''' </summary>
Public MustInherit Class BarTest
    Implements IDisposable

    Protected Const Root As String = "Software\Evleria\iCEBar3\"

    Protected Sub New()
        Registry.CurrentUser.DeleteSubKeyTree(Root, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Registry.CurrentUser.DeleteSubKeyTree(Root, False)
    End Sub

    Protected Shared Sub WriteButton(ByVal number As Integer, ByVal caption As String, ByVal program As String, Optional ByVal parameters As String = "")
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(Root & "Button" & number)
            key.SetValue("Caption", caption)
            key.SetValue("Program", program)
            key.SetValue("Parameters", parameters)
            key.SetValue("IconFile", "")
            key.SetValue("IconIndex", "0")
            key.SetValue("RunMode", "0")
        End Using
    End Sub

    Protected Shared Sub WriteOption(ByVal name As String, ByVal value As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(Root & "Options")
            key.SetValue(name, value)
        End Using
    End Sub

    Protected Shared Function ReadValue(ByVal subKey As String, ByVal name As String) As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Root & subKey)
            If key Is Nothing Then Return Nothing
            Return CStr(key.GetValue(name))
        End Using
    End Function

    ''' <summary>Starts the bar as Main does, and lets its Load run.</summary>
    Protected Shared Function StartBar() As frmMain
        Dim bar As New frmMain
        bar.Show()
        Application.DoEvents()
        Return bar
    End Function

    ''' <summary>Closes the first form that matches and opens while the action runs.</summary>
    Protected Shared Function CloseWhenShown(ByVal match As Func(Of Form, Boolean), ByVal action As Action) As Form
        Dim shown As Form = Nothing
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    shown = Application.OpenForms.Cast(Of Form).FirstOrDefault(match)
                                    If shown IsNot Nothing Then
                                        closer.Stop()
                                        shown.Close()
                                    End If
                                End Sub
        closer.Start()
        action()
        closer.Dispose()
        Return shown
    End Function

    ''' <summary>Runs the message loop for a while.</summary>
    Protected Shared Sub Pump(ByVal milliseconds As Integer)
        Dim watch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>Writes an executable script that saves its arguments beside it, and gives its path.</summary>
    Protected Shared Function WriteArgumentsScript() As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim script = IO.Path.Combine(folder, "launch.sh")
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & script & ".args""" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Return script
    End Function

    ''' <summary>The arguments that the script was started with, waited for up to ten seconds.</summary>
    Protected Shared Function ArgumentsOf(ByVal script As String) As String
        Dim watch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < 10000
            If IO.File.Exists(script & ".args") AndAlso IO.File.ReadAllText(script & ".args").Length > 0 Then Return IO.File.ReadAllText(script & ".args").Trim()
            Threading.Thread.Sleep(50)
        End While
        Return Nothing
    End Function

    ''' <summary>The text that a ToolTip shows for the control, found through its mouse handlers.</summary>
    Protected Shared Function ToolTipOf(ByVal c As Control) As String
        Dim events = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c), EventHandlerList)
        For Each field In GetType(Control).GetFields(BindingFlags.NonPublic Or BindingFlags.Static).Where(Function(x) x.FieldType Is GetType(Object))
            Dim handlers As [Delegate] = events(field.GetValue(Nothing))
            If handlers Is Nothing Then Continue For
            For Each handler In handlers.GetInvocationList()
                If TypeOf handler.Target Is ToolTip Then Return CType(handler.Target, ToolTip).GetToolTip(c)
            Next
        Next
        Return Nothing
    End Function

End Class
