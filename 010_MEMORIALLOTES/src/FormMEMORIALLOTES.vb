' Shows and stores the settings for generating lot descriptions, using a per-user registry key as
' the only store. At load, SUB_MEMORIALLOTES_LE_VAR copies registry values into fields and
' controls, then the combo lists are filled and SUBRBXXX picks the output-format radio button and
' model list from the stored model name. RESIZEFORM then records every control's bounds so the
' Resize handler can scale the layout. Each action button sets a numeric code in VIXTIPO, calls
' SUB_MEMORIALLOTES_GR_VAR to write that code and all field values back to the same key, and
' closes the form.
Imports Microsoft.Win32

Public Partial Class FormMEMORIALLOTES


    Dim XARQD As String

    ''' <summary>
    ''' Scale text from ComboBox1. It is read from registry value VSXESCALA at load and written back
    ''' unchanged on every button press.
    ''' </summary>
    Dim VSXESCALA As String
    ''' <summary>
    ''' Scale text from ComboBox3, the scale list that is only enabled for the DWG models. It is
    ''' stored as registry value VSXESCLA4.
    ''' </summary>
    Dim VSXESCLA4 As String

    Dim VSXDESCRICAO As String
    Dim VSXPROPRIETARIO As String
    Dim VSXCPFCNPJ As String
    Dim VSXLOCAL As String
    Dim VSXUSO As String
    Dim VSXMUNICIPIO As String
    Dim VSXUF As String
    Dim VSXMATRICULA As String
    Dim VSXCOMARCA As String
    Dim VSXRESPTECNICO As String
    Dim VSXTITUTECNICO As String
    Dim VSXCREATECNICO As String
    Dim VSXCREA As String
    Dim VSXDESENHISTA As String
    Dim VSXLTAREAM2 As String
    Dim VSXLTAREAHA As String
    Dim VSXLTDATA As String
    ''' <summary>
    ''' Stored model name. At load, SUBRBXXX tests it for the substrings DOC, RTF, TXT, XLS, DWG and
    ''' CSV to choose the format radio button.
    ''' </summary>
    Dim VSXMODMEM As String
    Dim VSXNFONTE As String
    Dim VSXTFONTE As String
    ''' <summary>
    ''' Count read from registry value VSXNQ. The loop in SUB_MEMORIALLOTES_LE_VAR runs from 0 to
    ''' this value inclusive, so it reads VSXNQ+1 indexed names.
    ''' </summary>
    Dim VSXNQ As Integer
    Dim VSXNOMEQ As String

    ''' <summary>
    ''' Index into XLDATUM, so it must be 0 to 3. It defaults to 3 when the registry value is
    ''' absent.
    ''' </summary>
    Dim IDATUM As Integer
    Dim XDATUM As String
    ''' <summary>
    ''' Current format tag (DOC, RTF, TXT, XLS, DWG or CSV). SUBRBLISTA uses it to rebuild the model
    ''' list, and CMDEDITAPAG uses it to choose its action code.
    ''' </summary>
    Dim RBXXX As String
    ''' <summary>
    ''' Holds 1 or 2 and selects RBGM1 or RBGM2. Any other stored value is treated as 1.
    ''' </summary>
    Dim VSXIRBGM As Integer
    ''' <summary>
    ''' The registry is read first, so the fields and text boxes are filled before the combo lists
    ''' receive their text. RESIZEFORM runs last, so the bounds it captures already include the
    ''' layout changes made here.
    ''' </summary>
    Private Sub FormMEMORIALLOTES_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SUB_MEMORIALLOTES_LE_VAR()

        ' Whether this file exists in the VSXDRV folder decides between the full layout and a
        ' reduced one.
        Dim XARQLSP As String = VSXDRV & "MEMORIALLOTESCAD.VLX"

        '============================================================
        If System.IO.File.Exists(XARQLSP) Then
            ' In the reduced layout, the scale, lot-id, neighbour and video controls are hidden.
            ' The remaining buttons are then restacked in the left column at roughly 50-pixel
            ' steps, starting at y=30.
            Label10.Visible = False
            ComboBox1.Visible = False
            CMDATUESCALA.Visible = False
            CMDIDLOTES1.Visible = False
            CMDCONFRONTANTES.Visible = False
            CMDVIDEO.Visible = False
            Label3.Visible = False
            ComboBox3.Visible = False

            CMDEDITALOTES.Location = New System.Drawing.Point(7, 30)
            CMDLOCALIZALOTE.Location = New System.Drawing.Point(7, 80)
            CMDCADASTRO.Location = New System.Drawing.Point(7, 130)
            Label1.Location = New System.Drawing.Point(7, 180)
            ComboBox2.Location = New System.Drawing.Point(7, 200)
            CMDMEMORIAL.Location = New System.Drawing.Point(7, 240)

            CMDSAIR.Location = New System.Drawing.Point(7, 300)

        End If
        '=============================================================

        ComboBox1.Items.Clear()
        ' The text is set to the stored string even when that string is not one of these items, so
        ' a typed scale survives the round trip.
        ComboBox1.Items.Add("100")
        ComboBox1.Items.Add("125")
        ComboBox1.Items.Add("200")
        ComboBox1.Items.Add("250")
        ComboBox1.Items.Add("500")
        ComboBox1.Items.Add("750")
        ComboBox1.Items.Add("1000")
        ComboBox1.Items.Add("1250")
        ComboBox1.Items.Add("2000")
        ComboBox1.Items.Add("2500")
        ComboBox1.Items.Add("5000")
        ComboBox1.Text = VSXESCALA

        ' Must run before the DWG check below. SUBRBXXX fills ComboBox2 and restores the stored
        ' model name, and the check below then overrides the ComboBox3 state that SUBRBLISTA set.
        SUBRBXXX()

        ' Enables the second scale list only for these exact names. Example: "MEMO-5E(.DWG-TAB)"
        ' is offered in the DWG list but matches none of them, so ComboBox3 stays disabled for it.
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or VSXMODMEM = "MEMO-5A(.DWG-A4)" Or VSXMODMEM = "MEMO-5B(.DWG-A4)" Or VSXMODMEM = "MEMO-5C(.DWG-A4)" Or VSXMODMEM = "MEMO-5D(.DWG-A4)" Or VSXMODMEM = "MEMO-5E(.DWG-A4)" Or VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            ComboBox3.Enabled = True
            Label3.Enabled = True
        Else
            ComboBox3.Enabled = False
            Label3.Enabled = False
        End If

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("100")
        ComboBox3.Items.Add("125")
        ComboBox3.Items.Add("200")
        ComboBox3.Items.Add("250")
        ComboBox3.Items.Add("500")
        ComboBox3.Items.Add("750")
        ComboBox3.Items.Add("1000")
        ComboBox3.Text = VSXESCLA4

        ' Font names and sizes are free text. Their stored values are shown even if they are not
        ' in the list, and GR_VAR writes ComboBox5/6 text back.
        ComboBox5.Items.Clear()                        'fonte ni
        ComboBox5.Items.Add("Arial")
        ComboBox5.Items.Add("Cambria")
        ComboBox5.Items.Add("Courier New")
        ComboBox5.Items.Add("Times New Roman")
        ComboBox5.Items.Add("Lucida Sans")
        ComboBox5.Text = VSXNFONTE

        ComboBox6.Items.Clear()                        'fonte tam
        ComboBox6.Items.Add("8")
        ComboBox6.Items.Add("9")
        ComboBox6.Items.Add("10")
        ComboBox6.Items.Add("11")
        ComboBox6.Items.Add("12")
        ComboBox6.Items.Add("13")
        ComboBox6.Items.Add("14")
        ComboBox6.Text = VSXTFONTE

        ' ComboBox7 already holds the registry value VSXCREA from SUB_MEMORIALLOTES_LE_VAR. CREA
        ' is used only when that value was empty.
        XLCC(0) = "CREA"
        XLCC(1) = "CRT"
        XLCC(2) = "CFT"
        XLCC(3) = "CFTA"
        XLCC(4) = "CAU"
        XLCC(5) = "RRT"
        ComboBox7.Items.AddRange(XLCC)
        If ComboBox7.Text = "" Then ComboBox7.Text = "CREA"

        ' ComboBox17 text is assigned again here because SUB_MEMORIALLOTES_LE_VAR ran while
        ' XLDATUM was still empty. An IDATUM outside 0..3 raises an index error at this line.
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ComboBox17.Items.AddRange(XLDATUM)
        ComboBox17.Text = XLDATUM(IDATUM)

        ' Values for the meridian list. ComboBox14 then shows the stored XMC, which defaults to
        ' "45".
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

        ' Hemisphere choices. ComboBox13 shows the stored XHE, which defaults to "S".
        XLHE(0) = "N"
        XLHE(1) = "S"
        ComboBox13.Items.AddRange(XLHE)
        ComboBox13.Text = XHE

        TopMost = False

        ' Captures the reference bounds used for all later scaling, so any position change made
        ' after this call would be undone on the next resize.
        RESIZEFORM()
        ' Appends the string returned by INFORMAFW to the window title.
        Text = Text & INFORMAFW()
    End Sub

    ''' <summary>
    ''' Scales each control by the ratio of the current form size to the form size recorded last in
    ''' CtrlPos. Example: a form captured 400 wide and now 600 wide gives scalex 1.5, so a control
    ''' captured at Left 10 and Width 80 becomes Left 15 and Width 120. Errors, such as CtrlPos not
    ''' yet being filled when an early Resize fires, are skipped by On Error Resume Next.
    ''' </summary>
    Private Sub FormMEMORIALLOTES_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        Dim idx As Integer
        Dim scaley As Single
        Dim scalex As Single
        scalex = Me.Width / CtrlPos(UBound(CtrlPos)).Width
        scaley = Me.Height / CtrlPos(UBound(CtrlPos)).Height
        ' Stops one short of UBound because the last entry is the form's own size, which has no
        ' Contrl to move.
        For idx = 0 To (UBound(CtrlPos) - 1)
            CtrlPos(idx).Contrl.Left = CtrlPos(idx).Left * scalex
            CtrlPos(idx).Contrl.Top = CtrlPos(idx).Top * scaley
            CtrlPos(idx).Contrl.Width = CtrlPos(idx).Width * scalex
            CtrlPos(idx).Contrl.Height = CtrlPos(idx).Height * scaley
        Next

    End Sub

    ''' <summary>
    ''' One recorded control plus its bounds at capture time. Nested controls keep bounds relative
    ''' to their parent, and the same scale factors apply to them.
    ''' </summary>
    Private Structure ControlPlaces
        Dim Contrl As System.Windows.Forms.Control
        Dim Left As Single
        Dim Top As Single
        Dim Width As Single
        Dim Height As Single
    End Structure
    ''' <summary>
    ''' Controls in depth-first order, parent before children, with one extra final entry that holds
    ''' only the form's Left, Top, Width and Height.
    ''' </summary>
    Dim CtrlPos() As ControlPlaces
    ''' <summary>
    ''' Builds CtrlPos from all controls on the form and appends the form's own bounds as the
    ''' reference entry that the Resize handler divides by.
    ''' </summary>
    Private Sub RESIZEFORM()
        Dim lista As New List(Of ControlPlaces)
        COLETA_CONTROLES(Me.Controls, lista)
        Dim ctrl As New ControlPlaces
        ctrl.Left = Me.Left
        ctrl.Top = Me.Top
        ctrl.Width = Me.Width
        ctrl.Height = Me.Height
        lista.Add(ctrl)
        CtrlPos = lista.ToArray
    End Sub
    ''' <summary>
    ''' Walks a control collection recursively. Each control is added before its children, so
    ''' controls inside containers are also scaled.
    ''' </summary>
    Private Sub COLETA_CONTROLES(ByVal col As Control.ControlCollection, ByVal lista As List(Of ControlPlaces))
        Dim Contrl As Control
        For Each Contrl In col
            Dim ctrl2 As New ControlPlaces
            ctrl2.Contrl = Contrl
            ctrl2.Left = Contrl.Left
            ctrl2.Top = Contrl.Top
            ctrl2.Width = Contrl.Width
            ctrl2.Height = Contrl.Height
            lista.Add(ctrl2)
            'NA BUSCA POR CONTROLES NO CONTAINER CONTROL, CHANCE DE TER UM CONTROL DENTRO DELE
            If Contrl.Controls.Count > 0 Then
                COLETA_CONTROLES(Contrl.Controls, lista)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The checks run in sequence and none exits early, so if a name contains several tags the last
    ''' matching one wins. Example: "MEMO-6A(.DWG-COORD)" sets DWG, and "MEMO-2USU(.DOCX)" sets DOC.
    ''' If no tag matches, RBXXX and the radio buttons stay as they were.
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
        ' The stored name is kept in a local because SUBRBLISTA, and the CheckedChanged handlers
        ' fired by setting Checked above, replace ComboBox2.Text with the format's default model.
        ' Restoring the name afterwards keeps the user's last choice.
        Dim XXMODMEM = VSXMODMEM
        SUBRBLISTA()
        ComboBox2.Text = XXMODMEM
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox2 for the current RBXXX and selects that format's first standard model. It
    ''' also shows CMDEDITAPAG only for DOC and RTF. ComboBox3 and Label3 are disabled first and
    ''' re-enabled only in the DWG branch. When RBXXX matches no branch, ComboBox2 is left
    ''' untouched.
    ''' </summary>
    Private Sub SUBRBLISTA()
        ComboBox3.Enabled = False
        Label3.Enabled = False
        If RBXXX = "DOC" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-2USU(.DOCX) MODELO USUARIO")
            ComboBox2.Items.Add("MEMO-2A(.DOC)")
            ComboBox2.Items.Add("MEMO-2B(.DOC)")
            ComboBox2.Items.Add("MEMO-2C(.DOC)")
            ComboBox2.Items.Add("MEMO-2D(.DOC)")
            ComboBox2.Items.Add("MEMO-2E(.DOC)")
            ComboBox2.Items.Add("MEMO-2F(.DOC)")
            ComboBox2.Items.Add("MEMO-2G(.DOC)")
            ComboBox2.Items.Add("MEMO-2H(.DOC)")
            ComboBox2.Items.Add("MEMO-2I(.DOC)")
            ComboBox2.Items.Add("MEMO-2J(.DOC)")
            ComboBox2.Items.Add("MEMO-2K(.DOC)")
            ComboBox2.Items.Add("MEMO-2L(.DOC)")
            ComboBox2.Items.Add("MEMO-2M(.DOC)")
            ComboBox2.Items.Add("MEMO-2N(.DOC)")
            ComboBox2.Items.Add("MEMO-2O(.DOC)")
            ComboBox2.Items.Add("MEMO-2P(.DOC)")
            ComboBox2.Items.Add("MEMO-2Q(.DOC)")
            ComboBox2.Items.Add("MEMO-2R(.DOC)")
            ComboBox2.Items.Add("MEMO-2S(.DOC) CONFRO,AZMT,DIST,PT,LON,LAT")
            ComboBox2.Items.Add("MEMO-2T(.DOC) LADO,MEDIDA,CONFRONTANTE")
            ComboBox2.Items.Add("MEMO-2TST(.DOCX) TESTE MODELO USUARIO")
            ComboBox2.Text = "MEMO-2A(.DOC)"
            CMDEDITAPAG.Visible = True
            CMDEDITAPAG.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
        End If
        '------------------------------------
        If RBXXX = "RTF" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-3USU(.RTF) MODELO USUARIO")
            ComboBox2.Items.Add("MEMO-3A(.RTF)")    'A4
            ComboBox2.Items.Add("MEMO-3B(.RTF)")
            ComboBox2.Items.Add("MEMO-3C(.RTF)")
            ComboBox2.Items.Add("MEMO-3D(.RTF)")
            ComboBox2.Items.Add("MEMO-3E(.RTF)")
            ComboBox2.Items.Add("MEMO-3F(.RTF)")
            ComboBox2.Items.Add("MEMO-3G(.RTF)")
            ComboBox2.Items.Add("MEMO-3H(.RTF)")
            ComboBox2.Items.Add("MEMO-3I(.RTF)")
            ComboBox2.Items.Add("MEMO-3J(.RTF)")
            ComboBox2.Items.Add("MEMO-3K(.RTF)")
            ComboBox2.Items.Add("MEMO-3L(.RTF)")
            ComboBox2.Items.Add("MEMO-3M(.RTF)")
            ComboBox2.Items.Add("MEMO-3N(.RTF)")
            ComboBox2.Items.Add("MEMO-3O(.RTF)")
            ComboBox2.Items.Add("MEMO-3P(.RTF)")
            ComboBox2.Items.Add("MEMO-3Q(.RTF)")
            ComboBox2.Items.Add("MEMO-3R(.RTF)")
            ComboBox2.Items.Add("MEMO-3S(.RTF) CONFRO,AZMT,DIST,PT,LON,LAT")
            ComboBox2.Text = "MEMO-3A(.RTF)"
            CMDEDITAPAG.Visible = True
            CMDEDITAPAG.Text = "Editar Cabeçalho e Rodapé .RTF - LibreOffice"
        End If
        '------------------------------------
        If RBXXX = "TXT" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-1A(.TXT)")    'A4
            ComboBox2.Items.Add("MEMO-1B(.TXT)")
            ComboBox2.Items.Add("MEMO-6B(.TXT-COORD)")
            ComboBox2.Text = "MEMO-1A(.TXT)"
            CMDEDITAPAG.Visible = False
        End If
        '------------------------------------
        If RBXXX = "XLS" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-4A(.XLS)")    'A4
            ComboBox2.Items.Add("MEMO-4B(.XLS)")
            ComboBox2.Items.Add("MEMO-7 (.XLS-CADASTRO)")
            ComboBox2.Text = "MEMO-4A(.XLS)"
            CMDEDITAPAG.Visible = False
        End If
        '------------------------------------
        If RBXXX = "DWG" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-5A(.DWG-A4)")    'A4
            ComboBox2.Items.Add("MEMO-5B(.DWG-A4)")
            ComboBox2.Items.Add("MEMO-5C(.DWG-A4)")
            ComboBox2.Items.Add("MEMO-5D(.DWG-A4)")
            ComboBox2.Items.Add("MEMO-5E(.DWG-TAB)")
            ComboBox2.Items.Add("MEMO-6A(.DWG-COORD)")
            ComboBox2.Text = "MEMO-5A(.DWG-A4)"
            CMDEDITAPAG.Visible = False
            ComboBox3.Enabled = True
            Label3.Enabled = True
        End If
        '------------------------------------
        If RBXXX = "CSV" Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("MEMO-6C(.CSV-COORD)")
            ComboBox2.Text = "MEMO-6C(.CSV-COORD)"
            CMDEDITAPAG.Visible = False
        End If
        '------------------------------------
        Dim XX2 As Boolean
        XX2 = False
        If RBXXX = "DWG" Then
            XX2 = True
        End If
        RBGM1.Visible = XX2
        RBGM2.Visible = XX2
        CMDMEMOPDF.Visible = XX2
    End Sub
    ''' <summary>
    ''' These handlers do not test Checked, so each one also runs when another button in its group
    ''' clears it. Every run rebuilds the model list.
    ''' </summary>
    Private Sub RBDOC_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBDOC.CheckedChanged
        RBXXX = "DOC"
        SUBRBLISTA()
    End Sub
    Private Sub RBRTF_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBRTF.CheckedChanged
        RBXXX = "RTF"
        SUBRBLISTA()
    End Sub
    Private Sub RBTXT_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBTXT.CheckedChanged
        RBXXX = "TXT"
        SUBRBLISTA()

    End Sub
    Private Sub RBXLS_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBXLS.CheckedChanged
        RBXXX = "XLS"
        SUBRBLISTA()
    End Sub
    Private Sub RBCSV_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBCSV.CheckedChanged
        RBXXX = "CSV"
        SUBRBLISTA()
    End Sub
    Private Sub RBDWG_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBDWG.CheckedChanged
        RBXXX = "DWG"
        SUBRBLISTA()
    End Sub

    '-------------------------------
    ' COMECO DOS CLICKS DOS BOTOES
    '--------------------------------------------------------


    Private Sub CMDATUESCALA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDATUESCALA.Click
        ' Every action button follows the same pattern: set the VIXTIPO code, save all fields
        ' through SUB_MEMORIALLOTES_GR_VAR, then close. The stored code is the only thing that
        ' tells the actions apart.
        VIXTIPO = 1
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDIDLOTES1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDIDLOTES1.Click
        VIXTIPO = 21
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDLOTES2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDLOTES2.Click
        VIXTIPO = 22
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDCONFRONTANTES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDCONFRONTANTES.Click
        VIXTIPO = 3
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDEDITALOTES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDEDITALOTES.Click
        VIXTIPO = 4
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDMEMORIAL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDMEMORIAL.Click
        ' CMDMEMORIAL.Click is also handled by CMDMEMORIAL_Click_1, whose body is empty.
        VIXTIPO = 5
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '-----------------------------------------
    Private Sub CMDGERARPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDMEMOPDF.Click
        VIXTIPO = 50
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '------------------------------------------
    Private Sub CMDCADASTRO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDCADASTRO.Click
        VIXTIPO = 6
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------
    Private Sub CMDLOCALIZALOTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDLOCALIZALOTE.Click
        VIXTIPO = 7
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '---------------------------------------------------------------


    Private Sub CMDVIDEO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDVIDEO.Click
        VIXTIPO = 8
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '----------------------------------------------
    Private Sub CMDMODELOS_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDMODELOS.Click
        VIXTIPO = 9
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    '----------------------------------------------
    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click
        ' Exit still saves every field, storing code 0.
        VIXTIPO = 0
        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub

    '-------------------------------
    ' FIM DOS CLICKS DOS BOTOES
    '--------------------------------------------------------
    Private Sub CMDEDITAPAG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDEDITAPAG.Click
        ' Only DOC (11) and RTF (12) set a code. For the other formats the button is hidden, and
        ' VIXTIPO keeps whatever value it already had.
        If RBXXX = "DOC" Then VIXTIPO = 11
        If RBXXX = "RTF" Then VIXTIPO = 12

        SUB_MEMORIALLOTES_GR_VAR()
        Close()
    End Sub
    ''' <summary>
    ''' Opens the key read-only. OpenSubKey returns Nothing when the key does not exist, and the
    ''' GetValue(...).ToString calls without a default raise NullReferenceException when a value is
    ''' missing. So VSXIDE, VSXIDEV, VSXDRV, VSXDRVT and VSXOBSERVA must already exist in the key.
    ''' </summary>
    Public Sub SUB_MEMORIALLOTES_LE_VAR()

        K_MLOREG = Registry.CurrentUser.OpenSubKey(MLOREG)

        VSXIDE = K_MLOREG.GetValue("VSXIDE").ToString
        VSXIDEV = K_MLOREG.GetValue("VSXIDEV").ToString
        VSXDRV = K_MLOREG.GetValue("VSXDRV").ToString
        VSXDRVT = K_MLOREG.GetValue("VSXDRVT").ToString
        ' These three are assigned straight from GetValue with no default, so VB's implicit
        ' conversion applies to whatever type is stored.
        VIXTIPO = K_MLOREG.GetValue("VIXTIPO")
        VSXESCALA = K_MLOREG.GetValue("VSXESCALA")
        VSXESCLA4 = K_MLOREG.GetValue("VSXESCLA4")

        VSXMODMEM = K_MLOREG.GetValue("VSXMODMEM", "").ToString
        VSXNFONTE = K_MLOREG.GetValue("VSXNFONTE", "").ToString
        VSXTFONTE = K_MLOREG.GetValue("VSXTFONTE", "").ToString
        VSXOBSERVA = K_MLOREG.GetValue("VSXOBSERVA").ToString
        ' Only the exact string "0" clears the checkbox. Any other stored text checks it.
        If VSXOBSERVA = "0" Then
            CHKOBSERVA.Checked = False
        Else
            CHKOBSERVA.Checked = True
        End If

        TXTDESCRICAO.Text = K_MLOREG.GetValue("VSXDESCRICAO", "").ToString
        TXTPROPRIETARIO.Text = K_MLOREG.GetValue("VSXPROPRIETARIO", "").ToString
        TXTCPFCNPJ.Text = K_MLOREG.GetValue("VSXCPFCNPJ", "").ToString
        TXTLOCAL.Text = K_MLOREG.GetValue("VSXLOCAL", "").ToString
        TXTUSO.Text = K_MLOREG.GetValue("VSXUSO", "").ToString
        TXTMUNICIPIO.Text = K_MLOREG.GetValue("VSXMUNICIPIO", "").ToString
        TXTUF.Text = K_MLOREG.GetValue("VSXUF", "").ToString
        TXTMATRICULA.Text = K_MLOREG.GetValue("VSXMATRICULA", "").ToString
        TXTCOMARCA.Text = K_MLOREG.GetValue("VSXCOMARCA", "").ToString
        TXTRESPTECNICO.Text = K_MLOREG.GetValue("VSXRESPTECNICO", "").ToString
        TXTTITUTECNICO.Text = K_MLOREG.GetValue("VSXTITUTECNICO", "").ToString
        TXTCREATECNICO.Text = K_MLOREG.GetValue("VSXCREATECNICO", "").ToString
        ComboBox7.Text = K_MLOREG.GetValue("VSXCREA", "").ToString
        TXTDESENHISTA.Text = K_MLOREG.GetValue("VSXDESENHISTA", "").ToString
        TXTLTAREAM2.Text = K_MLOREG.GetValue("VSXLTAREAM2", "").ToString
        TXTLTAREAHA.Text = K_MLOREG.GetValue("VSXLTAREAHA", "").ToString
        TXTLTDATA.Text = K_MLOREG.GetValue("VSXLTDATA", "").ToString

        ComboBox4.Items.Clear()

        ' VSXNOMEQ defaults to "TODAS". The list is rebuilt only when VSXNQ is positive.
        VSXNOMEQ = K_MLOREG.GetValue("VSXNOMEQ", "TODAS").ToString
        VSXNQ = K_MLOREG.GetValue("VSXNQ", 0)
        If VSXNQ > 0 Then
            ' The loop is inclusive. Example: VSXNQ=3 reads VSXNOMEQ0 through VSXNOMEQ3, four
            ' items, and each missing one adds an empty entry.
            For Q As Integer = 0 To VSXNQ
                ComboBox4.Items.Add(K_MLOREG.GetValue("VSXNOMEQ" & Q, "").ToString)
            Next
        End If
        ComboBox4.Text = VSXNOMEQ

        ' Defaults when absent: datum SIRGAS2000 at index 3, meridian 45, hemisphere S. At this
        ' point XLDATUM has not been filled by Load yet, so ComboBox17 receives Nothing until Load
        ' sets it again.
        XDATUM = K_MLOREG.GetValue("VSXDATUM", "SIRGAS2000").ToString
        IDATUM = K_MLOREG.GetValue("VSXIDATUM", 3)
        XMC = K_MLOREG.GetValue("VSXMERIDIANO", "45").ToString
        XHE = K_MLOREG.GetValue("VSXHEMISFERIO", "S").ToString

        ComboBox17.Text = XLDATUM(IDATUM)
        ComboBox14.Text = XMC
        ComboBox13.Text = XHE
        '--------------------------------------------------
        VSXIRBGM = K_MLOREG.GetValue("VSXIRBGM", 1)
        If VSXIRBGM = 2 Then
            RBGM2.Checked = True
        Else
            VSXIRBGM = 1
            RBGM1.Checked = True
        End If
        '--------------------------------------------------

        K_MLOREG.Close()
    End Sub
    '-----------------------------------------------------------------------
    Public Sub SUB_MEMORIALLOTES_GR_VAR()

        K_MLOREG = Registry.CurrentUser.OpenSubKey(MLOREG, RegistryKeyPermissionCheck.ReadWriteSubTree)

        K_MLOREG.SetValue("VIXTIPO", VIXTIPO, Microsoft.Win32.RegistryValueKind.DWord)
        K_MLOREG.SetValue("VSXESCALA", VSXESCALA, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXESCLA4", VSXESCLA4, Microsoft.Win32.RegistryValueKind.String)

        ' Checkbox state is stored as the strings "0" and "1", which is the form that
        ' SUB_MEMORIALLOTES_LE_VAR reads back.
        If CHKOBSERVA.Checked = False Then
            VSXOBSERVA = "0"
        Else
            VSXOBSERVA = "1"
        End If
        K_MLOREG.SetValue("VSXOBSERVA", VSXOBSERVA, Microsoft.Win32.RegistryValueKind.String)
        '--------------------------------------------------------
        K_MLOREG.SetValue("VSXDESCRICAO", TXTDESCRICAO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXPROPRIETARIO", TXTPROPRIETARIO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCPFCNPJ", TXTCPFCNPJ.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLOCAL", TXTLOCAL.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXUSO", TXTUSO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXMUNICIPIO", TXTMUNICIPIO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXUF", TXTUF.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXMATRICULA", TXTMATRICULA.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCOMARCA", TXTCOMARCA.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXRESPTECNICO", TXTRESPTECNICO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXTITUTECNICO", TXTTITUTECNICO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCREATECNICO", TXTCREATECNICO.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXCREA", ComboBox7.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXDESENHISTA", TXTDESENHISTA.Text, Microsoft.Win32.RegistryValueKind.String)

        K_MLOREG.SetValue("VSXLTAREAM2", TXTLTAREAM2.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLTAREAHA", TXTLTAREAHA.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXLTDATA", TXTLTDATA.Text, Microsoft.Win32.RegistryValueKind.String)

        K_MLOREG.SetValue("VSXMODMEM", ComboBox2.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXNFONTE", ComboBox5.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXTFONTE", ComboBox6.Text, Microsoft.Win32.RegistryValueKind.String)
        ' Only the selected name is written. VSXNQ and the indexed VSXNOMEQn entries are not
        ' changed here.
        K_MLOREG.SetValue("VSXNOMEQ", ComboBox4.Text, Microsoft.Win32.RegistryValueKind.String)

        ' Both the datum text and its index are stored. IDATUM changes only through ComboBox17's
        ' SelectedIndexChanged, so a typed text can differ from the stored index.
        K_MLOREG.SetValue("VSXDATUM", ComboBox17.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXIDATUM", IDATUM, Microsoft.Win32.RegistryValueKind.DWord)
        K_MLOREG.SetValue("VSXMERIDIANO", ComboBox14.Text, Microsoft.Win32.RegistryValueKind.String)
        K_MLOREG.SetValue("VSXHEMISFERIO", ComboBox13.Text, Microsoft.Win32.RegistryValueKind.String)

        If RBGM2.Checked = True Then
            VSXIRBGM = 2
        Else
            VSXIRBGM = 1
        End If
        K_MLOREG.SetValue("VSXIRBGM", VSXIRBGM, Microsoft.Win32.RegistryValueKind.DWord)

        K_MLOREG.Close()
    End Sub

    ''' <summary>
    ''' Both handlers keep VSXESCALA in step with ComboBox1. TextChanged covers typed values that
    ''' never change the selected index.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        VSXESCALA = ComboBox1.SelectedItem.ToString
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        VSXESCALA = ComboBox1.Text
    End Sub
    '--------------------------------------------------------
    Private Sub ComboBox2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)        'MUDANDO MODELO DE PLANTA PARA A4

        ' Applies the same exact-name rule as Load to enable or disable the second scale list when
        ' the model changes.
        VSXMODMEM = ComboBox2.SelectedItem.ToString
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or VSXMODMEM = "MEMO-5A(.DWG-A4)" Or VSXMODMEM = "MEMO-5B(.DWG-A4)" Or VSXMODMEM = "MEMO-5C(.DWG-A4)" Or VSXMODMEM = "MEMO-5D(.DWG-A4)" Or VSXMODMEM = "MEMO-5E(.DWG-A4)" Or VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            ComboBox3.Enabled = True
            Label3.Enabled = True
        Else
            ComboBox3.Enabled = False
            Label3.Enabled = False
        End If
    End Sub
    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Same rule as the handler above, but it follows typed text as well as selections.
        VSXMODMEM = ComboBox2.Text
        If VSXMODMEM = "MEMO-5(.DWG-A4)" Or VSXMODMEM = "MEMO-5A(.DWG-A4)" Or VSXMODMEM = "MEMO-5B(.DWG-A4)" Or VSXMODMEM = "MEMO-5C(.DWG-A4)" Or VSXMODMEM = "MEMO-5D(.DWG-A4)" Or VSXMODMEM = "MEMO-5E(.DWG-A4)" Or VSXMODMEM = "MEMO-6A(.DWG-COORD)" Then
            ComboBox3.Enabled = True
            Label3.Enabled = True
        Else
            ComboBox3.Enabled = False
            Label3.Enabled = False
        End If

    End Sub
    Private Sub ComboBox3_SelectedIndexChanged_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' VSXESCLA4 follows ComboBox3 through both selection and typing, and GR_VAR writes it.
        VSXESCLA4 = ComboBox3.SelectedItem.ToString
    End Sub
    Private Sub ComboBox3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox3.TextChanged
        VSXESCLA4 = ComboBox3.Text
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' These handlers keep the fields in step with ComboBox4 to 6. GR_VAR reads those combos'
        ' text directly, though.
        VSXNOMEQ = ComboBox4.SelectedItem.ToString
    End Sub
    Private Sub ComboBox4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VSXNOMEQ = ComboBox4.Text
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VSXNFONTE = ComboBox5.SelectedItem.ToString
    End Sub
    Private Sub ComboBox5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VSXNFONTE = ComboBox5.Text
    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VSXTFONTE = ComboBox6.SelectedItem.ToString
    End Sub
    Private Sub ComboBox6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        VSXTFONTE = ComboBox6.Text
    End Sub
    ''' <summary>
    ''' Fixed-size lists filled at load. XLDATUM's order matches ComboBox17's items, so a
    ''' SelectedIndex maps directly to a datum name.
    ''' </summary>
    Dim XLDATUM(3) As String
    Dim XLHE(1) As String
    Dim XLMC(7) As String
    Dim XMC As String
    Dim XHE As String

    '----------------------------------------------------------
    Private Sub ComboBox17_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        ' The index becomes the stored VSXIDATUM, which SUB_MEMORIALLOTES_LE_VAR later uses to
        ' pick the ComboBox17 text.
        IDATUM = ComboBox17.SelectedIndex
        XDATUM = XLDATUM(IDATUM)
    End Sub
    '---------------------------------------------------------
    Private Sub ComboBox14_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' XMC is refreshed from the combo text. GR_VAR stores ComboBox14.Text itself.
        XMC = ComboBox14.Text
    End Sub
    '---------------------------------------------------------
    Private Sub ComboBox13_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Assigns the index converted to text, so choosing S gives "1", not "S". GR_VAR stores
        ' ComboBox13.Text instead, so the registry still receives "S".
        XHE = ComboBox13.SelectedIndex
    End Sub
    '---------------------------------------------------------
    Dim XLCC(5) As String
    ''' <summary>
    ''' Second handler for CMDMEMORIAL.Click. It has no body, so the button's behaviour comes
    ''' entirely from CMDMEMORIAL_Click.
    ''' </summary>
    Private Sub CMDMEMORIAL_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDMEMORIAL.Click

    End Sub
End Class
