' Shows a set of buttons, each tied to one integer code, and stores the chosen code in the current
' user's registry so it outlasts the window. Each click handler takes the same three steps. It
' sets XTIPO, opens or creates the CONREG key and writes XTIPO there as the DWORD value VXTIPO,
' then closes the form. No handler reads the registry. The only state the handlers share is the
' fields XTIPO and K_CONREG, which each click overwrites.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCad.EditorInput
Imports Autodesk.AutoCad.GraphicsInterface
Imports Autodesk.AutoCAD.Colors
Imports Microsoft.Win32


''' <summary>
''' Selection window. Every wired button writes one fixed code to VXTIPO under
''' HKEY_CURRENT_USER\Software\Valnero\CONFRO2000SIC and then closes the form. Closing with the
''' title-bar button writes nothing, so VXTIPO keeps whatever code an earlier choice left.
''' </summary>
Public Class FRMCONFRO

    Public K_MICREG, K_CONREG As RegistryKey
    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' The path is relative to HKEY_CURRENT_USER. Every handler opens this same key, so all codes
    ''' go into the single value VXTIPO and the last click wins.
    ''' </summary>
    Public CONREG As String = "Software\Valnero\CONFRO2000SIC"
    Public XIDEV, XNSERIE, XNCG As String
    ''' <summary>
    ''' Public, so it still holds the last code a handler set after the form closes, the same number
    ''' that was written to VXTIPO.
    ''' </summary>
    Public XTIPO As Integer


    ''' <summary>
    ''' Empty, so showing the form reads no earlier choice and presets nothing.
    ''' </summary>
    Private Sub FRMCONFRO_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    Private Sub BTCONFRO_Click(sender As Object, e As EventArgs) Handles BTCONFRO1.Click


        XTIPO = 1


        ' CreateSubKey opens the key if it exists, and otherwise creates it along with any missing
        ' parent keys. If it throws, Me.Close below is not reached and the form stays open.
        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' Stored as REG_DWORD, so a reader must fetch it as an integer. For example, a click on
        ' BTCONFRO32 stores 32, which the registry editor shows as 0x20.
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        ' Releases the key handle before the form closes, but the field still refers to the closed
        ' key afterwards.
        K_CONREG.Close()

        ' Runs only after the write has finished, so by the time the form is gone the registry
        ' already holds the new code.
        Me.Close()


    End Sub

    Private Sub BTCONFRO1B_Click(sender As Object, e As EventArgs)


        XTIPO = 2


        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()


    End Sub

    Private Sub BTCONFRO11_Click(sender As Object, e As EventArgs) Handles BTCONFRO11.Click


        XTIPO = 11


        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()


    End Sub

    Private Sub BTCONFRO1BX_Click(sender As Object, e As EventArgs)


        XTIPO = 12


        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()


    End Sub

    Private Sub BTCONFRO31_Click(sender As Object, e As EventArgs) Handles BTCONFRO31.Click

        ' The wired codes are 1, 4 through 9, 11, 31 and 32, so the stored value is not a dense
        ' index starting at zero.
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

    Private Sub BTCONFRO32_Click(sender As Object, e As EventArgs) Handles BTCONFRO32.Click

        XTIPO = 32

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()


    End Sub


    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click


        XTIPO = 7

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()

    End Sub

    Private Sub BRVIDEOAULA_Click(sender As Object, e As EventArgs) Handles BRVIDEOAULA.Click

        XTIPO = 8

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Takes the same path as the other buttons and writes 9, so leaving through this button still
    ''' changes VXTIPO, unlike closing with the title-bar button.
    ''' </summary>
    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click


        XTIPO = 9

        K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_CONREG.Close()

        Me.Close()


    End Sub
End Class
