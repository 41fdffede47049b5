Partial Public Class frmApps
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstApps As System.Windows.Forms.ListView
    Friend WithEvents appCaption As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents appParams As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents appRunMode As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents appsMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents appIconIndex As System.Windows.Forms.ColumnHeader
    Friend WithEvents appIconFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents appLaunch As System.Windows.Forms.ColumnHeader
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form Designer requires the following procedure
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmApps))
        Me.lstApps = New System.Windows.Forms.ListView()
        Me.appCaption = New System.Windows.Forms.ColumnHeader()
        Me.appLaunch = New System.Windows.Forms.ColumnHeader()
        Me.appParams = New System.Windows.Forms.ColumnHeader()
        Me.appRunMode = New System.Windows.Forms.ColumnHeader()
        Me.appIconIndex = New System.Windows.Forms.ColumnHeader()
        Me.appIconFile = New System.Windows.Forms.ColumnHeader()
        Me.appsMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuEdit = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lstApps
        '
        Me.lstApps.AllowDrop = True
        Me.lstApps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstApps.AutoArrange = False
        Me.lstApps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.appCaption, Me.appLaunch, Me.appParams, Me.appRunMode, Me.appIconIndex, Me.appIconFile})
        Me.lstApps.ContextMenu = Me.appsMenu
        Me.lstApps.FullRowSelect = True
        Me.lstApps.GridLines = True
        Me.lstApps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstApps.HideSelection = False
        Me.lstApps.ImeMode = System.Windows.Forms.ImeMode.On
        Me.lstApps.LabelWrap = False
        Me.lstApps.Location = New System.Drawing.Point(16, 76)
        Me.lstApps.MultiSelect = False
        Me.lstApps.Name = "lstApps"
        Me.lstApps.Size = New System.Drawing.Size(488, 288)
        Me.lstApps.SmallImageList = Me.imgList
        Me.lstApps.TabIndex = 0
        Me.lstApps.View = System.Windows.Forms.View.Details
        '
        'appCaption
        '
        Me.appCaption.Text = "Caption"
        Me.appCaption.Width = 184
        '
        'appLaunch
        '
        Me.appLaunch.Text = "Launch"
        Me.appLaunch.Width = 122
        '
        'appParams
        '
        Me.appParams.Text = "Parameters"
        Me.appParams.Width = 90
        '
        'appRunMode
        '
        Me.appRunMode.Text = "Run Mode"
        Me.appRunMode.Width = 63
        '
        'appIconIndex
        '
        Me.appIconIndex.Text = "Icon INdex"
        Me.appIconIndex.Width = 75
        '
        'appIconFile
        '
        Me.appIconFile.Text = "Icon File"
        Me.appIconFile.Width = 75
        '
        'appsMenu
        '
        Me.appsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEdit, Me.mnuDelete})
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 0
        Me.mnuEdit.Text = "Edit"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 1
        Me.mnuDelete.Text = "Delete"
        '
        'imgList
        '
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(81, 47)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(58, 23)
        Me.cmdEdit.TabIndex = 1
        Me.cmdEdit.Text = "&Edit"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(18, 47)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(58, 23)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "&Add"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(145, 47)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(58, 23)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "Delete"
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(207, 47)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(58, 23)
        Me.cmdDone.TabIndex = 4
        Me.cmdDone.Text = "&Done"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(8, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(501, 28)
        Me.lblHeader.TabIndex = 11
        Me.lblHeader.Text = "Button Manager"
        '
        'frmApps
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(518, 379)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.lstApps)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iCEBar"
        Me.ResumeLayout(False)

    End Sub
End Class
