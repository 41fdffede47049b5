Partial Class frmEdit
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

    Friend WithEvents lblProgram As System.Windows.Forms.Label
    Friend WithEvents txtProgram As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents cmdFile As System.Windows.Forms.Button
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmdIcon As System.Windows.Forms.Button
    Friend WithEvents txtParams As System.Windows.Forms.TextBox
    Friend WithEvents lblParams As System.Windows.Forms.Label
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents updnIconIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtIconFile As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEdit))
        Me.lblProgram = New System.Windows.Forms.Label
        Me.txtProgram = New System.Windows.Forms.TextBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.updnIconIndex = New System.Windows.Forms.NumericUpDown
        Me.txtIconFile = New System.Windows.Forms.TextBox
        Me.cmdFile = New System.Windows.Forms.Button
        Me.lblIcon = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmdIcon = New System.Windows.Forms.Button
        Me.txtParams = New System.Windows.Forms.TextBox
        Me.lblParams = New System.Windows.Forms.Label
        Me.picIcon = New System.Windows.Forms.PictureBox
        CType(Me.updnIconIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProgram
        '
        Me.lblProgram.Location = New System.Drawing.Point(48, 49)
        Me.lblProgram.Name = "lblProgram"
        Me.lblProgram.Size = New System.Drawing.Size(49, 13)
        Me.lblProgram.TabIndex = 0
        Me.lblProgram.Text = "Program"
        '
        'txtProgram
        '
        Me.txtProgram.Location = New System.Drawing.Point(100, 47)
        Me.txtProgram.Name = "txtProgram"
        Me.txtProgram.Size = New System.Drawing.Size(237, 20)
        Me.txtProgram.TabIndex = 1
        Me.txtProgram.Text = ""
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(52, 73)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(45, 13)
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.Text = "Caption"
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(100, 70)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(237, 20)
        Me.txtCaption.TabIndex = 3
        Me.txtCaption.Text = ""
        '
        'updnIconIndex
        '
        Me.updnIconIndex.Location = New System.Drawing.Point(100, 94)
        Me.updnIconIndex.Name = "updnIconIndex"
        Me.updnIconIndex.Size = New System.Drawing.Size(42, 20)
        Me.updnIconIndex.TabIndex = 4
        '
        'txtIconFile
        '
        Me.txtIconFile.Location = New System.Drawing.Point(144, 94)
        Me.txtIconFile.Name = "txtIconFile"
        Me.txtIconFile.Size = New System.Drawing.Size(192, 20)
        Me.txtIconFile.TabIndex = 5
        Me.txtIconFile.Text = ""
        '
        'cmdFile
        '
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(340, 47)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Size = New System.Drawing.Size(25, 22)
        Me.cmdFile.TabIndex = 6
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(64, 96)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(26, 11)
        Me.lblIcon.TabIndex = 7
        Me.lblIcon.Text = "Icon"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(236, 148)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(70, 23)
        Me.cmdOk.TabIndex = 8
        Me.cmdOk.Text = "&Ok"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(312, 148)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(7, 8)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(372, 28)
        Me.lblHeader.TabIndex = 10
        Me.lblHeader.Text = "Add/Edit Button"
        '
        'cmdIcon
        '
        Me.cmdIcon.Image = CType(resources.GetObject("cmdIcon.Image"), System.Drawing.Image)
        Me.cmdIcon.Location = New System.Drawing.Point(340, 94)
        Me.cmdIcon.Name = "cmdIcon"
        Me.cmdIcon.Size = New System.Drawing.Size(25, 22)
        Me.cmdIcon.TabIndex = 12
        '
        'txtParams
        '
        Me.txtParams.Location = New System.Drawing.Point(100, 117)
        Me.txtParams.Name = "txtParams"
        Me.txtParams.Size = New System.Drawing.Size(237, 20)
        Me.txtParams.TabIndex = 13
        Me.txtParams.Text = ""
        '
        'lblParams
        '
        Me.lblParams.Location = New System.Drawing.Point(32, 120)
        Me.lblParams.Name = "lblParams"
        Me.lblParams.Size = New System.Drawing.Size(63, 13)
        Me.lblParams.TabIndex = 14
        Me.lblParams.Text = "Parameters"
        '
        'picIcon
        '
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIcon.Location = New System.Drawing.Point(8, 50)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(34, 34)
        Me.picIcon.TabIndex = 15
        Me.picIcon.TabStop = False
        '
        'frmEdit
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(388, 179)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblParams)
        Me.Controls.Add(Me.txtParams)
        Me.Controls.Add(Me.txtIconFile)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.txtProgram)
        Me.Controls.Add(Me.cmdIcon)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.cmdFile)
        Me.Controls.Add(Me.updnIconIndex)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblProgram)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iCEBar"
        Me.TopMost = True
        CType(Me.updnIconIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
