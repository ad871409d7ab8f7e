' Stores which menu option the user picked as a small integer code in the current user's registry,
' then closes the window so the calling code can read that choice back. Every handler wired to a
' click runs the same fixed sequence: set XTIPO, open or create the CONREG key, write XTIPO as a
' DWORD, close the key, then close the form. The registry write comes before Close, so the value
' is stored by the time the form goes away. XTIPO also keeps the same code as a public field on
' this instance.
Imports Microsoft.Win32

''' <summary>
''' Menu window. Each button writes its code as the DWORD value VXTIPO under
''' HKEY_CURRENT_USER\Software\Valnero\CONFRO2000SIG and then closes the form. Closing by the title
''' bar writes nothing, so VXTIPO keeps its earlier value.
''' </summary>
Public Class FRMCONFRO
    Inherits System.Windows.Forms.Form

    Public K_MICREG As RegistryKey
    Public K_CONREG As RegistryKey
    Public MICREG As String = "Software\Valnero"
    Public CONREG As String = "Software\Valnero\CONFRO2000SIG"

    Public XIDEV As String
    Public XNSERIE As String
    Public XNCG As String
    ''' <summary>
    ''' Set just before the registry write, so the field and the stored value always match. The
    ''' handlers here set 1 through 6, 8, 9, 11, 12, 21 and 22; none sets 7 or 10.
    ''' </summary>
    Public XTIPO As Integer

    Private Sub FRMCONFRO_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub BTCONFRO1_Click(sender As Object, e As EventArgs) Handles BTCONFRO1.Click

        XTIPO = 1

        ' CreateSubKey opens the key if it already exists and otherwise creates it, along with any
        ' missing parent such as the MICREG path, so the first run needs no setup.
        ' ReadWriteSubTree allows the SetValue call that follows.
        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' SetValue overwrites any earlier VXTIPO, so only the latest choice survives.
        ' RegistryValueKind.DWord stores the Integer as a 32-bit value, so choosing this button
        ' leaves 1 in the registry.
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        ' Releases the handle right away; K_CONREG is reassigned on every click and is not kept
        ' open between them.
        K_CONREG.Close()

        ' Runs only after the key is closed, so code waiting on this form finds the new VXTIPO
        ' already written.
        Close()

    End Sub

    Private Sub BTCONFRO11_Click_1(sender As Object, e As EventArgs) Handles BTCONFRO11.Click

        XTIPO = 11

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO2_Click(sender As Object, e As EventArgs)


        XTIPO = 2

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO12_Click(sender As Object, e As EventArgs)

        XTIPO = 12

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO3_Click(sender As Object, e As EventArgs) Handles BTCONFRO3.Click


        XTIPO = 3

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()


    End Sub

    Private Sub BTCONFRO4_Click(sender As Object, e As EventArgs) Handles BTCONFRO4.Click

        XTIPO = 4

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()


        Close()

    End Sub

    Private Sub BTCONFRO5_Click(sender As Object, e As EventArgs) Handles BTCONFRO5.Click

        XTIPO = 5

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO6_Click(sender As Object, e As EventArgs) Handles BTCONFRO6.Click

        XTIPO = 6

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    ''' <summary>
    ''' Stores code 8 through the same open, write and close sequence as the numbered buttons.
    ''' </summary>
    Private Sub BRVIDEOAULA_Click(sender As Object, e As EventArgs) Handles BRVIDEOAULA.Click
        XTIPO = 8

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub


    ''' <summary>
    ''' Writes 9 before closing like the other handlers, so a reader finds 9 here rather than the
    ''' previous choice.
    ''' </summary>
    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        XTIPO = 9

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub


    ''' <summary>
    ''' Codes 21 and 22 follow the same pattern; the stored value is the literal assigned here.
    ''' </summary>
    Private Sub BTCONFRO21_Click(sender As Object, e As EventArgs) Handles BTCONFRO21.Click
        XTIPO = 21

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO22_Click(sender As Object, e As EventArgs) Handles BTCONFRO22.Click
        XTIPO = 22

        K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub
End Class
