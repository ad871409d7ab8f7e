' Records which menu choice the user made by writing a numeric code to the current user's registry
' and then closing the form. Each click handler follows the same fixed sequence: it sets XTIPO,
' opens or creates the CONREG key, writes the code as VXTIPO, closes the key and closes the form.
' The form shares no state with the rest of the program except the registry value and the public
' fields. If the form is closed without a button, nothing is written and any earlier VXTIPO stays
' in place.
Imports Microsoft.Win32
''' <summary>
''' Menu whose only output is a code written as VXTIPO under
''' HKEY_CURRENT_USER\Software\Valnero\CONFRO2000SIC and kept in XTIPO. Codes in use are 1, 4, 5,
''' 6, 7, 8, 9, 11, 31 and 32, so a new button needs a code not already taken.
''' </summary>
Public Class FRMCONFRO

    Public K_MICREG As RegistryKey 'CHAVE de registros
    Public K_CONREG As RegistryKey 'CHAVE de registros

    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' Every handler opens this path under HKEY_CURRENT_USER, so changing it moves where all codes
    ''' are written.
    ''' </summary>
    Public CONREG As String = "Software\Valnero\CONFRO2000SIC"
    Public XIDEV As String
    Public XNSERIE As String
    Public XNCG As String
    ''' <summary>
    ''' Each handler sets this before the registry write, so the field and the stored value match
    ''' once a handler returns.
    ''' </summary>
    Public XTIPO As Integer

    Private Sub FRMCONFRO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer caption gets the INFORMAFW suffix appended, so a caption "Menu" becomes
        ' "Menu * (FW80)".
        Me.Text = Me.Text + INFORMAFW()
    End Sub

    Private Sub BTCONFRO_Click(sender As Object, e As EventArgs) Handles BTCONFRO1.Click
        XTIPO = 1

        ' CreateSubKey opens the key if it exists or creates it, along with any missing parent
        ' keys. ReadWriteSubTree makes the returned key writable, which SetValue needs.
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' DWord stores the Integer as a 32-bit value. It overwrites any previous VXTIPO, so only
        ' the latest click is kept.
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        ' This releases the registry handle before the form closes. The K_CONREG field still
        ' refers to the closed key afterwards.
        K_CONREG.Close()

        ' The form closes only after the write has finished, so the value is already stored when
        ' the menu goes away.
        Close()
    End Sub

    Private Sub BTCONFRO1B_Click(sender As Object, e As EventArgs)
        XTIPO = 2

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTCONFRO11_Click(sender As Object, e As EventArgs) Handles BTCONFRO11.Click
        XTIPO = 11

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTCONFRO1BX_Click(sender As Object, e As EventArgs)
        XTIPO = 12

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTCONFRO31_Click(sender As Object, e As EventArgs) Handles BTCONFRO31.Click
        XTIPO = 31

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTCONFRO4_Click(sender As Object, e As EventArgs) Handles BTCONFRO4.Click
        XTIPO = 4

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTCONFRO5_Click(sender As Object, e As EventArgs) Handles BTCONFRO5.Click
        XTIPO = 5

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub BTCONFRO6_Click(sender As Object, e As EventArgs) Handles BTCONFRO6.Click
        XTIPO = 6

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BRVIDEOAULA_Click(sender As Object, e As EventArgs) Handles BRVIDEOAULA.Click
        XTIPO = 8

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        ' Code 9 is written through the same steps as the other choices, so this button also
        ' leaves a value in VXTIPO.
        XTIPO = 9

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub
    ''' <summary>
    ''' Returns a fixed suffix that is used only by the Load handler.
    ''' </summary>
    Public Function INFORMAFW() As String
        INFORMAFW = " * (FW80)"
    End Function


    Private Sub BTCONFRO32_Click(sender As Object, e As EventArgs) Handles BTCONFRO32.Click
        XTIPO = 32

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' Writes code 7 using the same open, write, close sequence as the other handlers.
        XTIPO = 7

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Close()
    End Sub
End Class
