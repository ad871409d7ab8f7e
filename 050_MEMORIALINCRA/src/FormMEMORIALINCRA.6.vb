' Stores and restores the form's memorial data in the current user's registry key named by MEMREG.
' CMDSAIR_Click closes the form: when FLAGOK is set it calls GR_VAR_REGX, and otherwise it writes
' only VXTIPO. LE_VAR_REGXI reads the key back in a fixed order: file paths, the header text boxes
' and combo boxes, the per-vertex arrays, the datum and decimal settings, the professional
' registration and the area totals. Vertex data is read in one of two layouts, chosen by the X00
' marker. Option Compare Text makes every string comparison below case-insensitive, including the
' X00 check and the registration prefixes.
Option Compare Text

Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports System.Windows.Forms
Imports Microsoft.Win32

Imports Line = Teigha.DatabaseServices.Line
Imports Arc = Teigha.DatabaseServices.Arc
Imports Circle = Teigha.DatabaseServices.Circle
Imports Ellipse = Teigha.DatabaseServices.Ellipse
Imports LWPolyline = Teigha.DatabaseServices.Polyline
Imports Spline = Teigha.DatabaseServices.Spline
Imports Point = Teigha.DatabaseServices.DBPoint
Imports System.IO
Imports System.Web
Imports System.Net.WebRequestMethods
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.Core
Imports Color = Teigha.Colors.Color
Imports BrxColor = Bricscad.Colors

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zeroes XTIPO first, so both branches see it as zero before the form is closed by FECHARFORM.
    ''' </summary>
    Private Sub CMDSAIR_Click(eventSender As System.Object, eventArgs As System.EventArgs) _
        Handles CMDSAIR.Click
        XTIPO = 0
        If FLAGOK = True Then
            GR_VAR_REGX()
        Else
            ' On this branch only VXTIPO is written, as a DWord; every other value already in the
            ' key is left as it was.
            K_MEMREG = Registry.CurrentUser.CreateSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MEMREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
            K_MEMREG.Close()
        End If
        FECHARFORM()
    End Sub

    ''' <summary>
    ''' Fills the form controls and the shared X-variables and vertex arrays from MEMREG, then
    ''' closes the key. Missing string values become empty strings through the GetValue defaults.
    ''' </summary>
    Private Sub LE_VAR_REGXI()
        ' CreateSubKey opens MEMREG, or creates it empty on a first run, as GR_VAR_REGX does.
        K_MEMREG = Registry.CurrentUser.CreateSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' No default is passed here, unlike the string values below, so a missing VXTIPO gives
        ' Nothing.
        XTIPO = K_MEMREG.GetValue("VXTIPO")
        XARQM = K_MEMREG.GetValue("VXARQM", "").ToString
        XDRV = K_MEMREG.GetValue("VXDRV", "").ToString
        XDRVT = K_MEMREG.GetValue("VXDRVT", "").ToString
        XARQRTF = K_MEMREG.GetValue("VXARQRTF", "").ToString
        XARQTXT = K_MEMREG.GetValue("VXARQTXT", "").ToString

        ' A remembered path whose file no longer exists is cleared to an empty string.
        If System.IO.File.Exists(XARQM) = False Then XARQM = ""

        TXTCODIGO.Text = K_MEMREG.GetValue("X01", "").ToString
        TXTIMOVEL.Text = K_MEMREG.GetValue("X02", "").ToString
        TXTPROPRIETARIO.Text = K_MEMREG.GetValue("X03", "").ToString
        TXTMUNICIPIO.Text = K_MEMREG.GetValue("X04", "").ToString
        TXTESTADO.Text = K_MEMREG.GetValue("X05", "").ToString
        TXTCOMARCA.Text = K_MEMREG.GetValue("X06", "").ToString
        TXTMATRICULA.Text = K_MEMREG.GetValue("X07", "").ToString
        TXTCERTIFICA.Text = K_MEMREG.GetValue("X08", "").ToString
        TXTCPFCNPJ.Text = K_MEMREG.GetValue("X09", "").ToString

        ' X10, X16 and X75 to X80 are set to the constant "X" rather than read from the key.
        X10 = "X"
        ' The defaults 45, 2500 and A1 apply only when the value is missing, not when it is stored
        ' empty.
        ComboBox4.Text = K_MEMREG.GetValue("X11", "45").ToString
        ComboBox5.Text = K_MEMREG.GetValue("X12", "2500").ToString
        ComboBox6.Text = K_MEMREG.GetValue("X13", "A1").ToString
        VSXNFONTE = K_MEMREG.GetValue("VSXNFONTE", "Arial").ToString
        ' The GetValue default covers only a missing value, so an empty stored font name also
        ' falls back to Arial.
        If VSXNFONTE = "" Then VSXNFONTE = "Arial"
        ComboBox8.Text = VSXNFONTE
        X14 = K_MEMREG.GetValue("X14", "M").ToString
        ComboBox3.Text = K_MEMREG.GetValue("X15", "S").ToString

        ' A missing X14 becomes "M" through its default. Only an empty stored value selects the
        ' first entry of XLPONTO.
        If X14 = "" Then
            ComboBox1.Text = XLPONTO(0)
        Else
            ComboBox1.Text = X14
        End If

        X16 = "X"
        TXTCNS.Text = K_MEMREG.GetValue("X17", "").ToString
        TXTCINCRA.Text = K_MEMREG.GetValue("X18", "").ToString

        XSGL = K_MEMREG.GetValue("X19", 1)
        ' X19 defaults to 1. Only the values 1 and 2 check a radio button, and any other value
        ' leaves both buttons unchanged.
        If XSGL = 1 Then
            RB1.Checked = True
        End If
        If XSGL = 2 Then
            RB2.Checked = True
        End If
        XNPT = K_MEMREG.GetValue("X20", 0)
        X00 = K_MEMREG.GetValue("X00", "").ToString

        If XNPT > 0 And X00 = "*" Then
            For I = 0 To XNPT - 1
                ' With more than 500 points, each 1-based vertex number is echoed to the command
                ' line as progress.
                If XNPT > 500 Then ed.WriteMessage(vbCrLf & I + 1)
                Dim c As String = K_MEMREG.GetValue("X20" & I, "").ToString
                Dim w() As String = c.Split(CChar(";"))
                X21 = w(0)
                X22 = w(1)
                X23 = w(2)
                X23A = w(3)
                X23B = w(4)
                X24 = w(5)
                X25 = w(6)
                X26 = w(7)
                X27 = w(8)
                X28 = w(9)
                X29 = w(10)
                X30 = w(11)
                X31 = w(12)
                X32 = w(13)
                X33 = w(14)
                X34 = w(15)
                X35 = w(16)
                X36 = w(17)
                X37 = w(18)
                X38 = w(19)
                X39 = w(20)
                X40 = w(21)
                X41 = w(22)
                X42 = w(23)
                X43 = w(24)
                X44 = w(25)
                X45 = w(26)
                X46 = w(27)
                X47 = w(28)
                X48 = w(29)
                X49 = w(30)
                X50 = w(31)
                XVERTICE(I) = X21
                XPONTO(I) = X22
                XDISTANCIA(I) = X23
                XRAIO(I) = X23A
                XCOMP(I) = X23B
                XAZIMUTE(I) = X24
                XCOORDX(I) = X25
                XCOORDY(I) = X26
                ' The azimuth just copied from the stored field is replaced by FAZMT(I). This runs
                ' after XCOORDX and XCOORDY for this index are set.
                XAZIMUTE(I) = FAZMT(I)
                XSITUACAO(I) = X27
                XCONFRONTA(I) = X28
                XFESCALA(I) = X29
                XLATITUDE(I) = X30
                XLONGITUDE(I) = X31
                XLATDEC(I) = X32
                XLONDEC(I) = X33
                XCOORDZ(I) = X34
                XSGX(I) = X35
                XSGY(I) = X36
                XSGZ(I) = X37
                XDADOSPDF(I) = X38
                XHANDLE(I) = X39
                XCOORDTLX(I) = X40
                XCOORDTLY(I) = X41
                XCOORDTLZ(I) = X42
                XDISTUTM(I) = X43
                XDISTTL(I) = X44
                XAZMUTM(I) = X45
                XAZMTL(I) = X46
                XMETPOS(I) = X47
                XTIPLIM(I) = X48
                XCNS(I) = X49
                XMATR(I) = X50
            Next
        End If
        ' Unpacked layout: each field has its own value, named with the field prefix followed by
        ' the index. For vertex 3 the distance is read from "X233" and the radius from "X23A3". A
        ' missing field reads as an empty string.
        If XNPT > 0 And X00 <> "*" Then
            For I = 0 To XNPT - 1
                XVERTICE(I) = K_MEMREG.GetValue("X21" & I, "").ToString
                XPONTO(I) = K_MEMREG.GetValue("X22" & I, "").ToString
                XDISTANCIA(I) = K_MEMREG.GetValue("X23" & I, "").ToString
                XRAIO(I) = K_MEMREG.GetValue("X23A" & I, "").ToString
                XCOMP(I) = K_MEMREG.GetValue("X23B" & I, "").ToString
                XAZIMUTE(I) = K_MEMREG.GetValue("X24" & I, "").ToString
                XCOORDX(I) = K_MEMREG.GetValue("X25" & I, "").ToString
                XCOORDY(I) = K_MEMREG.GetValue("X26" & I, "").ToString
                XAZIMUTE(I) = FAZMT(I)
                XSITUACAO(I) = K_MEMREG.GetValue("X27" & I, "").ToString
                XCONFRONTA(I) = K_MEMREG.GetValue("X28" & I, "").ToString
                XFESCALA(I) = K_MEMREG.GetValue("X29" & I, "").ToString
                XLATITUDE(I) = K_MEMREG.GetValue("X30" & I, "").ToString
                XLONGITUDE(I) = K_MEMREG.GetValue("X31" & I, "").ToString
                XLATDEC(I) = K_MEMREG.GetValue("X32" & I, "").ToString
                XLONDEC(I) = K_MEMREG.GetValue("X33" & I, "").ToString
                XCOORDZ(I) = K_MEMREG.GetValue("X34" & I, "").ToString
                XSGX(I) = K_MEMREG.GetValue("X35" & I, "").ToString
                XSGY(I) = K_MEMREG.GetValue("X36" & I, "").ToString
                XSGZ(I) = K_MEMREG.GetValue("X37" & I, "").ToString
                XDADOSPDF(I) = K_MEMREG.GetValue("X38" & I, "").ToString
                XHANDLE(I) = K_MEMREG.GetValue("X39" & I, "").ToString
                XCOORDTLX(I) = K_MEMREG.GetValue("X40" & I, "").ToString
                XCOORDTLY(I) = K_MEMREG.GetValue("X41" & I, "").ToString
                XCOORDTLZ(I) = K_MEMREG.GetValue("X42" & I, "").ToString
                XDISTUTM(I) = K_MEMREG.GetValue("X43" & I, "").ToString
                XDISTTL(I) = K_MEMREG.GetValue("X44" & I, "").ToString
                XAZMUTM(I) = K_MEMREG.GetValue("X45" & I, "").ToString
                XAZMTL(I) = K_MEMREG.GetValue("X46" & I, "").ToString
                XMETPOS(I) = K_MEMREG.GetValue("X47" & I, "").ToString
                XTIPLIM(I) = K_MEMREG.GetValue("X48" & I, "").ToString
                XCNS(I) = K_MEMREG.GetValue("X49" & I, "").ToString
                XMATR(I) = K_MEMREG.GetValue("X50" & I, "").ToString
            Next
        End If
        ' Any exception from refreshing the point list is swallowed, so the settings that follow
        ' are still loaded.
        Try
            LBPONTOS_ATUALIZA()
        Catch
        End Try
        XPONTO1 = K_MEMREG.GetValue("X51", "").ToString
        XLONGIT = K_MEMREG.GetValue("X52", "").ToString
        XLATITU = K_MEMREG.GetValue("X53", "").ToString
        XFATORK = K_MEMREG.GetValue("X54", "").ToString
        XCONVER = K_MEMREG.GetValue("X55", "").ToString
        XDATUM = K_MEMREG.GetValue("X56", "").ToString
        ' IDATUM defaults to 3. XDATUM is then overwritten by XLDATUM(IDATUM), so the X56 string
        ' read just above does not survive.
        IDATUM = K_MEMREG.GetValue("X57", 3)
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        XFLAGC = K_MEMREG.GetValue("X58", "").ToString
        XFLAGV = K_MEMREG.GetValue("X59", "").ToString
        XFLAGIMP = K_MEMREG.GetValue("X60", "").ToString

        ' When these values are missing they default to 0, 2, 2, 3 and 2, and they are shown in
        ' ComboBox11 to ComboBox15.
        NCDA = K_MEMREG.GetValue("X61", 0)
        NCDD = K_MEMREG.GetValue("X62", 2)
        NCDC = K_MEMREG.GetValue("X63", 2)
        NCDG = K_MEMREG.GetValue("X64", 3)
        NCDS = K_MEMREG.GetValue("X65", 2)

        ComboBox11.Text = NCDA
        ComboBox12.Text = NCDD
        ComboBox13.Text = NCDC
        ComboBox14.Text = NCDG
        ComboBox15.Text = NCDS

        TXTRESPONSAVEL.Text = K_MEMREG.GetValue("X71", "").ToString
        TXTTITULO.Text = K_MEMREG.GetValue("X72", "").ToString
        X73 = K_MEMREG.GetValue("X73", "").ToString
        ' X73 holds a council prefix followed by the registration number. CFTA must be tested
        ' before CFT because CFT is also a prefix of it. For example, "CFTA12345" sets ComboBox2
        ' to "CFTA" and TXTCREA to "12345". A value with no known prefix goes whole into TXTCREA,
        ' and CREA is selected.
        If Mid(X73, 1, 4) = "CFTA" Then
            TXTCREA.Text = Mid(X73, 5)
            ComboBox2.Text = Mid(X73, 1, 4)
        ElseIf Mid(X73, 1, 3) = "CFT" Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf Mid(X73, 1, 3) = "CRT" Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf Mid(X73, 1, 3) = "CAU" Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf Mid(X73, 1, 3) = "RRT" Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        Else
            TXTCREA.Text = X73
            ComboBox2.Text = "CREA"
        End If

        TXTART.Text = K_MEMREG.GetValue("X74", "").ToString

        X75 = "X"
        X76 = "X"
        X77 = "X"
        X78 = "X"
        X79 = "X"
        X80 = "X"
        ' The date, the areas and the perimeters are kept as the stored strings, with no parsing.
        XDATA = K_MEMREG.GetValue("X81", "").ToString
        XAREAM2 = K_MEMREG.GetValue("X82", "").ToString
        XAREAHA = K_MEMREG.GetValue("X83", "").ToString
        XPERIMETRO = K_MEMREG.GetValue("X84", "").ToString
        XAREALOCM2 = K_MEMREG.GetValue("X85", "").ToString
        XAREALOCHA = K_MEMREG.GetValue("X86", "").ToString
        XPERILOCAL = K_MEMREG.GetValue("X87", "").ToString

        ' The key stays open from the start of the method until here, because every read above
        ' goes through it.
        K_MEMREG.Close()
    End Sub
End Class
