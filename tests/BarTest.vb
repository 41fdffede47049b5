Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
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
            f.Close()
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

    ''' <summary>Answers the first form that matches, once it opens while the action runs.</summary>
    Protected Shared Function WhenShown(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form), ByVal action As Action) As Form
        Dim shown As Form = Nothing
        Dim watcher As New Timer With {.Interval = 50}
        AddHandler watcher.Tick, Sub()
                                     shown = Application.OpenForms.Cast(Of Form).FirstOrDefault(match)
                                     If shown IsNot Nothing Then
                                         watcher.Stop()
                                         answer(shown)
                                     End If
                                 End Sub
        watcher.Start()
        action()
        watcher.Dispose()
        Return shown
    End Function

    Protected Shared Function CloseWhenShown(ByVal match As Func(Of Form, Boolean), ByVal action As Action) As Form
        Return WhenShown(match, Sub(f) f.Close(), action)
    End Function

    ''' <summary>Opens the Button Manager on the bar, as its menu item does.</summary>
    Protected Shared Function OpenManager(ByVal bar As frmMain) As frmApps
        Dim manager As New frmApps(bar)
        manager.Show()
        Application.DoEvents()
        Return manager
    End Function

    ''' <summary>
    ''' Drops the files on the control as the Windows shell does: WM_DROPFILES with a DROPFILES
    ''' block of wide names, handed to the application's message filters as the message loop does.
    ''' </summary>
    Protected Shared Function Drop(ByVal target As Control, ByVal ParamArray files() As String) As Boolean
        Dim names = Text.Encoding.Unicode.GetBytes(String.Join(vbNullChar, files) & vbNullChar & vbNullChar)
        Dim block = Marshal.AllocHGlobal(20 + names.Length)
        Marshal.Copy(BitConverter.GetBytes(20), 0, block, 4)
        Marshal.Copy(New Byte(11) {}, 0, block + 4, 12)
        Marshal.Copy(BitConverter.GetBytes(1), 0, block + 16, 4)
        Marshal.Copy(names, 0, block + 20, names.Length)
        Dim m = Message.Create(target.Handle, &H233, block, IntPtr.Zero)
        Return Application.FilterMessage(m)
    End Function

    ''' <summary>Writes a .lnk file in the Shell Link format, with a local base path and wide strings.</summary>
    Protected Shared Function WriteShortcut(ByVal target As String, ByVal arguments As String, ByVal description As String, ByVal iconPath As String, ByVal iconIndex As Integer, ByVal showCommand As Integer) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() & ".lnk")
        Dim basePath = Text.Encoding.Default.GetBytes(target & vbNullChar)
        Using writer As New IO.BinaryWriter(IO.File.Create(path))
            writer.Write(&H4C)
            writer.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
            ' HasLinkInfo, HasName, HasArguments, HasIconLocation, IsUnicode.
            writer.Write(&H2 Or &H4 Or &H20 Or &H40 Or &H80)
            writer.Write(New Byte(31) {})
            writer.Write(iconIndex)
            writer.Write(showCommand)
            writer.Write(New Byte(11) {})
            ' LinkInfo: a 28-byte header, a 17-byte VolumeID with an empty label, the base path and
            ' an empty suffix.
            For Each value In {28 + 17 + basePath.Length + 1, 28, 1, 28, 28 + 17, 0, 28 + 17 + basePath.Length, 17, 3, 0, 16}
                writer.Write(value)
            Next
            writer.Write(CByte(0))
            writer.Write(basePath)
            writer.Write(CByte(0))
            For Each value In {description, arguments, iconPath}
                writer.Write(CUShort(value.Length))
                writer.Write(Text.Encoding.Unicode.GetBytes(value))
            Next
        End Using
        Return path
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
            Dim written = If(IO.File.Exists(script & ".args"), IO.File.ReadAllText(script & ".args"), "")
            If written.Length > 0 Then Return written.Trim()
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
