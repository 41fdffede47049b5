' Manages the list of launcher buttons stored under the current user as numbered registry keys
' (Button1, Button2, ...), each holding Caption, IconFile, IconIndex, Parameters, Program and
' RunMode values. loadApps reads the keys from 1 upward into one row per button, so a row's index
' plus one is its button number; edit, delete and reorder all rely on this. Files dropped from the
' shell arrive as WM_DROPFILES, which the message filter registered in the constructor catches and
' turns into new button keys. Dragging one row onto another swaps the two buttons' registry
' values. After each change the calling form is asked to add a button or redraw its bar.
Option Explicit On 

Imports System.Security.Permissions
Imports System.Security
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports Microsoft.Win32
Imports System.ComponentModel
Partial Public Class frmApps
    Implements IMessageFilter

    ''' <summary>
    ''' The main form that owns the bar; new buttons and redraws after changes here go through it.
    ''' </summary>
    Private callingForm As frmMain
    ''' <summary>
    ''' Row under the pointer at the last mouse press; it is Nothing if the press landed on empty
    ''' space. It is read when a drag starts and again at the drop.
    ''' </summary>
    Private DraggedItem As ListViewItem
    ''' <summary>
    ''' Row under the pointer at the moment of the drop, compared with DraggedItem to decide whether
    ''' to swap.
    ''' </summary>
    Private DroppedItem As ListViewItem
    ''' <summary>
    ''' The position under the mouse in the list, kept up to date by lstApps_DragOver.
    ''' </summary>
    Private FileDropIdx As Integer

    ''' <summary>
    ''' The form gets messages through PreFilterMessage from construction until frmApps_FormClosed
    ''' removes the filter, and the list is marked as a target for shell file drops.
    ''' </summary>
    Public Sub New(ByVal newCallingForm As frmMain)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Application.EnableVisualStyles()
        Application.DoEvents()
        callingForm = newCallingForm
        Application.AddMessageFilter(Me)

        ' Reading lstApps.Handle creates the window if needed, so the list can be registered
        ' before the form is shown.
        DragAcceptFiles(lstApps.Handle, True)

    End Sub

    ''' <summary>
    ''' Fills the list from the registry each time the form loads.
    ''' </summary>
    Private Sub frmApps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadApps()
    End Sub


    ''' <summary>
    ''' Inserting at Index shifts that row and every later row down by one; for example, Index 0
    ''' puts the new row first. Subitems follow in the order given.
    ''' </summary>
    Private Sub ListViewInsertRow(ByVal lvw As ListView, ByVal Index As Integer, ByVal item_title As String, ByVal ParamArray subitem_titles() As String)
        Dim item_row As ListViewItem
        item_row = lvw.Items.Insert(Index, item_title)
        Dim i As Integer
        For i = subitem_titles.GetLowerBound(0) To subitem_titles.GetUpperBound(0)
            item_row.SubItems.Add(subitem_titles(i))
        Next i
    End Sub

    ''' <summary>
    ''' Appends a row whose subitems follow in the order given, so loadApps passes them in the same
    ''' order as its columns.
    ''' </summary>
    Private Sub ListViewMakeRow(ByVal lvw As ListView, ByVal item_title As String, ByVal Idx As Integer, ByVal ParamArray subitem_titles() As String)
        Dim item_row As ListViewItem
        item_row = lvw.Items.Add(item_title)
        Dim i As Integer
        For i = subitem_titles.GetLowerBound(0) To subitem_titles.GetUpperBound(0)
            item_row.SubItems.Add(subitem_titles(i))
            ' Idx is a position in imgList; -1 leaves the row without an image.
            If Idx > -1 Then item_row.ImageIndex() = Idx
        Next i
    End Sub
#Region "Drag and drop"

    ''' <summary>
    ''' Only WM_DROPFILES sent to the list's own window is handled here.
    ''' </summary>
    Private Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        ' Returning True consumes WM_DROPFILES, so the list view never sees the drop; every other
        ' message is passed on by returning False.
        If m.Msg = WM_DROPFILES And m.HWnd = lstApps.Handle Then
            Dim iFile As Integer
            ' Passing -1 as the index makes DragQueryFile return the number of dropped files
            ' instead of copying a name.
            Dim iMaxFiles As Integer = DragQueryFile(m.WParam, -1, Nothing, 0)
            For iFile = 0 To iMaxFiles
                ' Each name is copied into a 256-character buffer, so longer paths are cut short.
                Dim s As New StringBuilder(256)
                DragQueryFile(m.WParam, iFile, s, 256)
                HandleDroppedFiles(s.ToString())
            Next iFile
            ' Frees the shell's drop data; it must come after every name has been read.
            DragFinish(m.WParam)

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Turns one dropped path into the next numbered button. For a shortcut, the six values come
    ''' from the shortcut's target, arguments, icon and window style. For any other file, the file
    ''' itself is both the program and the icon source, with an empty caption and zeros for icon
    ''' index and run mode. An empty path does nothing.
    ''' </summary>
    Private Sub HandleDroppedFiles(ByVal file As String)
        If Len(file) > 0 Then

            ButtonCnt = ButtonCnt + 1
            ' Takes the last three characters: for "C:\a\b.lnk" (length 10), Mid(file, 8, 3) gives
            ' "lnk".
            If Mid(file, Len(file) - 2, 3) = "lnk" Then
                Dim link = New MSjogren.Samples.ShellLink.VB.ShellShortcut(file)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Caption", link.Description)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconFile", link.IconPath)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconIndex", link.IconIndex.ToString)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Parameters", link.Arguments)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Program", link.Path)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "RunMode", link.WindowStyle)
                link = Nothing
            Else
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Caption", "")
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconFile", file)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "IconIndex", "0")
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Parameters", "")
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "Program", file)
                iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ButtonCnt, "RunMode", "0")
            End If
            ' The button is added last on the bar that opened the manager, and the list is loaded
            ' again so that its row stands last too.
            callingForm.makeButton(ButtonCnt)
            loadApps()

        End If

    End Sub
    ''' <summary>
    ''' GetItemAt takes client coordinates, which MouseEventArgs already gives.
    ''' </summary>
    Private Sub lstApps_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstApps.MouseDown
        DraggedItem = lstApps.GetItemAt(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' DragEventArgs gives screen coordinates, so the list's screen origin is subtracted before
    ''' looking up the row. FileDropIdx becomes one past the row under the pointer, or Count over
    ''' empty space. For example, hovering over row 2 gives 3.
    ''' </summary>
    Private Sub lstApps_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstApps.DragOver
        e.Effect = DragDropEffects.All

        Dim x As ListViewItem = lstApps.GetItemAt(e.X - lstApps.PointToScreen(New Point(0, 0)).X, e.Y - lstApps.PointToScreen(New Point(0, 0)).Y)
        If x Is Nothing Then
            FileDropIdx = lstApps.Items.Count
        Else
            FileDropIdx = x.Index + 1
        End If
        If FileDropIdx < 0 Then FileDropIdx = 0

    End Sub
    ''' <summary>
    ''' Swaps the dragged and target rows and their registry keys, but only when both rows exist and
    ''' differ.
    ''' </summary>
    Private Sub lstApps_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstApps.DragDrop
        DroppedItem = lstApps.GetItemAt(e.X - lstApps.PointToScreen(New Point(0, 0)).X, e.Y - lstApps.PointToScreen(New Point(0, 0)).Y)

        If Not DroppedItem Is Nothing AndAlso Not DraggedItem Is Nothing AndAlso DroppedItem.Index <> DraggedItem.Index Then
            ' Button keys start at 1, so row 0 is Button1.
            Dim DroppedButtonCnt As Integer = DroppedItem.Index + 1
            Dim DraggedButtonCnt As Integer = DraggedItem.Index + 1
            ' Trace for rows A,B,C,D when dragging B onto D: a copy of B goes in at 3
            ' (A,B,C,B',D). A copy of D then goes in at B.Index+1 = 2 (A,B,D',C,B',D). Removing
            ' the originals leaves A,D',C,B', which is the swap.
            lstApps.Items.Insert(lstApps.GetItemAt(e.X - lstApps.PointToScreen(New Point(0, 0)).X, e.Y - lstApps.PointToScreen(New Point(0, 0)).Y).Index, DraggedItem.Clone)
            lstApps.Items.Insert(DraggedItem.Index + 1, DroppedItem.Clone)
            lstApps.Items.Remove(DraggedItem)
            lstApps.Items.Remove(DroppedItem)

            Dim DraggedCaption As String
            Dim DraggedIconFile As String
            Dim DraggedIconIndex As String
            Dim DraggedParameters As String
            Dim DraggedProgram As String
            Dim DraggedRunMode As String
            Dim DroppedCaption As String
            Dim DroppedIconFile As String
            Dim DroppedIconIndex As String
            Dim DroppedParameters As String
            Dim DroppedProgram As String
            Dim DroppedRunMode As String

            ' All twelve values are read before any write, so neither key is overwritten before it
            ' is copied.
            DraggedCaption = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Caption", "")
            DraggedIconFile = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "IconFile", "")
            DraggedIconIndex = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "IconIndex", "0")
            DraggedParameters = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Parameters", "")
            DraggedProgram = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Program", "")
            DraggedRunMode = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "RunMode", "0")

            DroppedCaption = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Caption", "")
            DroppedIconFile = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "IconFile", "")
            DroppedIconIndex = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "IconIndex", "0")
            DroppedParameters = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Parameters", "")
            DroppedProgram = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Program", "")
            DroppedRunMode = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "RunMode", "0")


            ' The dragged button's values go into the target's key.
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Caption", DraggedCaption)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "IconFile", DraggedIconFile)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "IconIndex", DraggedIconIndex)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Parameters", DraggedParameters)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "Program", DraggedProgram)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DroppedButtonCnt, "RunMode", DraggedRunMode)


            ' The target's saved values go into the dragged button's key, completing the swap.
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Caption", DroppedCaption)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "IconFile", DroppedIconFile)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "IconIndex", DroppedIconIndex)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Parameters", DroppedParameters)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "Program", DroppedProgram)
            iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & DraggedButtonCnt, "RunMode", DroppedRunMode)
            ' The bar is redrawn so its order matches the swapped keys.
            callingForm.ReDrawBar()


        End If

    End Sub
    ''' <summary>
    ''' The drag data is only the row's text; the drop handler works from DraggedItem instead.
    ''' </summary>
    Private Sub lstApps_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstApps.ItemDrag
        lstApps.DoDragDrop(DraggedItem.Text, DragDropEffects.Move)
    End Sub
#End Region
    ''' <summary>
    ''' ShowDialog blocks until the edit dialog closes, so loadApps then shows whatever it saved.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frmNewApp As New frmEdit(callingForm)
        ' The new button takes the next number after the last.
        SelectedButton = ButtonCnt + 1
        frmNewApp.lblHeader.Text = "Add Button"
        frmNewApp.ShowDialog()
        loadApps()
        frmNewApp.BringToFront()
        frmNewApp.TopMost = True
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        EditApp()
    End Sub
    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        EditApp()
    End Sub
    ''' <summary>
    ''' Loads the focused row into the edit dialog and reloads the list afterwards. The subitem
    ''' indexes follow loadApps' column order: 0 caption, 1 program, 2 parameters, 3 run mode, 4
    ''' icon index, 5 icon file; run mode is not passed.
    ''' </summary>
    Public Sub EditApp()
        If lstApps.FocusedItem Is Nothing Then Exit Sub

        Dim SelectedApp As ListViewItem
        Dim frmEditApp As New frmEdit(callingForm)
        SelectedApp = lstApps.FocusedItem()

        ' SelectedButton is set before the dialog opens and uses the row-to-key rule: row index +
        ' 1.
        SelectedButton = SelectedApp.Index + 1
        frmEditApp.lblHeader.Text = "Edit Button"
        frmEditApp.txtCaption.Text = SelectedApp.SubItems.Item(0).Text
        frmEditApp.txtProgram.Text = SelectedApp.SubItems.Item(1).Text
        frmEditApp.txtParams.Text = SelectedApp.SubItems.Item(2).Text
        ' The icon index text is converted implicitly to the up-down control's numeric Value.
        frmEditApp.updnIconIndex.Value = SelectedApp.SubItems.Item(4).Text
        frmEditApp.txtIconFile.Text = SelectedApp.SubItems.Item(5).Text
        frmEditApp.ShowDialog()
        loadApps()
        frmEditApp.BringToFront()
        frmEditApp.TopMost = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the focused button and closes the gap in the numbering.
    ''' </summary>
    Public Sub DeleteApp()
        If lstApps.FocusedItem Is Nothing Then Exit Sub
        Dim ret As MsgBoxResult = MsgBox("Delete this button?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete")
        If ret = vbYes Then
            Dim x As ListViewItem
            x = lstApps.FocusedItem
            ' This button's key is removed, then each later button moves down one number, so row
            ' index + 1 stays its number.
            iBDeleteRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & (x.Index + 1))
            ' Trace with four buttons, deleting row 1 (Button2): Button2 is removed, then for n =
            ' 3 and 4 each key is copied down and deleted. This leaves Button1 to Button3 with no
            ' gap, which loadApps needs because it stops at the first key with an empty Program.
            For n As Integer = x.Index + 2 To lstApps.Items.Count
                For Each v As String In {"Caption", "IconFile", "IconIndex", "Parameters", "Program", "RunMode"}
                    iBSetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & (n - 1), v, iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & n, v))
                Next
                iBDeleteRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & n)
            Next
            ' The row is removed after the loop, because the loop's upper bound uses the row count
            ' from before the delete.
            lstApps.Items.Remove(lstApps.Items.Item(x.Index))
            x = Nothing
            callingForm.ReDrawBar()

        End If
        ret = Nothing
    End Sub

    Private Sub mnuAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog ' create dialog
        OpenFileDialog1.ShowDialog() 'show dialog
        Dim Filename As String = OpenFileDialog1.FileName 'retrieve filename 
    End Sub
    ''' <summary>
    ''' Closing raises FormClosed, which removes the message filter.
    ''' </summary>
    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds the list and its images from the registry. Each key is read from Button1 upward.
    ''' For .exe programs, the icon is pulled from the file and shrunk to 16x16. appCtr counts the
    ''' images added, so each row's ImageIndex points at its own icon.
    ''' </summary>
    Public Sub loadApps()
        Dim ctr As Integer = 1
        Dim appCtr As Integer = 0
        Dim icon As System.Drawing.Icon
        ' ListView.Clear removes columns as well as rows, so the six columns are added again on
        ' every load.
        lstApps.Clear()
        imgList.Images.Clear()
        lstApps.Columns.Add("Caption", 100, HorizontalAlignment.Left)
        lstApps.Columns.Add("Launch", 100, HorizontalAlignment.Left)
        lstApps.Columns.Add("Parameters", 100, HorizontalAlignment.Left)
        lstApps.Columns.Add("RunMode", 75, HorizontalAlignment.Left)
        lstApps.Columns.Add("Icon Index", 75, HorizontalAlignment.Left)
        lstApps.Columns.Add("Icon File", 75, HorizontalAlignment.Left)
        For i As Integer = 0 To lstApps.Columns.Count - 1
            ' A width of -2 sizes each column to its header; the fixed widths that follow then
            ' override every column except Parameters (index 2).
            lstApps.Columns(i).Width = -2 'autosize columns to fit column header 
        Next
        lstApps.Columns(0).Width = 100
        lstApps.Columns(1).Width = 200
        lstApps.Columns(3).Width = 75
        lstApps.Columns(4).Width = 75
        lstApps.Columns(5).Width = 75
        ' The loop stops at the first key whose Program is missing or empty, so button numbers
        ' must stay contiguous.
        While Len(iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "Program", "")) > 0
            Dim theCaption = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "Caption", "")
            Dim theProgram = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "Program", "")
            Dim theParams = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "Parameters", "")
            Dim theRunMode = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "RunMode", "")
            Dim theIconIndex = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "IconIndex", "")

            Dim theIconFile = iBGetRegKey(Registry.CurrentUser, "Software\Evleria\iCEBar3\Button" & ctr, "IconFile", "")
            ' ctr moves on before the icon work, so the Continue While in the Catch still goes on
            ' to the next key.
            ctr = ctr + 1

            If theProgram.ToLower.EndsWith(".exe") Then
                Dim IdxVal As Integer = CInt(theIconIndex)
                Try
                    ' ExtractIcon takes the icon at IdxVal from the program file; any exception
                    ' here sends the row down the no-image path.
                    icon = System.Drawing.Icon.FromHandle(ExtractIcon(Me.Handle, theProgram, IdxVal))
                    ' Drawing onto a 16x16 32-bit ARGB bitmap with bicubic interpolation scales
                    ' the icon to small-icon size and keeps transparency.
                    Dim Bmp As New System.Drawing.Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
                    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Bmp)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(icon.ToBitmap(), 0, 0, Bmp.Width, Bmp.Height)
                    g.Dispose()
                    imgList.Images.Add(Bmp)
                Catch ex As Exception

                    ' With no icon the row is added without an image, and appCtr stays as it is.
                    ListViewMakeRow(lstApps, theCaption, -1, theProgram, theParams, theRunMode, theIconIndex, theIconFile)
                    Continue While

                End Try

                ' The first .exe gets image 0; rows without an image do not advance appCtr, so the
                ' next .exe gets 1.
                ListViewMakeRow(lstApps, theCaption, appCtr, theProgram, theParams, theRunMode, theIconIndex, theIconFile)

                appCtr = appCtr + 1
            Else
                ListViewMakeRow(lstApps, theCaption, -1, theProgram, theParams, theRunMode, theIconIndex, theIconFile)
            End If

        End While

    End Sub

    ''' <summary>
    ''' Removes the filter registered in the constructor, so a closed form no longer takes drops
    ''' meant for other windows.
    ''' </summary>
    Private Sub frmApps_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' The button and the context menu share DeleteApp.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        DeleteApp()
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteApp()
    End Sub
End Class
