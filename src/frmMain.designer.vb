Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OptButton As System.Windows.Forms.Button
    Friend WithEvents GrabBar As System.Windows.Forms.Button
    Friend WithEvents iCEBarMainMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuLaunch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuManager As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrefs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
    Friend WithEvents mnu100 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu80 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu50 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu90 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu70 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu60 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu40 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu30 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTransparency As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TimerHide As System.Windows.Forms.Timer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.OptButton = New System.Windows.Forms.Button
        Me.iCEBarMainMenu = New System.Windows.Forms.ContextMenu
        Me.mnuLaunch = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuManager = New System.Windows.Forms.MenuItem
        Me.mnuPrefs = New System.Windows.Forms.MenuItem
        Me.mnuTransparency = New System.Windows.Forms.MenuItem
        Me.mnu100 = New System.Windows.Forms.MenuItem
        Me.mnu90 = New System.Windows.Forms.MenuItem
        Me.mnu80 = New System.Windows.Forms.MenuItem
        Me.mnu70 = New System.Windows.Forms.MenuItem
        Me.mnu60 = New System.Windows.Forms.MenuItem
        Me.mnu50 = New System.Windows.Forms.MenuItem
        Me.mnu40 = New System.Windows.Forms.MenuItem
        Me.mnu30 = New System.Windows.Forms.MenuItem
        Me.mnu20 = New System.Windows.Forms.MenuItem
        Me.mnu10 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.GrabBar = New System.Windows.Forms.Button
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TimerHide = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'OptButton
        '
        Me.OptButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.OptButton.Location = New System.Drawing.Point(-16, 0)
        Me.OptButton.Name = "OptButton"
        Me.OptButton.Size = New System.Drawing.Size(22, 22)
        Me.OptButton.TabIndex = 0
        '
        'iCEBarMainMenu
        '
        Me.iCEBarMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLaunch, Me.MenuItem2, Me.mnuManager, Me.mnuPrefs, Me.mnuTransparency, Me.mnuAbout, Me.MenuItem1, Me.mnuExit})
        '
        'mnuLaunch
        '
        Me.mnuLaunch.Index = 0
        Me.mnuLaunch.Text = "Launch"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuManager
        '
        Me.mnuManager.Index = 2
        Me.mnuManager.Text = "Button Manager"
        '
        'mnuPrefs
        '
        Me.mnuPrefs.Index = 3
        Me.mnuPrefs.Text = "Preferences"
        '
        'mnuTransparency
        '
        Me.mnuTransparency.Index = 4
        Me.mnuTransparency.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu100, Me.mnu90, Me.mnu80, Me.mnu70, Me.mnu60, Me.mnu50, Me.mnu40, Me.mnu30, Me.mnu20, Me.mnu10})
        Me.mnuTransparency.Text = "Transparancy"
        '
        'mnu100
        '
        Me.mnu100.Index = 0
        Me.mnu100.Text = "100%"
        '
        'mnu90
        '
        Me.mnu90.Index = 1
        Me.mnu90.Text = "90%"
        '
        'mnu80
        '
        Me.mnu80.Index = 2
        Me.mnu80.Text = "80%"
        '
        'mnu70
        '
        Me.mnu70.Index = 3
        Me.mnu70.Text = "70%"
        '
        'mnu60
        '
        Me.mnu60.Index = 4
        Me.mnu60.Text = "60%"
        '
        'mnu50
        '
        Me.mnu50.Index = 5
        Me.mnu50.Text = "50%"
        '
        'mnu40
        '
        Me.mnu40.Index = 6
        Me.mnu40.Text = "40%"
        '
        'mnu30
        '
        Me.mnu30.Index = 7
        Me.mnu30.Text = "30%"
        '
        'mnu20
        '
        Me.mnu20.Index = 8
        Me.mnu20.Text = "20%"
        '
        'mnu10
        '
        Me.mnu10.Index = 9
        Me.mnu10.Text = "10%"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 5
        Me.mnuAbout.Text = "About"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 7
        Me.mnuExit.Text = "Exit"
        '
        'GrabBar
        '
        Me.GrabBar.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.GrabBar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GrabBar.Location = New System.Drawing.Point(0, 0)
        Me.GrabBar.Name = "GrabBar"
        Me.GrabBar.Size = New System.Drawing.Size(8, 22)
        Me.GrabBar.TabIndex = 1
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 10
        '
        'TimerHide
        '
        Me.TimerHide.Interval = 10
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(161, 33)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrabBar)
        Me.Controls.Add(Me.OptButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0.5
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
