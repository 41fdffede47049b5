' A dialog that edits one toolbar button's settings: caption, icon file, icon index, parameters
' and program path. The program path can be typed, picked in a file dialog or dropped onto the
' program box, which is registered for shell drops and read through a message filter. Picking an
' .exe fills the caption from the file's description, and a 32x32 preview shows the icon at the
' selected index of an .exe or .dll. OK writes every value to the current user's registry under
' the key for SelectedButton, then asks the calling form to redraw its bar. The message filter is
' added in the constructor and removed when the form closes.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

#Region "Windows 2000"
Public Class frmEdit
    Implements System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' Kept so that OK can call ReDrawBar on the form that opened this dialog.
    ''' </summary>
    Dim callingForm As frmMain
    Public Sub New(ByVal newCallingForm As frmMain)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        callingForm = newCallingForm

        InitializeComponent()
        Application.EnableVisualStyles()
        Application.DoEvents()
        ' Registering the filter lets PreFilterMessage see WM_DROPFILES before the text box
        ' handles it. DragAcceptFiles then enables shell drops on the program box only.
        Application.AddMessageFilter(Me)
        DragAcceptFiles(Me.txtProgram.Handle, True)
        'Add any initialization after the InitializeComponent() call
    End Sub


    ''' <summary>
    ''' Empty names are ignored. When several files are dropped, each one overwrites the box, so the
    ''' last non-empty name stays.
    ''' </summary>
    Public Sub HandleDroppedFiles(ByVal file As String)
        If Len(file) > 0 Then
            txtProgram.Text = file
        End If
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' get file from open dialog and put it in textbox.
        Dim OFD As System.Windows.Forms.OpenFileDialog
        OFD = New System.Windows.Forms.OpenFileDialog()
        ' On cancel the text box keeps its program.
        If OFD.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtProgram.Text = OFD.FileName
    End Sub

    ''' <summary>
    ''' Only drop messages aimed at the program box are handled. Returning True stops further
    ''' dispatch; every other message passes through unchanged.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        If m.Msg = WM_DROPFILES And m.HWnd = txtProgram.Handle Then
            ' get file vars and convert to string.
            Dim fcount As Integer = DragQueryFile(m.WParam, -1, Nothing, 0)
            For i As Integer = 0 To fcount
                Dim sb As New System.Text.StringBuilder(256)
                DragQueryFile(m.WParam, i, sb, 256)
                HandleDroppedFiles(sb.ToString())
            Next
            ' DragFinish releases the drop handle, so it must come after all names are read.
            DragFinish(m.WParam)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Any failure to read version info is swallowed, leaving the current caption as it is.
    ''' </summary>
    Private Sub txtProgram_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProgram.TextChanged
        ' Retrieve file description if program is an .exe
        Dim strProgram As String
        Dim lpInfo As System.Diagnostics.FileVersionInfo
        If Me.txtProgram.Text.ToLower.EndsWith(".exe") = True Then 'chk if program is an exe
            strProgram = Me.txtProgram.Text
            Try
                lpInfo = Diagnostics.FileVersionInfo.GetVersionInfo(strProgram)
                Me.txtCaption.Text = lpInfo.FileDescription
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' The caller must fill txtProgram before the form loads, because the icon count and preview
    ''' both come from it.
    ''' </summary>
    Private Sub frmEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Passing index -1 to ExtractIconEx returns the number of icons in the file, which becomes
        ' the spinner's upper limit.
        Me.updnIconIndex.Maximum = ExtractIconEx(Me.txtProgram.Text, -1, 0, 0, 0)

        If Me.txtProgram.Text.ToLower.EndsWith(".exe") = True Or Me.txtProgram.Text.ToLower.EndsWith(".dll") = True Then
            Try
                Dim strExecutable As String = Me.txtProgram.Text
                Dim iIconIndex As Integer = System.Convert.ToInt32(Me.updnIconIndex.Value)

                Dim sIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(ExtractIcon(Me.Handle, strExecutable, iIconIndex))
                ' The icon is redrawn into a fixed 32x32 ARGB bitmap with bicubic scaling, so the
                ' preview size does not depend on the source icon's size.
                Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

                ' Get a graphics object
                Dim gp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                gp.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

                gp.DrawImage(sIcon.ToBitmap(), 0, 0, bmp.Width, bmp.Height)
                gp.Dispose()
                Me.picIcon.Image = bmp
            Catch exp As System.Exception
                MsgBox("Error: """ & exp.Message & """", MsgBoxStyle.Critical, "Icon Selector")
            End Try
        End If

    End Sub

    Private Sub updnIconIndex_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updnIconIndex.ValueChanged
        ' As in Load, .exe and .dll files are previewed.
        If Me.txtProgram.Text.ToLower.EndsWith(".exe") = True Or Me.txtProgram.Text.ToLower.EndsWith(".dll") = True Then
            Dim strExecutable As String = Me.txtProgram.Text
            Dim iconCount = ExtractIconEx(strExecutable, -1, 0, 0, 0)
            ' Icon indexes start at zero. For a file with 3 icons, values 0 to 2 are drawn and 3
            ' is skipped.
            If Me.updnIconIndex.Value < iconCount Then
                Try
                    Dim sIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(ExtractIcon(Me.Handle, strExecutable, System.Convert.ToInt64(Me.updnIconIndex.Value)))
                    Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

                    ' Get a graphics object
                    Dim gp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    gp.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

                    gp.DrawImage(sIcon.ToBitmap(), 0, 0, bmp.Width, bmp.Height)
                    gp.Dispose()
                    ' The previous preview bitmap is disposed before it is replaced, which
                    ' releases its GDI resources.
                    If Me.picIcon.Image IsNot Nothing Then Me.picIcon.Image.Dispose()
                    Me.picIcon.Image = bmp
                Catch exp As System.Exception
                    MsgBox("Error: """ & exp.Message & """", MsgBoxStyle.Critical, "Icon Selector")
                End Try
            End If
        End If
    End Sub

    Private Sub cmdIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIcon.Click
        ' get file from open dialog and put it in textbox.
        Dim OFD As System.Windows.Forms.OpenFileDialog
        OFD = New System.Windows.Forms.OpenFileDialog()
        If OFD.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtIconFile.Text = OFD.FileName
    End Sub

    ''' <summary>
    ''' Every value goes to the same per-button subkey, whose name is the fixed prefix plus
    ''' SelectedButton.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim uKey As Microsoft.Win32.RegistryKey
        uKey = Microsoft.Win32.Registry.CurrentUser

        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "Caption", txtCaption.Text)
        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "IconFile", txtIconFile.Text)
        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "IconIndex", Me.updnIconIndex.Value)
        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "Parameters", txtParams.Text)
        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "Program", txtProgram.Text)
        ' RunMode is always written as Normal; this dialog has no control for it.
        iBSetRegKey(uKey, "Software\Evleria\iCEBar3\Button" & SelectedButton, "RunMode", RunMode.Normal)

        ' The bar is redrawn before closing, so it reads the registry values just written.
        Me.callingForm.ReDrawBar()
        ' Close raises FormClosed, which removes the message filter before Dispose runs.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frmEdit_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' Nothing is written to the registry, so the button keeps its stored settings.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
#End Region
