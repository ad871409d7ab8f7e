' A settings dialog for generating lot descriptions: it reads the user's saved choices from a
' registry subkey under HKEY_CURRENT_USER, shows them in text boxes, combo boxes, check boxes and
' radio buttons, and writes them all back when a command button is pressed. Each button stores its
' own numeric action code in VIXTIPO, calls SUB_MEMORIALLOTES_GR_VAR to persist that code together
' with every setting, and then closes the form. The output-format radio buttons set RBXXX and
' rebuild the model list in ComboBox2 through SUBRBLISTA. At the end of loading, a snapshot of
' every control's bounds is taken, and the Resize handler scales all controls from that snapshot.
' Option Compare Text makes the "=" string comparisons in this class case-insensitive.
Option Compare Text
Imports System.IO
Imports Microsoft.Win32
Public Class FormMEMORIALLOTES

    ''' <summary>
    ''' Snapshot of each control's original bounds, recursing into containers, with one extra last
    ''' entry that holds the form's own original size; filled by RESIZEFORM and read by the Resize
    ''' handler.
    ''' </summary>
    Private CtrlPos() As ControlPlaces
    Private XARQD As String
    Private VSXESCALA As String
    Private VSXESCLA4 As String
    Private VSXDESCRICAO As String
    Private VSXPROPRIETARIO As String
    Private VSXCPFCNPJ As String
    Private VSXLOCAL As String
    Private VSXUSO As String
    Private VSXMUNICIPIO As String
    Private VSXUF As String
    Private VSXMATRICULA As String
    Private VSXCOMARCA As String
    Private VSXRESPTECNICO As String
    Private VSXTITUTECNICO As String
    Private VSXCREATECNICO As String
    Private VSXCREA As String
    Private VSXDESENHISTA As String
    Private VSXLTAREAM2 As String
    Private VSXLTAREAHA As String
    Private VSXLTDATA As String
    Private VSXMODMEM As String
    Private VSXNFONTE As String
    Private VSXTFONTE As String
    ''' <summary>
    ''' Number of saved quadra names minus one, because names are stored under VSXNOMEQ0 through
    ''' VSXNOMEQ&lt;VSXNQ&gt; inclusive.
    ''' </summary>
    Private VSXNQ As Integer
    Private VSXNOMEQ As String


    ''' <summary>
    ''' Index into XLDATUM for the selected datum, kept in step with ComboBox17.SelectedIndex;
    ''' values outside 0 to 3 would make the XLDATUM lookups throw.
    ''' </summary>
    Dim IDATUM As Integer
    Dim XDATUM As String
    Dim XLDATUM(3) As String
    Dim XLHE(1) As String
    Dim XLMC(7) As String
    Dim XMC As String
    Dim XHE As String
    Dim XLCC(5) As String

    ''' <summary>
    ''' Current output format ("DOC", "RTF", "TXT", "XLS", "DWG" or "CSV"); SUBRBLISTA uses it to
    ''' choose which model list to show.
    ''' </summary>
    Private RBXXX As String
    ''' <summary>
    ''' Selects RBGM1 or RBGM2; only 1 and 2 are ever stored, because any other saved value is read
    ''' back as 1.
    ''' </summary>
    Private VSXIRBGM As Integer

    ''' <summary>
    ''' Settings are read from the registry first, so that VSXESCALA, VSXMODMEM and the other fields
    ''' are set before the combo lists are filled and their Text is assigned from those fields.
    ''' </summary>
    Private Sub FormMEMORIALLOTES_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SUB_MEMORIALLOTES_LE_VAR()

        ' This local hides the class field of the same name, so the path built here is not kept
        ' after Load returns.
        Dim XARQD As String
        XARQD = VSXDRV & "MEMORIALLOTESCAD.VLX"

        ' When MEMORIALLOTESCAD.VLX exists in the VSXDRV folder, the scale, lot, neighbour, video
        ' and A4-scale controls are hidden, and the remaining buttons are moved into one column at
        ' 50-pixel steps from y=30. This runs before RESIZEFORM, so the resize snapshot records
        ' the moved positions.
        If System.IO.File.Exists(XARQD) Then
            Me.Label10.Visible = False
            Me.ComboBox1.Visible = False
            Me.CMDATUESCALA.Visible = False
            Me.CMDIDLOTES1.Visible = False
            Me.CMDCONFRONTANTES.Visible = False
            Me.CMDVIDEO.Visible = False

            Me.Label3.Visible = False
            Me.ComboBox3.Visible = False

            CMDEDITALOTES.Location = New Point(7, 30)
            CMDLOCALIZALOTE.Location = New Point(7, 80)
            CMDCADASTRO.Location = New Point(7, 130)

            Label1.Location = New Point(7, 180)
            ComboBox2.Location = New Point(7, 200)
            CMDMEMORIAL.Location = New Point(7, 240)
            CMDSAIR.Location = New Point(7, 300)
        End If

        ' The scale list is rebuilt here; the Text assignment below can still show a saved scale
        ' that is not in the list, because a ComboBox accepts any text.
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("100")
        Me.ComboBox1.Items.Add("125")
        Me.ComboBox1.Items.Add("200")
        Me.ComboBox1.Items.Add("250")
        Me.ComboBox1.Items.Add("500")
        Me.ComboBox1.Items.Add("750")
        Me.ComboBox1.Items.Add("1000")
        Me.ComboBox1.Items.Add("1250")
        Me.ComboBox1.Items.Add("2000")
        Me.ComboBox1.Items.Add("2500")
        Me.ComboBox1.Items.Add("5000")
        Me.ComboBox1.Text = VSXESCALA

        ' Selects the format radio button from the saved model name and rebuilds the model list.
        ' It must run before the check below, which then decides the A4-scale enabling from the
        ' exact saved name.
        SUBRBXXX()

        ' Comparison with "=" is case-insensitive under Option Compare Text. Only these exact
        ' model names enable the A4 scale box. For example, a saved "MEMO-6C(.CSV-COORD)" leaves
        ' ComboBox3 and Label3 disabled.
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5A(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5B(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5C(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5D(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5E(.DWG-A4)" Or
            VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            Me.ComboBox3.Enabled = True
            Me.Label3.Enabled = True
        Else
            Me.ComboBox3.Enabled = False
            Me.Label3.Enabled = False
        End If
        Me.ComboBox3.Items.Clear()
        Me.ComboBox3.Items.Add("100")
        Me.ComboBox3.Items.Add("125")
        Me.ComboBox3.Items.Add("200")
        Me.ComboBox3.Items.Add("250")
        Me.ComboBox3.Items.Add("500")
        Me.ComboBox3.Items.Add("750")
        Me.ComboBox3.Items.Add("1000")
        Me.ComboBox3.Text = VSXESCLA4

        Me.ComboBox5.Items.Clear()
        Me.ComboBox5.Items.Add("Arial")
        Me.ComboBox5.Items.Add("Cambria")
        Me.ComboBox5.Items.Add("Courier New")
        Me.ComboBox5.Items.Add("Times New Roman")
        Me.ComboBox5.Items.Add("Lucida Sans")
        Me.ComboBox5.Text = VSXNFONTE

        Me.ComboBox6.Items.Clear()
        Me.ComboBox6.Items.Add("8")
        Me.ComboBox6.Items.Add("9")
        Me.ComboBox6.Items.Add("10")
        Me.ComboBox6.Items.Add("11")
        Me.ComboBox6.Items.Add("12")
        Me.ComboBox6.Items.Add("13")
        Me.ComboBox6.Items.Add("14")
        Me.ComboBox6.Text = VSXTFONTE

        XLCC(0) = "CREA"
        XLCC(1) = "CRT"
        XLCC(2) = "CFT"
        XLCC(3) = "CFTA"
        XLCC(4) = "CAU"
        XLCC(5) = "RRT"
        ComboBox7.Items.AddRange(XLCC)
        ' ComboBox7.Text was already set from the saved VSXCREA value during the registry read;
        ' "CREA" is used only when nothing was saved.
        If Me.ComboBox7.Text = "" Then Me.ComboBox7.Text = "CREA"

        'Muda DATUM e meridiano e hemisfério'
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ComboBox17.Items.AddRange(XLDATUM)
        ' The datum text is assigned again here because, when the registry read ran, XLDATUM had
        ' not been filled yet, so that earlier assignment had no name to show.
        ComboBox17.Text = XLDATUM(IDATUM)

        XLMC(0) = "33"
        XLMC(1) = "39"
        XLMC(2) = "45"
        XLMC(3) = "51"
        XLMC(4) = "57"
        XLMC(5) = "63"
        XLMC(6) = "69"
        XLMC(7) = "75"
        ComboBox14.Items.AddRange(XLMC)
        ComboBox14.Text = XMC

        XLHE(0) = "N"
        XLHE(1) = "S"
        ComboBox13.Items.AddRange(XLHE)
        ComboBox13.Text = XHE

        ' Setting TopMost to False keeps the dialog from staying above other windows.
        TopMost = False

        ' The snapshot is taken only after every control is placed and filled, so the Resize
        ' handler scales from these final positions.
        RESIZEFORM()
        ' Appends to the existing caption whatever text INFORMAFW returns.
        Me.Text += INFORMAFW()
    End Sub

    ''' <summary>
    ''' Scales every control in proportion to how far the form has moved from its original size. For
    ''' example, if the form grew from 400 to 600 wide, a control that started at Left 20 and Width
    ''' 100 becomes Left 30 and Width 150.
    ''' </summary>
    Private Sub FormMEMORIALLOTES_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire before RESIZEFORM has filled CtrlPos, such as during form construction;
        ' the UBound error at that point is skipped, and the handler does nothing until the
        ' snapshot exists.
        On Error Resume Next

        Dim ic As Integer
        Dim XFAtorH As Single
        Dim XFatorV As Single

        ' The last CtrlPos entry is the form's original size, so these are the current-to-original
        ' ratios on each axis.
        XFAtorH = Me.Width / CtrlPos(UBound(CtrlPos)).Width
        XFatorV = Me.Height / CtrlPos(UBound(CtrlPos)).Height

        ' Stops one entry before the end so the form entry itself is not treated as a control.
        ' Child controls are positioned relative to their parent, so scaling them by the same
        ' ratios keeps them in proportion inside their container.
        For ic = 0 To UBound(CtrlPos) - 1
            'controles
            With CtrlPos(ic)
                .Contrl.Left = CInt(.Left * XFAtorH)
                .Contrl.Top = CInt(.Top * XFatorV)
                .Contrl.Width = CInt(.Width * XFAtorH)
                .Contrl.Height = CInt(.Height * XFatorV)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Builds CtrlPos: all controls first, in depth-first order, then the form's bounds as the last
    ''' element. The Resize handler relies on the form entry being last.
    ''' </summary>
    Private Sub RESIZEFORM()
        Dim lista As New List(Of ControlPlaces)
        'controles
        COLETA_CONTROLES(Me.Controls, lista)

        'form
        Dim tmpForm As New ControlPlaces
        With tmpForm
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.Width
            .Height = Me.Height
        End With
        lista.Add(tmpForm)

        CtrlPos = lista.ToArray()
    End Sub

    ''' <summary>
    ''' Adds one ControlPlaces entry per control and then recurses into any control that has
    ''' children, so controls inside panels or group boxes are also scaled.
    ''' </summary>
    Private Sub COLETA_CONTROLES(ByVal col As Control.ControlCollection,
                             ByVal lista As List(Of ControlPlaces))

        Dim controle As Control
        For Each controle In col
            'controles
            Dim tmpControl As New ControlPlaces
            With tmpControl
                .Contrl = controle
                .Left = controle.Left
                .Top = controle.Top
                .Width = controle.Width
                .Height = controle.Height
            End With
            lista.Add(tmpControl)

            If controle.Controls.Count > 0 Then
                COLETA_CONTROLES(controle.Controls, lista)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Value type holding a control reference and its original Left, Top, Width and Height. Single
    ''' is used so the scaled values are rounded only once, by CInt, in the Resize handler.
    ''' </summary>
    Private Structure ControlPlaces
        Public Contrl As Control
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
    End Structure

    ''' <summary>
    ''' Infers the output format from substrings of the saved model name. Each check overrides the
    ''' previous one, so the last match in the order DOC, RTF, TXT, XLS, DWG, CSV wins. For example,
    ''' "MEMO-6B(.TXT-COORD)" gives TXT. Contains is case-sensitive, unlike "=" here. If nothing
    ''' matches, RBXXX stays unset.
    ''' </summary>
    Private Sub SUBRBXXX()
        If VSXMODMEM.Contains("DOC") Then
            RBXXX = "DOC"
            RBDOC.Checked = True
        End If
        If VSXMODMEM.Contains("RTF") Then
            RBXXX = "RTF"
            RBRTF.Checked = True
        End If
        If VSXMODMEM.Contains("TXT") Then
            RBXXX = "TXT"
            RBTXT.Checked = True
        End If
        If VSXMODMEM.Contains("XLS") Then
            RBXXX = "XLS"
            RBXLS.Checked = True
        End If
        If VSXMODMEM.Contains("DWG") Then
            RBXXX = "DWG"
            RBDWG.Checked = True
        End If
        If VSXMODMEM.Contains("CSV") Then
            RBXXX = "CSV"
            RBCSV.Checked = True
        End If
        ' Checking a radio button raises its CheckedChanged handler, and SUBRBLISTA resets
        ' ComboBox2.Text to its default model. The saved name is therefore copied first and put
        ' back after the list is rebuilt.
        Dim XLTXT As String = VSXMODMEM
        ' Called directly as well, because a radio button that was already checked raises no
        ' CheckedChanged event and so would not rebuild the list.
        SUBRBLISTA()
        Me.ComboBox2.Text = XLTXT
    End Sub

    ''' <summary>
    ''' Replaces ComboBox2's items with the model list for RBXXX and selects the first numbered
    ''' model of that format. It also sets the header/footer button for DOC and RTF, and the A4
    ''' scale box, RBGM1, RBGM2 and the PDF button for DWG. When RBXXX matches no format, only the
    ''' disabling and hiding steps at the top and bottom take effect.
    ''' </summary>
    Private Sub SUBRBLISTA()

        ' The A4 scale box is disabled by default and is enabled again only in the DWG branch
        ' below.
        Me.ComboBox3.Enabled = False
        Me.Label3.Enabled = False

        If RBXXX = "DOC" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.DropDownWidth = 520

            Me.ComboBox2.Items.Add("MEMO-2USU(.DOC) MODELO USUARIO")
            Me.ComboBox2.Items.Add("MEMO-2A(.DOC) PT,COORD,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2B(.DOC) LADO,MED,CONFRO,AREA,PERIM")
            Me.ComboBox2.Items.Add("MEMO-2C(.DOC) PT-A-PT,COORD,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2D(.DOC) MED,LADO,CONFRO - TABULADA")
            Me.ComboBox2.Items.Add("MEMO-2E(.DOC) VERTICE,COORD,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2F(.DOC) LOTE,QD,LOTEAM,BAIRRO,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2G(.DOC) TERR.URB,LOTE,QD,AREA,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2H(.DOC) PT,COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2I(.DOC) PT,COORD,AZMT,DIST,CONFRO - HOR/ANTI")
            Me.ComboBox2.Items.Add("MEMO-2J(.DOC) PT,COORD,AZMT,DIST,CONFRO - COMARCA")
            Me.ComboBox2.Items.Add("MEMO-2K(.DOC) COORD,AZMT,DIST,CONFRO - DE DENTRO")
            Me.ComboBox2.Items.Add("MEMO-2L(.DOC) QUADRO PT,X,Y,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2M(.DOC) LADO,MED,CONFRO - DENTRO/FORA")
            Me.ComboBox2.Items.Add("MEMO-2N(.DOC) PT,COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2O(.DOC) LADO,MED,CONFRO - AREA TOTAL")
            Me.ComboBox2.Items.Add("MEMO-2P(.DOC) COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2Q(.DOC) TABELA LADOS,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2R(.DOC) PT,COORD,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-2S(.DOC) CONFRO,AZMT,DIST,PT,LON,LAT")
            Me.ComboBox2.Items.Add("MEMO-2T(.DOC) LADO,MEDIDA,CONFRONTANTE")
            Me.ComboBox2.Items.Add("MEMO-2TST(.DOC) TESTE MODELO USUARIO")
            ' The default is the "A" model, not the first item in the list, which is the user
            ' model.
            Me.ComboBox2.Text = "MEMO-2A(.DOC) PT,COORD,AZMT,DIST,CONFRO"
            Me.CMDEDITAPAG.Visible = True
            Me.CMDEDITAPAG.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
        End If

        If RBXXX = "RTF" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.DropDownWidth = 520
            Me.ComboBox2.Items.Add("MEMO-3USU(.RTF) MODELO USUARIO")
            Me.ComboBox2.Items.Add("MEMO-3A(.RTF) PT,COORD,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3B(.RTF) LADO,MED,CONFRO,AREA,PERIM")
            Me.ComboBox2.Items.Add("MEMO-3C(.RTF) PT-A-PT,COORD,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3D(.RTF) MED,LADO,CONFRO - TABULADA")
            Me.ComboBox2.Items.Add("MEMO-3E(.RTF) VERTICE,COORD,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3F(.RTF) LOTE,QD,LOTEAM,BAIRRO,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3G(.RTF) TERR.URB,LOTE,QD,AREA,MED,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3H(.RTF) PT,COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3I(.RTF) PT,COORD,AZMT,DIST,CONFRO - HOR/ANTI")
            Me.ComboBox2.Items.Add("MEMO-3J(.RTF) PT,COORD,AZMT,DIST,CONFRO - COMARCA")
            Me.ComboBox2.Items.Add("MEMO-3K(.RTF) COORD,AZMT,DIST,CONFRO - DE DENTRO")
            Me.ComboBox2.Items.Add("MEMO-3L(.RTF) QUADRO PT,X,Y,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3M(.RTF) LADO,MED,CONFRO - DENTRO/FORA")
            Me.ComboBox2.Items.Add("MEMO-3N(.RTF) PT,COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3O(.RTF) LADO,MED,CONFRO - AREA TOTAL")
            Me.ComboBox2.Items.Add("MEMO-3P(.RTF) COORD,AZMT,DIST,CURVA,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3Q(.RTF) TABELA LADOS,AZMT,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3R(.RTF) PT,COORD,DIST,CONFRO")
            Me.ComboBox2.Items.Add("MEMO-3S(.RTF) CONFRO,AZMT,DIST,PT,LON,LAT")
            Me.ComboBox2.Items.Add("MEMO-3T(.RTF) LADO,MEDIDA,CONFRONTANTE")
            Me.ComboBox2.Items.Add("MEMO-3TST(.DOCX) TESTE MODELO USUARIO")
            Me.ComboBox2.Text = "MEMO-3A(.RTF) PT,COORD,AZMT,DIST,CONFRO"
            Me.CMDEDITAPAG.Visible = True
            Me.CMDEDITAPAG.Text = "Editar Cabeçalho e Rodapé .RTF - LibreOffice"
        End If

        If RBXXX = "TXT" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Items.Add("MEMO-1A(.TXT)")
            Me.ComboBox2.Items.Add("MEMO-1B(.TXT)")
            Me.ComboBox2.Items.Add("MEMO-6B(.TXT-COORD)")
            Me.ComboBox2.Text = "MEMO-1A(.TXT)"
            CMDEDITAPAG.Visible = False
        End If

        If RBXXX = "XLS" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Items.Add("MEMO-4A(.XLS)")
            Me.ComboBox2.Items.Add("MEMO-4B(.XLS)")
            Me.ComboBox2.Items.Add("MEMO-7 (.XLS-CADASTRO)")

            Me.ComboBox2.Text = "MEMO-4A(.XLS)"
            Me.CMDEDITAPAG.Visible = False
        End If

        If RBXXX = "DWG" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Items.Add("MEMO-5A(.DWG-A4)")
            Me.ComboBox2.Items.Add("MEMO-5B(.DWG-A4)")
            Me.ComboBox2.Items.Add("MEMO-5C(.DWG-A4)")
            Me.ComboBox2.Items.Add("MEMO-5D(.DWG-A4)")
            Me.ComboBox2.Items.Add("MEMO-5E(.DWG-TAB)")
            Me.ComboBox2.Items.Add("MEMO-6A(.DWG-COORD)")
            Me.ComboBox2.Text = "MEMO-5A(.DWG-A4)"
            Me.CMDEDITAPAG.Visible = False
            ' Every DWG model enables the A4 scale box here, while Load and the ComboBox2 handlers
            ' enable it only for the exact names they list.
            Me.ComboBox3.Enabled = True
            Me.Label3.Enabled = True
        End If

        If RBXXX = "CSV" Then
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Items.Add("MEMO-6C(.CSV-COORD)")
            Me.ComboBox2.Text = "MEMO-6C(.CSV-COORD)"
            Me.CMDEDITAPAG.Visible = False
        End If

        ' The two RBGM options and the PDF button exist only for DWG output.
        Me.RBGM1.Visible = (RBXXX = "DWG")
        Me.RBGM2.Visible = (RBXXX = "DWG")
        Me.CMDMEMOPDF.Visible = (RBXXX = "DWG")

    End Sub

    ''' <summary>
    ''' Each format radio button records its format and rebuilds the model list. The handler also
    ''' runs when a button becomes unchecked, but the newly checked button's handler fires as well
    ''' and sets RBXXX to its own format.
    ''' </summary>
    Private Sub RBDOC_CheckedChanged(sender As Object, e As EventArgs) Handles RBDOC.CheckedChanged
        RBXXX = "DOC"
        SUBRBLISTA()
    End Sub

    Private Sub RBRTF_CheckedChanged(sender As Object, e As EventArgs) Handles RBRTF.CheckedChanged
        RBXXX = "RTF"
        SUBRBLISTA()
    End Sub

    Private Sub RBTXT_CheckedChanged(sender As Object, e As EventArgs) Handles RBTXT.CheckedChanged
        RBXXX = "TXT"
        SUBRBLISTA()
    End Sub

    Private Sub RBXLS_CheckedChanged(sender As Object, e As EventArgs) Handles RBXLS.CheckedChanged
        RBXXX = "XLS"
        SUBRBLISTA()
    End Sub

    Private Sub RBCSV_CheckedChanged(sender As Object, e As EventArgs) Handles RBCSV.CheckedChanged
        RBXXX = "CSV"
        SUBRBLISTA()
    End Sub

    Private Sub RBDWG_CheckedChanged(sender As Object, e As EventArgs) Handles RBDWG.CheckedChanged
        RBXXX = "DWG"
        SUBRBLISTA()
    End Sub

    ''' <summary>
    ''' Every command button follows the same pattern: set a numeric action code in VIXTIPO, persist
    ''' it along with all settings through SUB_MEMORIALLOTES_GR_VAR, then close the form. Here the
    ''' code is 1.
    ''' </summary>
    Private Sub CMDATUESCALA_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDATUESCALA.Click
        VIXTIPO = 1
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDIDLOTES1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDIDLOTES1.Click
        VIXTIPO = 21
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDLOTES2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VIXTIPO = 22
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDLOTES3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VIXTIPO = 23
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDCONFRONTANTES_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDCONFRONTANTES.Click
        VIXTIPO = 3
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDEDITALOTES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDEDITALOTES.Click
        VIXTIPO = 4
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDMEMORIAL_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDMEMORIAL.Click
        VIXTIPO = 5
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDGERARPDF_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDMEMOPDF.Click
        VIXTIPO = 50
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDCADASTRO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDCADASTRO.Click
        VIXTIPO = 6
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDLOCALIZALOTE_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDLOCALIZALOTE.Click
        VIXTIPO = 7
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDVIDEO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDVIDEO.Click
        VIXTIPO = 8
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDMODELOS_Click_1(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDMODELOS.Click
        VIXTIPO = 9
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click
        ' Exit uses code 0 but still saves every setting currently shown on the form.
        VIXTIPO = 0
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses code 11 for DOC and 12 for RTF. For any other format VIXTIPO keeps whatever value it
    ''' held before; SUBRBLISTA hides this button for TXT, XLS, DWG and CSV.
    ''' </summary>
    Private Sub CMDEDITAPAG_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDEDITAPAG.Click
        If RBXXX = "DOC" Then VIXTIPO = 11
        If RBXXX = "RTF" Then VIXTIPO = 12
        SUB_MEMORIALLOTES_GR_VAR()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads every saved setting from the MLOREG subkey into the shared variables and the form's
    ''' controls. Values read with a default may be missing from the registry. The values read
    ''' without a default (VSXIDE, VSXIDEV, VSXDRV, VSXDRVT, VSXOBSERVA, VSXVERTICE, VSXHORARIO)
    ''' must exist, because ToString is called on the result.
    ''' </summary>
    Public Sub SUB_MEMORIALLOTES_LE_VAR()

        ' Opens the subkey read-only; writing is done only in SUB_MEMORIALLOTES_GR_VAR, which
        ' opens it again with write access.
        K_MLOREG = Registry.CurrentUser.OpenSubKey(MLOREG)
        VSXIDE = K_MLOREG.GetValue("VSXIDE").ToString
        VSXIDEV = K_MLOREG.GetValue("VSXIDEV").ToString
        VSXDRV = K_MLOREG.GetValue("VSXDRV").ToString
        VSXDRVT = K_MLOREG.GetValue("VSXDRVT").ToString
        VIXTIPO = K_MLOREG.GetValue("VIXTIPO")

        VSXESCALA = K_MLOREG.GetValue("VSXESCALA")
        VSXESCLA4 = K_MLOREG.GetValue("VSXESCLA4")
        VSXMODMEM = K_MLOREG.GetValue("VSXMODMEM", "").ToString
        VSXNFONTE = K_MLOREG.GetValue("VSXNFONTE", "").ToString
        VSXTFONTE = K_MLOREG.GetValue("VSXTFONTE", "").ToString

        VSXOBSERVA = K_MLOREG.GetValue("VSXOBSERVA").ToString
        VSXVERTICE = K_MLOREG.GetValue("VSXVERTICE").ToString
        VSXHORARIO = K_MLOREG.GetValue("VSXHORARIO").ToString
        ' Any stored value other than "0" checks the box, matching the "0"/"1" strings written by
        ' SUB_MEMORIALLOTES_GR_VAR.
        If VSXOBSERVA = "0" Then
            CHKOBSERVA.Checked = False
        Else
            CHKOBSERVA.Checked = True
        End If
        If VSXVERTICE = "0" Then
            CHKVERTICE.Checked = False
        Else
            CHKVERTICE.Checked = True
        End If
        If VSXHORARIO = "0" Then
            CHKHORARIO.Checked = False
        Else
            CHKHORARIO.Checked = True
        End If

        Me.TXTDESCRICAO.Text = K_MLOREG.GetValue("VSXDESCRICAO", "").ToString
        Me.TXTPROPRIETARIO.Text = K_MLOREG.GetValue("VSXPROPRIETARIO", "").ToString
        Me.TXTCPFCNPJ.Text = K_MLOREG.GetValue("VSXCPFCNPJ", "").ToString

        Me.TXTLOCAL.Text = K_MLOREG.GetValue("VSXLOCAL", "").ToString
        Me.TXTUSO.Text = K_MLOREG.GetValue("VSXUSO", "").ToString
        Me.TXTMUNICIPIO.Text = K_MLOREG.GetValue("VSXMUNICIPIO", "").ToString
        Me.TXTUF.Text = K_MLOREG.GetValue("VSXUF", "").ToString
        Me.TXTMATRICULA.Text = K_MLOREG.GetValue("VSXMATRICULA", "").ToString
        Me.TXTCOMARCA.Text = K_MLOREG.GetValue("VSXCOMARCA", "").ToString

        Me.TXTRESPTECNICO.Text = K_MLOREG.GetValue("VSXRESPTECNICO", "").ToString
        Me.TXTTITUTECNICO.Text = K_MLOREG.GetValue("VSXTITUTECNICO", "").ToString
        Me.TXTCREATECNICO.Text = K_MLOREG.GetValue("VSXCREATECNICO", "").ToString
        Me.ComboBox7.Text = K_MLOREG.GetValue("VSXCREA", "").ToString
        Me.TXTDESENHISTA.Text = K_MLOREG.GetValue("VSXDESENHISTA", "").ToString

        Me.TXTLTAREAM2.Text = K_MLOREG.GetValue("VSXLTAREAM2", "").ToString
        Me.TXTLTAREAHA.Text = K_MLOREG.GetValue("VSXLTAREAHA", "").ToString
        Me.TXTLTDATA.Text = K_MLOREG.GetValue("VSXLTDATA", "").ToString

        Me.ComboBox4.Items.Clear()
        ' The selected quadra name defaults to "TODAS" when none is saved.
        VSXNOMEQ = K_MLOREG.GetValue("VSXNOMEQ", "TODAS").ToString
        VSXNQ = K_MLOREG.GetValue("VSXNQ", 0)
        If VSXNQ > 0 Then
            ' The loop is inclusive, so VSXNQ = 2 reads VSXNOMEQ0, VSXNOMEQ1 and VSXNOMEQ2. A
            ' VSXNQ of 0 adds no names at all.
            For i As Integer = 0 To VSXNQ
                Me.ComboBox4.Items.Add(K_MLOREG.GetValue("VSXNOMEQ" & i, "").ToString)
            Next
        End If
        Me.ComboBox4.Text = VSXNOMEQ

        'CARREGA VSXDATUM e VSXMERIDIANO e VSXHEMISFERIO
        XDATUM = K_MLOREG.GetValue("VSXDATUM", "SIRGAS2000").ToString
        ' The saved index defaults to 3 and must stay within 0 to 3, because it indexes XLDATUM.
        IDATUM = K_MLOREG.GetValue("VSXIDATUM", 3)
        XMC = K_MLOREG.GetValue("VSXMERIDIANO", "45").ToString
        XHE = K_MLOREG.GetValue("VSXHEMISFERIO", "S").ToString

        ' Until Load fills XLDATUM, this lookup finds no name; Load assigns the datum text again
        ' once the array is filled.
        Me.ComboBox17.Text = XLDATUM(IDATUM)
        Me.ComboBox14.Text = XMC
        Me.ComboBox13.Text = XHE

        ' Normalises the stored option so that only 2 selects RBGM2 and every other value,
        ' including a missing one, selects RBGM1.
        VSXIRBGM = K_MLOREG.GetValue("VSXIRBGM", 1)
        If VSXIRBGM = 2 Then
            RBGM2.Checked = True
        Else
            VSXIRBGM = 1
            RBGM1.Checked = True
        End If

        K_MLOREG.Close()
    End Sub
    ''' <summary>
    ''' Writes the action code and every setting back to the same subkey so that the next load
    ''' restores them. It must be called before the form closes, because the values are read
    ''' straight from the controls. The model name, font and coordinate settings are taken from the
    ''' combo boxes' current text, while the two scales come from fields kept in step by their combo
    ''' handlers.
    ''' </summary>
    Public Sub SUB_MEMORIALLOTES_GR_VAR()

        ' Opened with ReadWriteSubTree so that SetValue is permitted; the read-only key opened at
        ' load time was already closed.
        K_MLOREG = Registry.CurrentUser.OpenSubKey(MLOREG, RegistryKeyPermissionCheck.ReadWriteSubTree)

        ' Stored as a DWORD so that VIXTIPO reads back as a number; the two scales are stored as
        ' strings.
        K_MLOREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
        K_MLOREG.SetValue("VSXESCALA", VSXESCALA, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXESCLA4", VSXESCLA4, RegistryValueKind.String)

        ' Check boxes are stored as "0" or "1", which SUB_MEMORIALLOTES_LE_VAR turns back into
        ' unchecked or checked.
        If CHKOBSERVA.Checked = False Then
            VSXOBSERVA = "0"
        Else
            VSXOBSERVA = "1"
        End If
        K_MLOREG.SetValue("VSXOBSERVA", VSXOBSERVA, RegistryValueKind.String)
        If CHKVERTICE.Checked = False Then
            VSXVERTICE = "0"
        Else
            VSXVERTICE = "1"
        End If
        K_MLOREG.SetValue("VSXVERTICE", VSXVERTICE, RegistryValueKind.String)
        If CHKHORARIO.Checked = False Then
            VSXHORARIO = "0"
        Else
            VSXHORARIO = "1"
        End If
        K_MLOREG.SetValue("VSXHORARIO", VSXHORARIO, RegistryValueKind.String)

        K_MLOREG.SetValue("VSXDESCRICAO", Me.TXTDESCRICAO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXPROPRIETARIO", Me.TXTPROPRIETARIO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCPFCNPJ", Me.TXTCPFCNPJ.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLOCAL", Me.TXTLOCAL.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXUSO", Me.TXTUSO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXMUNICIPIO", Me.TXTMUNICIPIO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXUF", Me.TXTUF.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXMATRICULA", Me.TXTMATRICULA.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCOMARCA", Me.TXTCOMARCA.Text, RegistryValueKind.String)

        K_MLOREG.SetValue("VSXRESPTECNICO", Me.TXTRESPTECNICO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXTITUTECNICO", Me.TXTTITUTECNICO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCREATECNICO", Me.TXTCREATECNICO.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCREA", Me.ComboBox7.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXDESENHISTA", Me.TXTDESENHISTA.Text, RegistryValueKind.String)

        K_MLOREG.SetValue("VSXLTAREAM2", Me.TXTLTAREAM2.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLTAREAHA", Me.TXTLTAREAHA.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLTDATA", Me.TXTLTDATA.Text, RegistryValueKind.String)

        ' The model name is saved from the visible text, so a name typed by hand is stored exactly
        ' as entered.
        K_MLOREG.SetValue("VSXMODMEM", Me.ComboBox2.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXNFONTE", Me.ComboBox5.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXTFONTE", Me.ComboBox6.Text, RegistryValueKind.String)

        K_MLOREG.SetValue("VSXNOMEQ", Me.ComboBox4.Text, RegistryValueKind.String)

        K_MLOREG.SetValue("VSXDATUM", Me.ComboBox17.Text, RegistryValueKind.String)
        ' The datum name and its index are both saved; only the index is used to select the datum
        ' on the next load.
        K_MLOREG.SetValue("VSXIDATUM", IDATUM, RegistryValueKind.DWord)
        K_MLOREG.SetValue("VSXMERIDIANO", Me.ComboBox14.Text, RegistryValueKind.String)
        K_MLOREG.SetValue("VSXHEMISFERIO", Me.ComboBox13.Text, RegistryValueKind.String)
        ' Saves 2 only when RBGM2 is checked and 1 otherwise, matching the normalisation in
        ' SUB_MEMORIALLOTES_LE_VAR.
        If RBGM2.Checked Then
            VSXIRBGM = 2
        Else
            VSXIRBGM = 1
        End If
        K_MLOREG.SetValue("VSXIRBGM", VSXIRBGM, RegistryValueKind.DWord)

        K_MLOREG.Close()
    End Sub

    ''' <summary>
    ''' Both this handler and the TextChanged handler below keep VSXESCALA equal to what ComboBox1
    ''' shows, whether the scale is picked or typed, because the save routine reads the field rather
    ''' than the control.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        VSXESCALA = ComboBox1.SelectedItem.ToString
    End Sub

    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged
        VSXESCALA = ComboBox1.Text
    End Sub

    ''' <summary>
    ''' Tracks the selected model name and enables the A4 scale box only for the same exact DWG
    ''' names that Load checks.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs)
        VSXMODMEM = ComboBox2.SelectedItem.ToString
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5A(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5B(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5C(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5D(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5E(.DWG-A4)" Or
            VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            Me.ComboBox3.Enabled = True
            Me.Label3.Enabled = True
        Else
            Me.ComboBox3.Enabled = False
            Me.Label3.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_TextChanged(sender As Object, e As EventArgs)
        VSXMODMEM = ComboBox2.Text
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5A(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5B(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5C(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5D(.DWG-A4)" Or
            VSXMODMEM = "MEMO-5E(.DWG-A4)" Or
            VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            Me.ComboBox3.Enabled = True
            Me.Label3.Enabled = True
        Else
            Me.ComboBox3.Enabled = False
            Me.Label3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps VSXESCLA4 in step with the A4 scale box, whether a value is picked or typed, because
    ''' the save routine reads this field.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        VSXESCLA4 = ComboBox3.SelectedItem.ToString
    End Sub

    Private Sub ComboBox3_TextChanged(sender As Object, e As EventArgs) Handles ComboBox3.TextChanged
        VSXESCLA4 = ComboBox3.Text
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs)
        VSXNOMEQ = ComboBox4.SelectedItem.ToString
    End Sub

    Private Sub ComboBox4_TextChanged(sender As Object, e As EventArgs)
        VSXNOMEQ = ComboBox4.Text
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs)
        VSXNFONTE = ComboBox5.SelectedItem.ToString
    End Sub

    Private Sub ComboBox5_TextChanged(sender As Object, e As EventArgs)
        VSXNFONTE = ComboBox5.Text
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs)
        VSXTFONTE = ComboBox6.SelectedItem.ToString
    End Sub

    Private Sub ComboBox6_TextChanged(sender As Object, e As EventArgs)
        VSXTFONTE = ComboBox6.Text
    End Sub

    ''' <summary>
    ''' Keeps the datum index and its name in step with the selection. For example, picking "WGS-84"
    ''' sets IDATUM to 2.
    ''' </summary>
    Private Sub ComboBox17_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox17.SelectedIndexChanged
        IDATUM = ComboBox17.SelectedIndex
        XDATUM = XLDATUM(IDATUM)
    End Sub

    ''' <summary>
    ''' Takes the displayed meridian text, such as "45".
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(sender As Object, e As EventArgs)
        XMC = ComboBox14.Text
    End Sub

    ''' <summary>
    ''' Assigns the integer index to a string field, so picking "S" sets XHE to "1". The save
    ''' routine writes ComboBox13.Text, not XHE.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(sender As Object, e As EventArgs)
        XHE = ComboBox13.SelectedIndex
    End Sub
End Class
