' The form records which task the user picked as a single integer in the current user's registry.
' On load, INFORMAFW's fixed suffix is appended to the window title. Each wired click handler
' follows the same order: set XTIPO, open or create the CONREG key through the shared K_CONREG
' field, write XTIPO as the DWORD value VXTIPO, close the key, then close the form. Writing before
' Me.Close means the choice is saved before the window goes away. The shared fields are
' overwritten on every click, so only the last button pressed counts.
Imports Microsoft.Win32

''' <summary>
''' Menu window whose only output is the code of the chosen task. Each wired button writes a fixed
''' code to HKCU\Software\Valnero\CONFRO2000SIG value VXTIPO and closes the form. Closing the
''' window any other way writes nothing, so VXTIPO keeps whatever value it held before.
''' </summary>
Public Class FRMCONFRO
    ''' <summary>
    ''' K_CONREG is open only inside a click handler, between CreateSubKey and Close.
    ''' </summary>
    Public K_MICREG As RegistryKey
    Public K_CONREG As RegistryKey
    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' The path is relative to HKEY_CURRENT_USER, and CreateSubKey creates any missing parent keys
    ''' along it, so the first run needs no setup.
    ''' </summary>
    Public CONREG As String = "Software\Valnero\CONFRO2000SIG"

    Public XIDEV As String
    Public XNSERIE As String
    Public XNCG As String
    ''' <summary>
    ''' XTIPO holds the same code that was written to VXTIPO, and it is public, so code holding this
    ''' form can read it after the form closes.
    ''' </summary>
    Public XTIPO As Integer

    Private Sub FRMCONFRO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The suffix is appended to whatever title the designer set, so a title "X" becomes "X *
        ' (FW80)".
        Me.Text = Me.Text + INFORMAFW()
    End Sub

    Private Sub BTCONFRO1_Click(sender As Object, e As EventArgs) Handles BTCONFRO1.Click
        XTIPO = 1
        ' CreateSubKey opens the key if it exists and creates it otherwise, and ReadWriteSubTree
        ' is what permits the SetValue below. If this throws, the handler stops here and the form
        ' stays open.
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' The Integer is stored as a 32-bit DWORD and replaces any earlier VXTIPO, so pressing
        ' this button writes 1 no matter what was stored before.
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        ' The key is closed before the form so its handle is released now rather than left to
        ' garbage collection.
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO11_Click_1(sender As Object, e As EventArgs) Handles BTCONFRO11.Click
        ' This handler differs from the others only in the code it writes, here 11.
        XTIPO = 11

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO2_Click(sender As Object, e As EventArgs)
        XTIPO = 2
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO12_Click(sender As Object, e As EventArgs)
        XTIPO = 12
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO31_Click(sender As Object, e As EventArgs) Handles BTCONFRO31.Click
        XTIPO = 31
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO4_Click(sender As Object, e As EventArgs) Handles BTCONFRO4.Click
        XTIPO = 4
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO5_Click(sender As Object, e As EventArgs) Handles BTCONFRO5.Click
        XTIPO = 5
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO6_Click(sender As Object, e As EventArgs) Handles BTCONFRO6.Click
        XTIPO = 6
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BRVIDEOAULA_Click(sender As Object, e As EventArgs) Handles BRVIDEOAULA.Click
        ' The buttons are told apart only by their numbers, and these numbers are not contiguous,
        ' so this button writes 8 even though no handler writes 7.
        XTIPO = 8
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        ' BTSAIR still writes a code, 9, so leaving by this button also changes VXTIPO, unlike
        ' closing the window directly.
        XTIPO = 9
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO21_Click(sender As Object, e As EventArgs)
        XTIPO = 21
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO22_Click(sender As Object, e As EventArgs)
        XTIPO = 22
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Function INFORMAFW() As String
        ' The function always returns this constant text, which Load appends to the title.
        INFORMAFW = " * (FW80)"
        Exit Function
    End Function

    Private Sub BTCONFRO32_Click(sender As Object, e As EventArgs) Handles BTCONFRO32.Click

        XTIPO = 32
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()

    End Sub

    ''' <summary>
    ''' This is the handler actually attached to BTCONFRO21.Click, and it writes 21.
    ''' </summary>
    Private Sub BTCONFRO21_Click_2(sender As Object, e As EventArgs) Handles BTCONFRO21.Click

        XTIPO = 21
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    Private Sub BTCONFRO22_Click_1(sender As Object, e As EventArgs) Handles BTCONFRO22.Click

        XTIPO = 22
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler writes 23, a code that no other handler in the form writes.
    ''' </summary>
    Private Sub BTCONFRO23_Click(sender As Object, e As EventArgs) Handles BTCONFRO23.Click

        XTIPO = 23
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()
        Me.Close()
    End Sub
End Class
