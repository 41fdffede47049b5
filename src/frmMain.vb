' A desktop launcher bar whose buttons are rebuilt from numbered registry keys (Button1, Button2,
' ...) under the current user, with an Options key beside them. On load the form hides, may fetch
' update data, then ReDrawBar disposes old buttons, DrawBar creates one per consecutive key
' through makeButton, and Configure applies opacity, position and auto-hide. Files dropped on a
' button arrive through PreFilterMessage, are written as a new key by HandleDroppedFiles and
' appended with makeButton. ButtonCnt holds the highest button number and iB_Global.LastX the
' right edge where the next button goes, so both must be kept in step with the keys. Dragging the
' grip and the two timers keep the bar on screen and roll it up or down when auto-hide is on.
Imports System.IO
Imports System.IO.Stream
Imports System.IO.StreamReader
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.Registry
Imports System.ComponentModel
Imports System.Text
Public Class frmMain
   Implements Windows.Forms.IMessageFilter

   ''' <summary>
   ''' Runs the message loop with a new bar form as its main window; the single-threaded apartment
   ''' is what Windows Forms expects on its UI thread.
   ''' </summary>
   <STAThread()> Public Shared Sub Main()
      System.Windows.Forms.Application.Run(New frmMain())
   End Sub 'Main

   Public Sub New()
      MyBase.New()
      InitializeComponent()
      System.Windows.Forms.Application.EnableVisualStyles()
      System.Windows.Forms.Application.DoEvents()
      ' Registering the form as a message filter lets PreFilterMessage see WM_DROPFILES posted to
      ' the button windows before those controls dispatch it.
      System.Windows.Forms.Application.AddMessageFilter(Me)
   End Sub 'New

   ''' <summary>
   ''' Reads the whole response body as UTF-8 text. Any exception, such as no network or an unusable
   ''' URL, yields an empty string, so callers see "no data" instead of an error.
   ''' </summary>
   Function GetPageHTTP(ByVal URL As String) As String
      Dim oResponse As System.Net.WebClient = New System.Net.WebClient
      Dim oStream As System.IO.Stream
      Dim oStreamReader As System.IO.StreamReader
      Try
         oStream = oResponse.OpenRead(URL)
         oStreamReader = New System.IO.StreamReader(oStream, System.Text.Encoding.UTF8, False)
         GetPageHTTP = oStreamReader.ReadToEnd
         ' Closing the reader also closes the stream and its connection.
         oStreamReader.Close()
      Catch ex As Exception
         Return ""
      End Try
   End Function

   Public Sub ChkNewVersion()
      Dim UpdateArray As Array
      Dim VersionArray As Array
      UpdateArray = Split(Trim(GetPageHTTP(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "URL", ""))), "|")
      If UBound(UpdateArray) > 1 Then
         VersionArray = Split(UpdateArray(0), ".")
         iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "UpgradeURL", UpdateArray(1))
         iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "PatchURL", UpdateArray(2))
         If UBound(VersionArray) > 2 Then
            VerRelease = VersionArray(0)
            VerMajor = VersionArray(1)
            VerMinor = VersionArray(2)
            VerBuild = VersionArray(3)
            VersionArray = Nothing
         End If
      End If
   End Sub

   Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Me.Hide()
      ' The stored string is converted to Boolean, so "0" and the missing-value default leave
      ' update checks off. Because Or evaluates both sides, both connection checks always run.
      If iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Updates", "0") Then
         If ViaLAN() Or ViaModem() Then
            ChkNewVersion()
         End If
      End If
      ReDrawBar()
   End Sub

   ''' <summary>
   ''' The sender's Name ("ButtonN") selects the registry key. Program and Parameters are read at
   ''' click time, so edited values apply without a redraw. Shell execution lets Program be a
   ''' document, folder or drive such as "C:\", which opens with its associated handler.
   ''' </summary>
   Private Sub OptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptButton.Click
      Dim ButtonName As String
      Dim newProc As System.Diagnostics.Process
      ' Late-bound, so any control with a Name works; mnuLaunch_Click passes the menu's source
      ' control here.
      ButtonName = sender.name
      newProc = New System.Diagnostics.Process
      newProc.StartInfo.FileName = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\" + ButtonName, "Program", "")
      newProc.StartInfo.Arguments = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\" + ButtonName, "Parameters", "")
      newProc.StartInfo.UseShellExecute = True
      newProc.StartInfo.RedirectStandardOutput = False
      ' A missing or empty program is reported, and the bar stays.
      Try
         newProc.Start()
      Catch ex As Exception
         MsgBox("Error: """ & ex.Message & """", MsgBoxStyle.Critical, "Launch")
      End Try
      ButtonName = Nothing
   End Sub

   Private Sub mnuManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManager.Click
      Dim ButtonMgr As New frmApps(Me)
      ButtonMgr.ShowDialog()
      ButtonMgr.BringToFront()
   End Sub


   Private Sub mnuLaunch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLaunch.Click
      ' Launches the button that the menu was opened on.
      OptButton_Click(iCEBarMainMenu.SourceControl, e)
   End Sub

   Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
      MsgBox(Me.ProductName & " " & Me.ProductVersion, MsgBoxStyle.Information, "About")
   End Sub

   Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
      Me.Close()
      Me.Dispose()
      End
   End Sub

   ''' <summary>
   ''' Releasing capture and sending WM_NCLBUTTONDOWN with HTCAPTION makes the window manager move
   ''' the form as if its caption were dragged. SendMessage returns only when that move ends, so the
   ''' Left saved next is where the bar was dropped. Str puts a leading space before positive
   ''' numbers; Configure reads it back with Val, which skips it.
   ''' </summary>
   Private Sub GrabBar_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrabBar.MouseMove
      Dim lngRetValue As Long
      If e.Button = Windows.Forms.MouseButtons.Left Then
         CheckXYs()
         ReleaseCapture()
         'Send the message, and set the return value.
         lngRetValue = SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, CStr(0))
         iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HLocTop", Str(Me.Left))
         ' A bar dropped at the top edge with AutoHide on goes back to the hiding timer, and
         ' position tracking stops.
         If Me.Top <= 3 And iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoHide", "0") = "1" Then
            TimerHide.Enabled = True
            TimerUpdate.Enabled = False
         End If
      Else
         TimerUpdate.Enabled = False
      End If
   End Sub

   ''' <summary>
   ''' A left press starts tracking, whose ticks clamp the bar with CheckXYs, and pauses the hide
   ''' timer so the bar cannot roll while it is being dragged.
   ''' </summary>
   Private Sub GrabBar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrabBar.MouseDown
      If e.Button = Windows.Forms.MouseButtons.Left Then
         TimerUpdate.Enabled = True
         TimerHide.Enabled = False
      End If
      CheckXYs()
   End Sub

   Private Sub TimerUpdate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerUpdate.Tick
      CheckXYs()
   End Sub

   Private Sub mnuPrefs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrefs.Click
      Dim Pref As New frmPrefs
      Pref.Show()
      'Force it to the top.
      Pref.BringToFront()
   End Sub

   ''' <summary>
   ''' Applies every display option in turn. CheckXYs runs first because it snaps any Top below 10
   ''' to 0 and would otherwise pull back the hidden position set further down. Centering sets both
   ''' coordinates, but Top is overwritten in either auto-hide branch, so centering only decides the
   ''' horizontal position.
   ''' </summary>
   Public Sub Configure()
      CheckXYs()
      Me.Opacity = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "1"))
      If iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "OnTop", "") = "1" Then
         Me.TopMost = True
      Else
         Me.TopMost = False
      End If
      If iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Centered", "1") = "1" Then
         Me.CenterToScreen()
      Else
         Me.Left = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HLocTop", "1"))
      End If
      If iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoHide", 0) = "1" Then
         ' Height minus twice Height is minus Height, so the bar sits above the screen with
         ' HidePix rows showing. With Height 22 and HidePix 3, Top becomes -19.
         Me.Top = ((Me.Height - (Me.Height * 2)) + Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HidePix", "3")))
         TimerHide.Enabled = True
      Else
         Me.Top = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Top", "0"))
         TimerHide.Enabled = False
      End If
      ' These pauses, in milliseconds, run before each roll animation starts; the roll-down one is
      ' read from the RollDelay value.
      RollUpDelay = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollUpDelay", "350"))
      RollDnDelay = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollDelay", "350"))
   End Sub

   ''' <summary>
   ''' Keeps the bar inside the primary screen horizontally and snaps it to the top edge when within
   ''' 10 pixels of it. With a working area 1024 wide, a bar 200 wide at Left 900 is moved to 824.
   ''' </summary>
   Public Sub CheckXYs()
      If Me.Top < 10 Then
         Me.Top = 0
      End If
      If Me.Top < 0 Then
         Me.Top = 0
      End If
      If Me.Left < 0 Then
         Me.Left = 0
      End If
      If Me.Left + Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
         Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
      End If
   End Sub

   ''' <summary>
   ''' Seeds two default buttons and the update and opacity options for a first run. DrawBar then
   ''' finds Button1 and Button2 already written, so it builds them and does not reach FirstTimer
   ''' again.
   ''' </summary>
   Public Sub FirstTimer()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "Caption", "My Computer")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "IconFile", "explorer.exe")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "IconIndex", "0")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "Parameters", "/n,::{20D04FE0-3AEA-1069-A2D8-08002B30309D}")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "Program", "explorer.exe")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button1", "RunMode", "0")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "Caption", "C:\")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "IconFile", "")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "IconIndex", "0")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "Parameters", "")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "Program", "C:\")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button2", "RunMode", "0")
      ButtonCnt = 2
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "URL", "http://updates.example/icebar/chkver.php")
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "1")
      DrawBar()
   End Sub

   ''' <summary>
   ''' Only WM_DROPFILES aimed at a control inside this form is handled; returning True keeps it
   ''' from reaching that control, and every other message goes on unchanged.
   ''' </summary>
   Private Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
      ' Handle window messages.  Return True if you processed the message, false to pass to next handler.
      If m.Msg = WM_DROPFILES And Me.Contains(Control.FromHandle(m.HWnd)) Then    'Handle WM_DROPFILES message on the bar's buttons.
         Dim sb As System.Text.StringBuilder
         Dim i As Integer
         Dim iFilesDropped As Integer
         ' get total file count dropped (treat like an array)
         iFilesDropped = DragQueryFile(m.WParam, -1, Nothing, 0)
         For i = 0 To iFilesDropped
            ' make buffer, then get filename.
            sb = New System.Text.StringBuilder(256)
            ' Copies the name at index i into the 256-character buffer; longer paths are cut to
            ' fit.
            DragQueryFile(m.WParam, i, sb, 256)
            ' do something with file that has been dropped.
            HandleDroppedFiles(sb.ToString)
         Next
         i = 0
         iFilesDropped = 0
         ' Releases the drop handle; it must come after all the names have been read from it.
         DragFinish(m.WParam)
         Return True
      End If
      Return False
   End Function

   ''' <summary>
   ''' Empty names are skipped, so no button number is used up. ButtonCnt is raised before writing,
   ''' so the new key follows the last existing button. A name ending in lowercase "lnk" is read as
   ''' a shortcut and its target, arguments, icon and window style are copied; "x.LNK" fails that
   ''' test and, like any other file, becomes a button that runs the file itself and takes its icon
   ''' from it.
   ''' </summary>
   Private Sub HandleDroppedFiles(ByVal file As String)
      If Len(file) > 0 Then
         ButtonCnt += 1
         If Mid(file, Len(file) - 2, 3) = "lnk" Then
            Dim Shortcut As Object
            Shortcut = New MSjogren.Samples.ShellLink.VB.ShellShortcut(file)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Caption", Shortcut.Description)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconFile", Shortcut.IconPath)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconIndex", Shortcut.IconIndex.ToString)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Parameters", Shortcut.Arguments)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Program", Shortcut.Path)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "RunMode", Shortcut.WindowStyle)
            Shortcut = Nothing
         Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Caption", "")
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconFile", file)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconIndex", "0")
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Parameters", "")
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Program", file)
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "RunMode", "0")
         End If
         makeButton(ButtonCnt)
      End If
   End Sub

   ''' <summary>
   ''' Builds one 22 by 22 button from the key "Button" &amp; Cnt and appends it to the right of the
   ''' bar. The icon comes from IconFile, or Program when IconFile is empty: an .exe supplies its
   ''' own icon at IconIndex (default 0); a drive such as "D:\" gets shell32 icon 8 and a folder
   ''' ending in "\" gets icon 3.
   ''' </summary>
   Public Sub makeButton(ByVal Cnt As Integer)
      Dim newButton As System.Windows.Forms.Button
      Dim sIcon As Icon
      Dim sIconName As String
      Dim sIconNum As String
      Dim lBuiltinIcon As Boolean
      Dim sRegIconFile As String
      Dim sRegIconIndex As String
      Dim sRegProgram As String = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & Cnt, "Program", "")
      sRegIconFile = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & Cnt, "IconFile", "")
      sRegIconIndex = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & Cnt, "IconIndex", "")
      Dim sRegCaption As String = iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & Cnt, "Caption", "")
      newButton = New System.Windows.Forms.Button
      lBuiltinIcon = False
      ' Reading Handle creates the button's window so it can be registered for WM_DROPFILES, which
      ' PreFilterMessage then receives.
      DragAcceptFiles(newButton.Handle, True)
      If Len(sRegIconFile) = 0 Then
         sRegIconFile = sRegProgram
      End If
      If sRegIconFile.ToLower.EndsWith(".exe") Then
         'The File is an EXE so we can extract the icon from it or it is an
         'EXE that has been moved. If the File entry in the registry is empty,
         'we use the Program entry instead (assumed the Program entry contains
         'a valid EXE file name.
         If sRegIconFile = "" Then
            sIconName = sRegProgram
         Else
            sIconName = sRegIconFile
         End If
         If sRegIconIndex = "" Then
            sIconNum = 0
         Else
            sIconNum = sRegIconIndex
         End If
      ElseIf sRegProgram.ToLower.EndsWith(":\") Then
         'It's a drive so we can just use the "drive" icon from Shell32.dll.
         sIconName = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\shell32.dll"
         sIconNum = 8
         lBuiltinIcon = True
      ElseIf sRegProgram.ToLower.EndsWith("\") Then
         'It's a folder so we can just use the "folder" icon from Shell32.dll.
         sIconName = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\shell32.dll"
         sIconNum = 3
         lBuiltinIcon = True
      End If
      ' Any other file leaves sIconName as Nothing, which File.Exists rejects. So "C:\notes.txt"
      ' gets shell32 icon 0, while "D:\notes.txt" reaches the next test with Nothing, which VB
      ' treats as equal to "", and gets no image.
      If lBuiltinIcon = False And sRegIconFile.ToLower.StartsWith("c:\") And File.Exists(sIconName) = False Then
         sIconName = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\shell32.dll"
         sIconNum = 0
      End If
      If sIconName = "" Then
         'Empty Icon File = Ignore so No Image Set :)
      Else
         ' ExtractIcon returns a handle to the icon at that index; it is drawn scaled into a 16 by
         ' 16 bitmap so every button image has the same size.
         sIcon = Icon.FromHandle(ExtractIcon(Me.Handle, sIconName, sIconNum))
         'Create a 16x16 bitmap.
         Dim sIconBitmap As New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
         'Create a graphics object for the bitmap.
         Dim sIconBitmapGraphics As Graphics = Graphics.FromImage(sIconBitmap)
         'Set the interpolation mode to high quality bicubic.
         sIconBitmapGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
         'Draw the buttonImage using the graphics object.
         sIconBitmapGraphics.DrawImage(sIcon.ToBitmap, 0, 0, sIconBitmap.Width, sIconBitmap.Height)
         sIconBitmapGraphics.Dispose()
         'Assign the bitmap to the buttons Image property.
         newButton.Image = sIconBitmap
         newButton.ImageAlign = ContentAlignment.BottomRight
      End If
      ' Button1 starts at the grip's right edge and later buttons at LastX. With the grip at Left
      ' 0 and Width 10, Button1 sits at 10, LastX becomes 32, and Button2 sits at 32.
      If Cnt = 1 Then
         newButton.Left = Me.GrabBar.Left + Me.GrabBar.Width
         newButton.Width = 22
         newButton.Height = 22
      Else
         newButton.Width = 22
         newButton.Height = 22
         newButton.Left = iB_Global.LastX
      End If
      iB_Global.LastX = newButton.Left + newButton.Width
      newButton.TabIndex = Cnt
      ' "ButtonN" is the name OptButton_Click reads to find the key and ReDrawBar matches to
      ' remove the button.
      newButton.Name = "Button" & Cnt
      newButton.TabStop = False
      newButton.AllowDrop = True
      newButton.TextAlign = ContentAlignment.MiddleCenter
      newButton.ContextMenu = Me.iCEBarMainMenu
      Dim newToolTip As New ToolTip
      newToolTip.SetToolTip(newButton, sRegCaption)
      newButton.Visible = True
      newButton.Show()
      Me.Controls.Add(newButton)
      AddHandler newButton.Click, New System.EventHandler(AddressOf Me.OptButton_Click)
      ' The form grows by each button's width, so after ReDrawBar resets it a bar of n buttons is
      ' the grip width plus 22 times n.
      Me.Width += newButton.Width
      newToolTip = Nothing
      newButton = Nothing
      sIcon = Nothing
      sIconNum = Nothing
      sIconName = Nothing
      sRegProgram = Nothing
      sRegIconFile = Nothing
      sRegIconIndex = Nothing
      sRegCaption = Nothing
   End Sub

   ''' <summary>
   ''' Numbering must be consecutive: with Button1, Button2 and Button4 present, only two buttons
   ''' are drawn, ButtonCnt becomes 2, and the next dropped file overwrites Button3. If Button1 has
   ''' no Program, the defaults are seeded and the manager dialog opens modally.
   ''' </summary>
   Public Sub DrawBar()
      Dim Cn As Integer = 1
      While Len(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Button" & Cn, "Program", "")) > 0
         makeButton(Cn)
         Cn += 1
      End While
      ButtonCnt = Cn - 1
      If Cn = 1 Then
         ' Should be only start up from scratch
         Dim ButtonMgr As New frmApps(Me)
         FirstTimer()
         ButtonMgr.ShowDialog()
      End If
      Cn = 0
   End Sub

   ''' <summary>
   ''' Resetting Width to the grip is needed because makeButton only adds width, so without it the
   ''' bar would grow on every redraw. The form stays hidden while buttons are removed, rebuilt and
   ''' Configure places it.
   ''' </summary>
   Public Sub ReDrawBar()
      Me.Hide()
      Me.Top = 1
      Me.Width = Me.GrabBar.Width
      Me.Height = Me.GrabBar.Height
      Dim Cn As Integer
      ' This walks backwards so disposing a control does not shift the index of controls still to
      ' be checked. GrabBar and OptButton are kept because their names do not start with "Button".
      For Cn = Me.Controls.Count To 1 Step -1
         If Me.Controls(Cn - 1).Name.StartsWith("Button") Then
            Me.Controls(Cn - 1).Dispose()
         End If
      Next
      DrawBar()
      Configure()
      Me.Show()
   End Sub

   ''' <summary>
   ''' Each opacity item sets the form at once and stores the same value as text, which Configure
   ''' reads back with Val; Val always parses "." as the decimal point, so "0.9" reads the same
   ''' under any locale.
   ''' </summary>
   Private Sub mnu100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu100.Click
      Me.Opacity = 1
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "1")
   End Sub

   Private Sub mnu90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu90.Click
      Me.Opacity = 0.9
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.9")
   End Sub

   Private Sub mnu80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu80.Click
      Me.Opacity = 0.8
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.8")
   End Sub

   Private Sub mnu10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu10.Click
      Me.Opacity = 0.1
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.1")
   End Sub

   Private Sub mnu70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu70.Click
      Me.Opacity = 0.7
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.7")
   End Sub

   Private Sub mnu60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu60.Click
      Me.Opacity = 0.6
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.6")
   End Sub

   Private Sub mnu50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu50.Click
      Me.Opacity = 0.5
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.5")
   End Sub

   Private Sub mnu40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu40.Click
      Me.Opacity = 0.4
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.4")
   End Sub

   Private Sub mnu30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu30.Click
      Me.Opacity = 0.3
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.3")
   End Sub

   Private Sub mnu20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu20.Click
      Me.Opacity = 0.2
      Me.Invalidate()
      iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Transparency", "0.2")
   End Sub
   ''' <summary>
   ''' After RollUpDelay, moves the bar up one pixel per step, pausing RollSpeed milliseconds each
   ''' time, until HidePix rows remain. From Top 0 with Height 22 and HidePix 3 that is 20 steps,
   ''' about 100 ms at the default speed plus the 350 ms delay. It runs on the UI thread, so the
   ''' form does not respond meanwhile.
   ''' </summary>
   Private Sub RollUp()
      Dim I As Integer
      Sleep(RollUpDelay)
      For I = Me.Top To ((Me.Height - (Me.Height * 2)) + Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HidePix", "3"))) Step -1
         Me.Top = I
         Sleep(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollSpeed", "5"))
      Next
      RolledDown = False
   End Sub

   ''' <summary>
   ''' The reverse of RollUp: after RollDnDelay, moves Top one pixel per step up to 0, then marks
   ''' the bar as down.
   ''' </summary>
   Private Sub RollDown()
      Dim I As Integer
      Sleep(RollDnDelay)
      For I = Me.Top To 0
         Me.Top = I
         Sleep(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollSpeed", "5"))
      Next
      RolledDown = True
   End Sub

   ''' <summary>
   ''' While the bar is up, a pointer strictly inside its rectangle rolls it down; with Top -19 and
   ''' Height 22 that is the 3-pixel strip at the top of the screen. Once down, leaving it sideways
   ''' or moving below its height rolls it up. Both checks run in the same tick, but right after a
   ''' roll-down the pointer is still inside, so it does not roll straight back up.
   ''' </summary>
   Private Sub TimerHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerHide.Tick
      Dim xmouse
      Dim ymouse
      xmouse = Control.MousePosition.X
      ymouse = Control.MousePosition.Y
      If RolledDown = False Then
         If (xmouse > Me.Left) And (xmouse < (Me.Width + Me.Left)) And (ymouse > Me.Top) And (ymouse < (Me.Top + Me.Height)) Then
            RollDown()
         End If
      End If
      If RolledDown = True Then
         If (xmouse < Me.Left) Or (xmouse > (Me.Width + Me.Left)) Or (ymouse > Me.Height) Then
            RollUp()
         End If
      End If
   End Sub

End Class
