' Presents a set of buttons. Each click records one integer choice code and dismisses the form.
' Every wired handler follows the same sequence: set XTIPO, open or create the per-user key at
' CONREG with read-write access, store XTIPO as the DWORD value VXTIPO, close the key, then close
' the form. The registry value is what carries the choice beyond this form, so code reading it
' afterwards sees the code of the last button pressed.
Imports Microsoft.Win32

Public Class FRMCONFRO
    Public K_MICREG As RegistryKey
    ''' <summary>
    ''' Each handler opens this handle anew and closes it before the form closes, so it is not held
    ''' open between clicks.
    ''' </summary>
    Public K_CONREG As RegistryKey
    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' Used as a path under HKEY_CURRENT_USER, so the stored choice is kept separately for each
    ''' Windows user.
    ''' </summary>
    Public CONREG As String = "Software\Valnero\CONFRO2000SIG"
    Public XIDEV, XNSERIE, XNCG As String
    ''' <summary>
    ''' Holds the code of the button just pressed; it is an Integer, so it fits the 32-bit DWORD it
    ''' is written as.
    ''' </summary>
    Public XTIPO As Integer

    Private Sub FRMCONFRO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Return
    End Sub
    Private Sub BTCONFRO1_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO1.Click
        XTIPO = 1
        ' CreateSubKey opens the key if it exists and otherwise creates it along with any missing
        ' parents, so this also succeeds the first time it runs for a user.
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' SetValue replaces any earlier VXTIPO, so only the latest choice survives; the DWord kind
        ' stores a 32-bit number rather than text.
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        ' Closing the key flushes the change and releases the handle before the form goes away.
        K_CONREG.Close()
        ' The value is already stored at this point, so code that runs once the form has closed
        ' can read it.
        Me.Close()
        Return
    End Sub
    Private Sub BTCONFRO11_Click_1(sender As System.Object, e As System.EventArgs) Handles BTCONFRO11.Click
        XTIPO = 11
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO2_Click(sender As System.Object, e As System.EventArgs)
        XTIPO = 2
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO12_Click(sender As System.Object, e As System.EventArgs)
        XTIPO = 12
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO31_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO31.Click
        XTIPO = 31
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO4_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO4.Click
        XTIPO = 4
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO5_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO5.Click
        XTIPO = 5
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO6_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO6.Click
        XTIPO = 6
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the other buttons, with code 8.
    ''' </summary>
    Private Sub BRVIDEOAULA_Click(sender As System.Object, e As System.EventArgs) Handles BRVIDEOAULA.Click
        XTIPO = 8
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' This button also stores a code, 9, before closing, so any earlier VXTIPO is overwritten.
    ''' </summary>
    Private Sub BTSAIR_Click(sender As System.Object, e As System.EventArgs) Handles BTSAIR.Click
        XTIPO = 9
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' For example, if an earlier run stored 4, pressing this button changes VXTIPO to 32.
    ''' </summary>
    Private Sub BTCONFRO32_Click(sender As Object, e As EventArgs) Handles BTCONFRO32.Click
        XTIPO = 32
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO22_Click(sender As System.Object, e As System.EventArgs) Handles BTCONFRO22.Click
        XTIPO = 22
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    Private Sub BTCONFRO23_Click_1(sender As System.Object, e As System.EventArgs) Handles BTCONFRO23.Click
        XTIPO = 23
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Code 21 differs from the code of every other handler here, so the stored number alone shows
    ''' which button was pressed.
    ''' </summary>
    Private Sub BTCONFRO21_Click_1(sender As System.Object, e As System.EventArgs) Handles BTCONFRO21.Click
        XTIPO = 21
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
        Return
    End Sub

End Class
