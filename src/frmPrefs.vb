' Preferences dialog that mirrors the toolbar options stored under the current user's registry
' Options key. On load, each stored string goes through Val into check boxes and up-down controls.
' On OK, every control is written back, a machine-wide Run entry is added or removed to match the
' startup box, and the form is disposed. Cancel disposes without writing, so edits are dropped.
Imports Microsoft.Win32.Registry

Public Class frmPrefs
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Application.EnableVisualStyles()
        Application.DoEvents()
    End Sub

#End Region

    Private Sub frmPrefs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Val turns the stored text into a Double, and comparing it with False means any nonzero
        ' number checks the box. For example, "1" gives 1, which is not 0, so the box is checked,
        ' while missing or non-numeric text gives 0 and the box stays clear.
        chkHide.Checked = (Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoHide", "1")) <> False)
        chkOnTop.Checked = (Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "OnTop", "1")) <> False)
        chkUpdates.Checked = (Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Updates", "0")) <> False)
        chkStartup.Checked = (Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoStart", "0")) <> False)
        chkCentered.Checked = (Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Centered", "1")) <> False)
        ' NumericUpDown.Value is a Decimal and throws ArgumentOutOfRangeException if the stored
        ' number falls outside the control's Minimum and Maximum.
        updnPixels.Value = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HidePix", "3"))
        updnDownDelay.Value = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollDelay", "300"))
        updnUpDelay.Value = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollUpDelay", "300"))
        updnRollSpeed.Value = Val(iBGetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollSpeed", "5"))
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Flags are saved as 1 or 0 and the numbers below as strings, and both forms read back the
        ' same way through Val in frmPrefs_Load.
        If chkHide.Checked Then
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoHide", 1)
        Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoHide", 0)
        End If
        If chkOnTop.Checked Then
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "OnTop", 1)
        Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "OnTop", 0)
        End If
        If chkUpdates.Checked Then
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Updates", 1)
        Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Updates", 0)
        End If
        If chkStartup.Checked Then
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoStart", 1)
        Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "AutoStart", 0)
        End If
        If chkCentered.Checked Then
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Centered", 1)
        Else
            iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "Centered", 0)
        End If
        iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "HidePix", updnPixels.Value.ToString())
        iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollDelay", updnDownDelay.Value.ToString())
        iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollUpDelay", updnUpDelay.Value.ToString())
        iBSetRegKey(CurrentUser, "Software\Evleria\iCEBar3\Options", "RollSpeed", updnRollSpeed.Value.ToString())
        ' The startup box drives two keys: the per-user AutoStart flag above and this Run value
        ' holding the executable's full path.
        If chkStartup.Checked Then
            iBSetRegKey(LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", "iCEBar", Application.ExecutablePath)
        Else
            ' CreateSubKey opens the key, or creates it if absent. DeleteValue with False does not
            ' throw when no iCEBar value exists.
            LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").DeleteValue("iCEBar", False)
        End If
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

End Class
