<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrefs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents chkHide As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartup As System.Windows.Forms.CheckBox
    Friend WithEvents lblHidden As System.Windows.Forms.Label
    Friend WithEvents chkCentered As System.Windows.Forms.CheckBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRollDownDelay As System.Windows.Forms.Label
    Friend WithEvents lblRollUpDelay As System.Windows.Forms.Label
    Friend WithEvents updnPixels As System.Windows.Forms.NumericUpDown
    Friend WithEvents updnDownDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents updnUpDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents updnRollSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRollSpeed As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrefs))
        Me.chkOnTop = New System.Windows.Forms.CheckBox
        Me.chkHide = New System.Windows.Forms.CheckBox
        Me.chkUpdates = New System.Windows.Forms.CheckBox
        Me.chkStartup = New System.Windows.Forms.CheckBox
        Me.lblHidden = New System.Windows.Forms.Label
        Me.updnPixels = New System.Windows.Forms.NumericUpDown
        Me.chkCentered = New System.Windows.Forms.CheckBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.updnDownDelay = New System.Windows.Forms.NumericUpDown
        Me.updnUpDelay = New System.Windows.Forms.NumericUpDown
        Me.lblRollDownDelay = New System.Windows.Forms.Label
        Me.lblRollUpDelay = New System.Windows.Forms.Label
        Me.updnRollSpeed = New System.Windows.Forms.NumericUpDown
        Me.lblRollSpeed = New System.Windows.Forms.Label
        CType(Me.updnPixels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnDownDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnUpDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnRollSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkOnTop
        '
        Me.chkOnTop.Location = New System.Drawing.Point(18, 43)
        Me.chkOnTop.Name = "chkOnTop"
        Me.chkOnTop.Size = New System.Drawing.Size(111, 19)
        Me.chkOnTop.TabIndex = 0
        Me.chkOnTop.Text = "Always On Top"
        '
        'chkHide
        '
        Me.chkHide.Location = New System.Drawing.Point(18, 61)
        Me.chkHide.Name = "chkHide"
        Me.chkHide.Size = New System.Drawing.Size(112, 19)
        Me.chkHide.TabIndex = 1
        Me.chkHide.Text = "Auto Hide"
        '
        'chkUpdates
        '
        Me.chkUpdates.Location = New System.Drawing.Point(18, 79)
        Me.chkUpdates.Name = "chkUpdates"
        Me.chkUpdates.Size = New System.Drawing.Size(115, 19)
        Me.chkUpdates.TabIndex = 2
        Me.chkUpdates.Text = "Check for updates"
        '
        'chkStartup
        '
        Me.chkStartup.Location = New System.Drawing.Point(18, 97)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Size = New System.Drawing.Size(111, 19)
        Me.chkStartup.TabIndex = 4
        Me.chkStartup.Text = "Run at startup"
        '
        'lblHidden
        '
        Me.lblHidden.Location = New System.Drawing.Point(241, 45)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.Size = New System.Drawing.Size(73, 14)
        Me.lblHidden.TabIndex = 6
        Me.lblHidden.Text = "Hidden Pixels"
        '
        'updnPixels
        '
        Me.updnPixels.Location = New System.Drawing.Point(317, 43)
        Me.updnPixels.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.updnPixels.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.updnPixels.Name = "updnPixels"
        Me.updnPixels.Size = New System.Drawing.Size(50, 20)
        Me.updnPixels.TabIndex = 7
        Me.updnPixels.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updnPixels.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'chkCentered
        '
        Me.chkCentered.Location = New System.Drawing.Point(18, 114)
        Me.chkCentered.Name = "chkCentered"
        Me.chkCentered.Size = New System.Drawing.Size(111, 20)
        Me.chkCentered.TabIndex = 8
        Me.chkCentered.Text = "Centered"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(10, 7)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(364, 28)
        Me.lblHeader.TabIndex = 11
        Me.lblHeader.Text = "Preferences"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(224, 158)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(70, 23)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&Ok"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(299, 158)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        '
        'updnDownDelay
        '
        Me.updnDownDelay.Location = New System.Drawing.Point(317, 68)
        Me.updnDownDelay.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.updnDownDelay.Name = "updnDownDelay"
        Me.updnDownDelay.Size = New System.Drawing.Size(50, 20)
        Me.updnDownDelay.TabIndex = 14
        Me.updnDownDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updnDownDelay.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'updnUpDelay
        '
        Me.updnUpDelay.Location = New System.Drawing.Point(317, 93)
        Me.updnUpDelay.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.updnUpDelay.Name = "updnUpDelay"
        Me.updnUpDelay.Size = New System.Drawing.Size(50, 20)
        Me.updnUpDelay.TabIndex = 15
        Me.updnUpDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updnUpDelay.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'lblRollDownDelay
        '
        Me.lblRollDownDelay.Location = New System.Drawing.Point(231, 71)
        Me.lblRollDownDelay.Name = "lblRollDownDelay"
        Me.lblRollDownDelay.Size = New System.Drawing.Size(84, 13)
        Me.lblRollDownDelay.TabIndex = 16
        Me.lblRollDownDelay.Text = "Rolldown Delay"
        '
        'lblRollUpDelay
        '
        Me.lblRollUpDelay.Location = New System.Drawing.Point(244, 95)
        Me.lblRollUpDelay.Name = "lblRollUpDelay"
        Me.lblRollUpDelay.Size = New System.Drawing.Size(68, 14)
        Me.lblRollUpDelay.TabIndex = 17
        Me.lblRollUpDelay.Text = "Rollup Delay"
        '
        'updnRollSpeed
        '
        Me.updnRollSpeed.Location = New System.Drawing.Point(317, 117)
        Me.updnRollSpeed.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.updnRollSpeed.Name = "updnRollSpeed"
        Me.updnRollSpeed.Size = New System.Drawing.Size(50, 20)
        Me.updnRollSpeed.TabIndex = 18
        Me.updnRollSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updnRollSpeed.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblRollSpeed
        '
        Me.lblRollSpeed.Location = New System.Drawing.Point(252, 119)
        Me.lblRollSpeed.Name = "lblRollSpeed"
        Me.lblRollSpeed.Size = New System.Drawing.Size(60, 13)
        Me.lblRollSpeed.TabIndex = 19
        Me.lblRollSpeed.Text = "Roll Speed"
        '
        'frmPrefs
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(386, 194)
        Me.Controls.Add(Me.lblRollSpeed)
        Me.Controls.Add(Me.updnRollSpeed)
        Me.Controls.Add(Me.lblRollUpDelay)
        Me.Controls.Add(Me.lblRollDownDelay)
        Me.Controls.Add(Me.updnUpDelay)
        Me.Controls.Add(Me.updnDownDelay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.chkCentered)
        Me.Controls.Add(Me.updnPixels)
        Me.Controls.Add(Me.lblHidden)
        Me.Controls.Add(Me.chkStartup)
        Me.Controls.Add(Me.chkUpdates)
        Me.Controls.Add(Me.chkHide)
        Me.Controls.Add(Me.chkOnTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrefs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preferences"
        CType(Me.updnPixels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnDownDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnUpDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnRollSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
