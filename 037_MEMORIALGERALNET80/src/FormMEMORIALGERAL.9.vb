' Saves the form's whole working state under a current-user registry key so it can be restored
' later. The header text boxes, combo selections and settings go in as strings, and counts and
' type codes as DWORDs. Each of the XNPT points is written under names that end in its index. For
' some VIXTIPO codes, each point's latitude, longitude and scale factor are computed from its X/Y
' coordinates instead of being copied from the stored arrays. The key is opened for writing,
' filled in one pass and closed at the end.
Imports Microsoft.Win32

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

#Region "REGISTRO"
    Public Sub SUB_MEMORIAL_GR_VAR()
        ' OpenSubKey does not create the key, so the key named by MGEREG must already exist under
        ' HKEY_CURRENT_USER before this runs.
        K_MGEREG = Registry.CurrentUser.OpenSubKey(MGEREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MGEREG.SetValue("VSXUSERR3", TXT11.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXMEARQ", VSXMEARQ, RegistryValueKind.String)
        K_MGEREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSXNFONTE", ComboBox12.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXIMOVEL", TXT02.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXPROPRIETARIO", TXT03.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXMUNICIPIO", TXT04.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXESTADO", TXT05.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX06", TXT06.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX07", TXT07.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX08", TXT08.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX09", TXT09.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX10", TXT10.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXMERIDIANO", XMC, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXHEMISFERIO", ComboBox3.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXESCALA", ComboBox5.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXFORMATO", ComboBox6.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXMODMEM", ComboBox10.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXRESPONSAVEL", TXTRESPONSAVEL.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXTITULO", TXTTITULO.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXCREA", TXTCREA.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX74", TXT74.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX15", TXT15.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX16", TXT16.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX17", TXT17.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX18", TXT18.Text, RegistryValueKind.String)
        ' The point count is written first and tells a reader how many indexed entries to load.
        ' Entries from an earlier save with an index at or above XNPT are left in place, so
        ' readers must go by this count.
        K_MGEREG.SetValue("VSXNPT", XNPT, RegistryValueKind.DWord)
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                K_MGEREG.SetValue("VSXVERTICE" & I, XVERTICE(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXPONTO" & I, XPONTO(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXDISTANCIA" & I, XDISTANCIA(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXRAIO" & I, XRAIO(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXCOMP" & I, XCOMP(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXAZIMUTE" & I, XAZIMUTE(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXCOORDX" & I, XCOORDX(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXCOORDY" & I, XCOORDY(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXSITUACAO" & I, XSITUACAO(I), RegistryValueKind.String)
                K_MGEREG.SetValue("VSXCONFRONTA" & I, XCONFRONTA(I), RegistryValueKind.String)
                ' Only for type codes 4, 51, 52 and 6 are the geographic values recomputed. Every
                ' other code saves the XFESCALA, XLATITUDE, XLONGITUDE, XLATDEC and XLONDEC arrays
                ' unchanged.
                If VIXTIPO = 4 Or VIXTIPO = 51 Or VIXTIPO = 52 Or VIXTIPO = 6 Then
                    ' VUTMX and VUTMY are shared fields that feed the conversion calls. They must
                    ' be set before those calls, and after the loop they hold the last point's
                    ' coordinates.
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTEUTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' These writes read VFATORESCALA, VLA, VLO, VLAD and VLOD as the two preceding
                    ' calls leave them for the current point.
                    K_MGEREG.SetValue("VSXFESCALA" & I, VFATORESCALA, RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLATITUDE" & I, VLA, RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLONGITUDE" & I, VLO, RegistryValueKind.String)
                    ' The decimal latitude and longitude are formatted through CONVNUMMIL with
                    ' NCDG. NCDG is also saved as VSXNCDG below.
                    K_MGEREG.SetValue("VSXLATDEC" & I, CONVNUMMIL(VLAD, NCDG), RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLONDEC" & I, CONVNUMMIL(VLOD, NCDG), RegistryValueKind.String)
                Else
                    K_MGEREG.SetValue("VSXFESCALA" & I, XFESCALA(I), RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLATITUDE" & I, XLATITUDE(I), RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLONGITUDE" & I, XLONGITUDE(I), RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLATDEC" & I, XLATDEC(I), RegistryValueKind.String)
                    K_MGEREG.SetValue("VSXLONDEC" & I, XLONDEC(I), RegistryValueKind.String)
                End If
                K_MGEREG.SetValue("VSXCOORDZ" & I, XCOORDZ(I), RegistryValueKind.String)
            Next I
            ' Runs once after every point has been written and before the area and perimeter
            ' totals are stored. When XNPT is zero it is skipped, and the totals are written as
            ' they already stand.
            SUB_PERIMETRO()
        End If
        K_MGEREG.SetValue("VSXDATA", XDATA, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXAREAM2", XAREAM2, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXAREAHA", XAREAHA, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXPERIMETRO", XPERIMETRO, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXPONTOX", XPONTOX, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXLONGIT", XLONGIT, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXLATITU", XLATITU, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXFATORK", XFATORK, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXCONVER", XCONVER, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXDATUM", XDATUM, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXIDATUM", IDATUM, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSXFLAGC", XFLAGC, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXFLAGV", XFLAGV, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXNCDA", NCDA, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSXNCDD", NCDD, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSXNCDC", NCDC, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSXNCDG", NCDG, RegistryValueKind.DWord)
        K_MGEREG.SetValue("VSX81", TXT81.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX82", TXT82.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX83", TXT83.Text, RegistryValueKind.String)
        K_MGEREG.SetValue("VSX84", TXT84.Text, RegistryValueKind.String)
        ' Closing releases the key handle that was opened at the top of this method.
        K_MGEREG.Close()
    End Sub
#End Region
End Class
