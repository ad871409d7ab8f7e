' Keeps three server-held record lists for the current XCPJ value (imóveis, proprietários and
' responsáveis técnicos). It downloads them over HTTP as JSON, shows the chosen record in text
' boxes, and sends edits, inserts and deletions back to the same resource paths. Each list is
' cached in a List field whose positions match its list box, and each tab has an id field that
' picks the record a PUT or DELETE targets. Buttons act on the selected tab, dispatched by the
' tab's Name through Select Case, which Option Compare Text makes case-insensitive. Enable and
' Disable helpers toggle button Enabled and text box ReadOnly to keep the order select or Incluir,
' then Editar, then Salvar, while Importar and Exportar copy values between the text boxes and
' shared variables.
Option Compare Text

Partial Public Class FORMBD

  ''' <summary>
  ''' Cache of the last downloaded imóveis; element i matches item i of LBXIM, and the same
  ''' alignment holds for the next two lists with LBXPR and LBXRT.
  ''' </summary>
  Private Property _imoveis As List(Of Imovel)
  Private Property _proprietarios As List(Of Proprietario)
  Private Property _responsaveisTecnicos As List(Of ResponsavelTecnico)
  ''' <summary>
  ''' Id of the record shown on the imóveis tab; it goes into the PUT and DELETE paths, and 0 means
  ''' no stored record is selected. The proprietário and responsável técnico ids below work the same
  ''' way.
  ''' </summary>
  Private Property _imovelId As Integer
  Private Property _imovelIndex As Integer
  Private Property _proprietarioId As Integer
  Private Property _proprietarioIndex As Integer
  Private Property _responsavelTecnicoId As Integer
  Private Property _responsavelTecnicoIndex As Integer

    ''' <summary>
    ''' Runs once when the form opens: every id is reset to 0 and every index to -1, then only one
    ''' of the first four tab pages is kept, chosen by FORMBDABA, and its list is loaded. The
    ''' control must hold at least four pages, and FORMBDABA must index one of them before any
    ''' removal.
    ''' </summary>
    Private Sub FORMBD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _imovelId = 0
        _imovelIndex = -1
        _proprietarioId = 0
        _proprietarioIndex = -1
        _responsavelTecnicoId = 0
        _responsavelTecnicoIndex = -1
        Dim X As Integer = FORMBDABA

        ' The page is captured before removal so the reference survives; removing index 0 four
        ' times drops the original pages 0 to 3, and the captured page is put back first. Example:
        ' FORMBDABA = 2 keeps the third page and loads responsáveis técnicos; with 3 the fourth
        ' page is kept and no list is loaded.
        Dim PAG As TabPage = TabControl1.TabPages.Item(X)

        TabControl1.TabPages.RemoveAt(0)
        TabControl1.TabPages.RemoveAt(0)
        TabControl1.TabPages.RemoveAt(0)
        TabControl1.TabPages.RemoveAt(0)
        TabControl1.TabPages.Insert(0, PAG)
        If X = 0 Then
            ObterImoveis()
        End If
        If X = 1 Then
            ObterProprietarios()
        End If
        If X = 2 Then
            ObterResponsaveisTecnicos()
        End If
    End Sub
    ''' <summary>
    ''' Downloads the imóveis for XCPJ as a JSON array, replaces the cache and refills LBXIM in the
    ''' same order, so list box index i shows _imoveis(i), which the selection handler relies on. A
    ''' failed request throws out of DownloadData and nothing here catches it, so the old cache and
    ''' list stay as they were.
    ''' </summary>
    Private Sub ObterImoveis()
        Dim url As String = $"https://cadastro-api.example/api/imoveis/{XCPJ}"
        Dim data As String
        Using client As New Net.WebClient()
            client.Encoding = System.Text.Encoding.UTF8
            client.Headers("content-type") = "application/json"
            ' The raw bytes are decoded as UTF-8 here; the client's Encoding property applies only
            ' to its string-based methods.
            data = System.Text.Encoding.UTF8.GetString(client.DownloadData(url))
        End Using
        _imoveis = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of Imovel))(data)

    LBXIM.Items.Clear()
    For i = 0 To _imoveis.Count - 1
      LBXIM.Items.Add(_imoveis(i).imovel)
    Next

  End Sub

  ''' <summary>
  ''' Same flow as ObterImoveis for proprietários, keeping _proprietarios aligned by index with
  ''' LBXPR, which shows each proprieta value.
  ''' </summary>
  Private Sub ObterProprietarios()

    Dim url As String = $"https://cadastro-api.example/api/proprietarios/{XCPJ}"
    Dim data As String
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      client.Headers("content-type") = "application/json"
      data = System.Text.Encoding.UTF8.GetString(client.DownloadData(url))
    End Using
    _proprietarios = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of Proprietario))(data)

    LBXPR.Items.Clear()
    For i = 0 To _proprietarios.Count - 1
      LBXPR.Items.Add(_proprietarios(i).proprieta)
    Next

  End Sub

  ''' <summary>
  ''' Same flow for responsáveis técnicos, keeping _responsaveisTecnicos aligned by index with
  ''' LBXRT, which shows each respetec value.
  ''' </summary>
  Private Sub ObterResponsaveisTecnicos()

    Dim url As String = $"https://cadastro-api.example/api/resptecs/{XCPJ}"
    Dim data As String
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      client.Headers("content-type") = "application/json"
      data = System.Text.Encoding.UTF8.GetString(client.DownloadData(url))
    End Using
    _responsaveisTecnicos = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of ResponsavelTecnico))(data)

    LBXRT.Items.Clear()
    For i = 0 To _responsaveisTecnicos.Count - 1
      LBXRT.Items.Add(_responsaveisTecnicos(i).respetec)
    Next

  End Sub

  ''' <summary>
  ''' Copies the selected imóvel from the cache into the text boxes and records its Id, so a later
  ''' Salvar updates and Excluir removes this record. The fields are then locked and Editar and
  ''' Excluir enabled, so changing values needs an explicit Editar click.
  ''' </summary>
  Private Sub LBXIM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBXIM.SelectedIndexChanged

    Dim index As Integer = LBXIM.SelectedIndex
    ' SelectedIndex is -1 when nothing is selected, for example after the list is refilled;
    ' returning here keeps -1 from being used as a cache index.
    If index < 0 Then Exit Sub

    TXTImovel.Text = _imoveis(index).imovel
    TXTProprietario.Text = _imoveis(index).proprieta
    TXTMunicipio.Text = _imoveis(index).municipio
    TXTEstado.Text = _imoveis(index).estado
    TXTComarca.Text = _imoveis(index).comarca
    TXTMatricula.Text = _imoveis(index).matricula
    TXTCartorio.Text = _imoveis(index).cartorio
    TXTCodigoIncra.Text = _imoveis(index).codincra
    TXTCertifica.Text = _imoveis(index).certifica
    TXTAtrt.Text = _imoveis(index).atrt
    _imovelId = _imoveis(index).Id

    EnableDelete()
    EnableEdit()
    DisableImovelFields()

  End Sub

  ''' <summary>
  ''' Same as the imóvel handler for proprietários: fills the text boxes from _proprietarios, stores
  ''' the Id, locks the fields.
  ''' </summary>
  Private Sub LBXPR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBXPR.SelectedIndexChanged

    Dim index As Integer = LBXPR.SelectedIndex
    If index < 0 Then Exit Sub

    TXTProprieta.Text = _proprietarios(index).proprieta
    TXTIdentifica.Text = _proprietarios(index).identifica
    TXTEndereco.Text = _proprietarios(index).endereco
    TXTCpfcpj.Text = _proprietarios(index).cpfpj
    TXTConjuge.Text = _proprietarios(index).conjuge
    TXTConjuidenti.Text = _proprietarios(index).conjudenti
    TXTConjucpf.Text = _proprietarios(index).conjucpf
    _proprietarioId = _proprietarios(index).Id

    EnableDelete()
    EnableEdit()
    DisableProprietarioFields()

  End Sub

  ''' <summary>
  ''' Same pattern for responsáveis técnicos; TXTCR gets xcr and TXTCOD gets ncr.
  ''' </summary>
  Private Sub LBXRT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBXRT.SelectedIndexChanged

    Dim index As Integer = LBXRT.SelectedIndex
    If index < 0 Then Exit Sub

    TXTResptec.Text = _responsaveisTecnicos(index).respetec
    TXTTitulo.Text = _responsaveisTecnicos(index).titulo
    TXTCR.Text = _responsaveisTecnicos(index).xcr
    TXTCOD.Text = _responsaveisTecnicos(index).ncr
    _responsavelTecnicoId = _responsaveisTecnicos(index).Id

    EnableDelete()
    EnableEdit()
    DisableResponsavelTecnicoFields()

  End Sub


  Private Sub BTNEDITAR_Click(sender As Object, e As EventArgs) Handles BTNEDITAR.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleUpdate(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Unlocks the current tab's fields while keeping its id, so the next Salvar sends a PUT for the
  ''' same record; of the four action buttons only Salvar stays enabled until a save succeeds.
  ''' </summary>
  Private Sub HandleUpdate(activeTab As String)

    ' These case strings must match the designer tab names (case aside); a tab with any other name
    ' falls through here and in the Save, Incluir, Excluir, Importar and Exportar dispatchers.
    Select Case activeTab
        Case "TabImoveis"
            EnableImovelFields()
        Case "TabProprietarios"
            EnableProprietarioFields()
        Case "TabResponsaveisTecnicos"
            EnableResponsavelTecnicoFields()
    End Select

    EnableSave()
    DisableEdit()
    DisableDelete()
    DisableIncluir()

  End Sub

  Private Sub BTNSALVAR_Click(sender As Object, e As EventArgs) Handles BTNSALVAR.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleSave(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Saves, then refills the list whatever the reply was. The refill only rebuilds the list items,
  ''' so the text boxes and the stored id keep their values; if the save throws, the refill is
  ''' skipped.
  ''' </summary>
  Private Sub HandleSave(activeTab As String)

    Select Case activeTab
        Case "TabImoveis"
            SaveImovel()
            ObterImoveis()
        Case "TabProprietarios"
            SaveProprietario()
            ObterProprietarios()
        Case "TabResponsaveisTecnicos"
            SaveResponsavelTecnico()
            ObterResponsaveisTecnicos()
    End Select

  End Sub

  ''' <summary>
  ''' Restores the browsing state after a successful save: Salvar off, Editar, Excluir and Incluir
  ''' on. EnableDelete runs after DisableDelete, so Excluir ends enabled.
  ''' </summary>
  Private Sub HandleAfterSave()

    DisableSave()
    DisableDelete()
    EnableEdit()
    EnableDelete()
    EnableIncluir()

  End Sub

  ''' <summary>
  ''' Builds a new Imovel from the text boxes plus XCPJ; the record to write is chosen by _imovelId
  ''' in UpsertImovel's path, not by anything set here.
  ''' </summary>
  Private Sub SaveImovel()

    Dim Imovel As New Imovel()
    Imovel.cpj = XCPJ
    Imovel.imovel = TXTImovel.Text
    Imovel.proprieta = TXTProprietario.Text
    Imovel.municipio = TXTMunicipio.Text
    Imovel.estado = TXTEstado.Text
    Imovel.comarca = TXTComarca.Text
    Imovel.matricula = TXTMatricula.Text
    Imovel.cartorio = TXTCartorio.Text
    Imovel.codincra = TXTCodigoIncra.Text
    Imovel.certifica = TXTCertifica.Text
    Imovel.atrt = TXTAtrt.Text

    UpsertImovel(Imovel)

  End Sub

  ''' <summary>
  ''' Same as SaveImovel for a proprietário, addressed later by _proprietarioId.
  ''' </summary>
  Private Sub SaveProprietario()

    Dim Proprietario As New Proprietario()
    Proprietario.cpj = XCPJ
    Proprietario.proprieta = TXTProprieta.Text
    Proprietario.identifica = TXTIdentifica.Text
    Proprietario.endereco = TXTEndereco.Text
    Proprietario.cpfpj = TXTCpfcpj.Text
    Proprietario.conjuge = TXTConjuge.Text
    Proprietario.conjudenti = TXTConjuidenti.Text
    Proprietario.conjucpf = TXTConjucpf.Text

    UpsertProprietario(Proprietario)

  End Sub

  ''' <summary>
  ''' Same as SaveImovel for a responsável técnico, addressed later by _responsavelTecnicoId.
  ''' </summary>
  Private Sub SaveResponsavelTecnico()

    Dim ResponsavelTecnico As New ResponsavelTecnico()
    ResponsavelTecnico.cpj = XCPJ
    ResponsavelTecnico.respetec = TXTResptec.Text
    ResponsavelTecnico.titulo = TXTTitulo.Text
    ResponsavelTecnico.xcr = TXTCR.Text
    ResponsavelTecnico.ncr = TXTCOD.Text

    UpsertResponsavelTecnico(ResponsavelTecnico)

  End Sub

  ''' <summary>
  ''' Sends the record as indented JSON in a PUT whose path ends in _imovelId: 0 after Incluir,
  ''' otherwise the id last selected, loaded or saved. The reply is read back as an Imovel; an Id of
  ''' 0 in it is reported as a name clash and the method returns with fields still editable and
  ''' Salvar still enabled.
  ''' </summary>
  Public Sub UpsertImovel(imovel As Imovel)

    Dim url As String = $"https://cadastro-api.example/api/imoveis/{_imovelId}"
    Dim data As String
    Dim result As Imovel
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      client.Headers("content-type") = "application/json"
      Dim Parameters As Byte() = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(imovel, Newtonsoft.Json.Formatting.Indented))
      ' UploadData with method "put" sends the bytes as the request body and returns the response
      ' body, decoded here as UTF-8; an HTTP error status throws a WebException that is not caught
      ' here.
      data = System.Text.Encoding.UTF8.GetString(client.UploadData(url, "put", Parameters))
    End Using
    result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Imovel)(data)

    If (result.Id = 0) Or (result.Id = 0) Then
      MessageBox.Show("Imóvel já existe com este nome!")
      Exit Sub
    End If

    ' Storing the returned id matters after an insert: a later Editar then Salvar then goes to the
    ' new record instead of to id 0 again.
    _imovelId = result.Id
    DisableImovelFields()
    HandleAfterSave()
    MessageBox.Show("Imóvel salvo com sucesso!")

  End Sub

  ''' <summary>
  ''' Same PUT-and-check flow as UpsertImovel for proprietários, keyed by _proprietarioId and
  ''' storing the returned Id on success.
  ''' </summary>
  Public Sub UpsertProprietario(proprietario As Proprietario)

    Dim url As String = $"https://cadastro-api.example/api/proprietarios/{_proprietarioId}"
    Dim data As String
    Dim result As Proprietario
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      client.Headers("content-type") = "application/json"
      Dim Parameters As Byte() = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(proprietario, Newtonsoft.Json.Formatting.Indented))
      data = System.Text.Encoding.UTF8.GetString(client.UploadData(url, "put", Parameters))
    End Using
    result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Proprietario)(data)

    If (result.Id = 0) Or (result.Id = 0) Then
      MessageBox.Show("Proprietário já existe com este nome!")
      Exit Sub
    End If

    _proprietarioId = result.Id
    DisableProprietarioFields()
    HandleAfterSave()
    MessageBox.Show("Proprietário salvo com sucesso!")

  End Sub

  ''' <summary>
  ''' Same PUT-and-check flow for responsáveis técnicos, keyed by _responsavelTecnicoId.
  ''' </summary>
  Public Sub UpsertResponsavelTecnico(responsavelTecnico As ResponsavelTecnico)

    Dim url As String = $"https://cadastro-api.example/api/resptecs/{_responsavelTecnicoId}"
    Dim data As String
    Dim result As ResponsavelTecnico
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      client.Headers("content-type") = "application/json"
      Dim Parameters As Byte() = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(responsavelTecnico, Newtonsoft.Json.Formatting.Indented))
      data = System.Text.Encoding.UTF8.GetString(client.UploadData(url, "put", Parameters))
    End Using
    result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ResponsavelTecnico)(data)

    If (result.Id = 0) Or (result.Id = 0) Then
      MessageBox.Show("Responsável Técnico já existe com este nome!")
      Exit Sub
    End If

    _responsavelTecnicoId = result.Id
    DisableResponsavelTecnicoFields()
    HandleAfterSave()
    MessageBox.Show("Responsável Técnico salvo com sucesso!")

  End Sub

  Private Sub BTNIncluir_Click(sender As Object, e As EventArgs) Handles BTNINCLUIR.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleIncluir(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Prepares a blank entry: the id is zeroed first so the eventual PUT targets id 0, the fields
  ''' are unlocked with focus on the first one, then emptied. Of the action buttons only Salvar
  ''' stays enabled.
  ''' </summary>
  Private Sub HandleIncluir(activeTab As String)

    Select Case activeTab
        Case "TabImoveis"
            ClearImovelId()
            EnableImovelFields()
            ClearImovelFields()
        Case "TabProprietarios"
            ClearProprietarioId()
            EnableProprietarioFields()
            ClearProprietarioFields()
        Case "TabResponsaveisTecnicos"
            ClearResponsavelTecnicoId()
            EnableResponsavelTecnicoFields()
            ClearResponsavelTecnicoFields()
    End Select

    EnableSave()
    DisableIncluir()
    DisableEdit()
    DisableDelete()

  End Sub

  ''' <summary>
  ''' Public counterpart of the list selection handler for an Imovel passed in by a caller: it sets
  ''' the id and text boxes, locks the fields and enables Editar and Excluir, without touching
  ''' LBXIM's selection.
  ''' </summary>
  Public Sub LoadImovel(imovel As Imovel)

    _imovelId = imovel.Id
    TXTImovel.Text = imovel.imovel
    TXTProprietario.Text = imovel.proprieta
    TXTMunicipio.Text = imovel.municipio
    TXTEstado.Text = imovel.estado
    TXTComarca.Text = imovel.comarca
    TXTMatricula.Text = imovel.matricula
    TXTCartorio.Text = imovel.cartorio
    TXTCodigoIncra.Text = imovel.codincra
    TXTCertifica.Text = imovel.certifica
    TXTAtrt.Text = imovel.atrt

    EnableDelete()
    EnableEdit()
    DisableImovelFields()

  End Sub

  ''' <summary>
  ''' Same as LoadImovel for a Proprietario passed in by a caller.
  ''' </summary>
  Public Sub LoadProprietario(proprietario As Proprietario)

    _proprietarioId = proprietario.Id
    TXTProprieta.Text = proprietario.proprieta
    TXTIdentifica.Text = proprietario.identifica
    TXTEndereco.Text = proprietario.endereco
    TXTCpfcpj.Text = proprietario.cpfpj
    TXTConjuge.Text = proprietario.conjuge
    TXTConjuidenti.Text = proprietario.conjudenti
    TXTConjucpf.Text = proprietario.conjucpf

    EnableDelete()
    EnableEdit()
    DisableProprietarioFields()

  End Sub

  ''' <summary>
  ''' Each Enable/Disable helper below flips Enabled on one button; the handlers combine them to
  ''' keep the select, edit, save order.
  ''' </summary>
  Private Sub EnableDelete()
    BTNEXCLUIR.Enabled = True
  End Sub

  Private Sub DisableDelete()
    BTNEXCLUIR.Enabled = False
  End Sub

  Private Sub EnableSave()
    BTNSALVAR.Enabled = True
  End Sub

  Private Sub DisableSave()
    BTNSALVAR.Enabled = False
  End Sub

  Private Sub EnableEdit()
    BTNEDITAR.Enabled = True
  End Sub

  Private Sub DisableEdit()
    BTNEDITAR.Enabled = False
  End Sub

  Private Sub EnableIncluir()
    BTNINCLUIR.Enabled = True
  End Sub

  Private Sub DisableIncluir()
    BTNINCLUIR.Enabled = False
  End Sub

  ''' <summary>
  ''' Focus moves to the first field before all imóvel fields are unlocked, so typing can start at
  ''' once and Enter walks on through HandleEnterKeyPressed.
  ''' </summary>
  Private Sub EnableImovelFields()
    TXTImovel.Select()
    TXTImovel.ReadOnly = False
    TXTProprietario.ReadOnly = False
    TXTMunicipio.ReadOnly = False
    TXTEstado.ReadOnly = False
    TXTComarca.ReadOnly = False
    TXTMatricula.ReadOnly = False
    TXTCartorio.ReadOnly = False
    TXTCodigoIncra.ReadOnly = False
    TXTCertifica.ReadOnly = False
    TXTAtrt.ReadOnly = False
  End Sub

  Private Sub DisableImovelFields()
    TXTImovel.ReadOnly = True
    TXTProprietario.ReadOnly = True
    TXTMunicipio.ReadOnly = True
    TXTEstado.ReadOnly = True
    TXTComarca.ReadOnly = True
    TXTMatricula.ReadOnly = True
    TXTCartorio.ReadOnly = True
    TXTCodigoIncra.ReadOnly = True
    TXTCertifica.ReadOnly = True
    TXTAtrt.ReadOnly = True
  End Sub

  Private Sub EnableProprietarioFields()
    TXTProprieta.Select()
    TXTProprieta.ReadOnly = False
    TXTIdentifica.ReadOnly = False
    TXTEndereco.ReadOnly = False
    TXTCpfcpj.ReadOnly = False
    TXTConjuge.ReadOnly = False
    TXTConjuidenti.ReadOnly = False
    TXTConjucpf.ReadOnly = False
  End Sub

  Private Sub DisableProprietarioFields()
    TXTProprieta.ReadOnly = True
    TXTIdentifica.ReadOnly = True
    TXTEndereco.ReadOnly = True
    TXTCpfcpj.ReadOnly = True
    TXTConjuge.ReadOnly = True
    TXTConjuidenti.ReadOnly = True
    TXTConjucpf.ReadOnly = True
  End Sub

  Private Sub EnableResponsavelTecnicoFields()
    TXTResptec.Select()
    TXTResptec.ReadOnly = False
    TXTTitulo.ReadOnly = False
    TXTCR.ReadOnly = False
    TXTCOD.ReadOnly = False
  End Sub

  Private Sub DisableResponsavelTecnicoFields()
    TXTResptec.ReadOnly = True
    TXTTitulo.ReadOnly = True
    TXTCR.ReadOnly = True
    TXTCOD.ReadOnly = True
  End Sub

  ''' <summary>
  ''' With the id at 0 the next PUT goes to id 0, and a DELETE would too.
  ''' </summary>
  Private Sub ClearImovelId()
    _imovelId = 0
  End Sub

  Private Sub ClearProprietarioId()
    _proprietarioId = 0
  End Sub

  Private Sub ClearResponsavelTecnicoId()
    _responsavelTecnicoId = 0
  End Sub

  Private Sub ClearImovelFields()
    TXTImovel.Text = String.Empty
    TXTProprietario.Text = String.Empty
    TXTMunicipio.Text = String.Empty
    TXTEstado.Text = String.Empty
    TXTComarca.Text = String.Empty
    TXTMatricula.Text = String.Empty
    TXTCartorio.Text = String.Empty
    TXTCodigoIncra.Text = String.Empty
    TXTCertifica.Text = String.Empty
    TXTAtrt.Text = String.Empty
  End Sub

  Private Sub ClearProprietarioFields()
    TXTProprieta.Text = String.Empty
    TXTIdentifica.Text = String.Empty
    TXTEndereco.Text = String.Empty
    TXTCpfcpj.Text = String.Empty
    TXTConjuge.Text = String.Empty
    TXTConjuidenti.Text = String.Empty
    TXTConjucpf.Text = String.Empty
  End Sub

  Private Sub ClearResponsavelTecnicoFields()
    TXTResptec.Text = String.Empty
    TXTTitulo.Text = String.Empty
    TXTCR.Text = String.Empty
    TXTCOD.Text = String.Empty
  End Sub

    Private Sub BTNVOLTAR_Click(sender As Object, e As EventArgs) Handles BTNVOLTAR.Click
        Me.Close()
    End Sub

    Private Sub BTNEXCLUIR_Click(sender As Object, e As EventArgs) Handles BTNEXCLUIR.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleExcluir(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Deletes the current tab's record by its stored id, refills the list, then forgets the id and
  ''' clears the fields; Editar and Excluir are disabled afterwards because nothing is selected. The
  ''' reply body is not examined, so the message follows any DELETE that returns without an
  ''' exception; on the responsáveis técnicos tab it appears before the fields are cleared.
  ''' </summary>
  Private Sub HandleExcluir(activeTab As String)

    Select Case activeTab
        Case "TabImoveis"
            DeleteImovel()
            ObterImoveis()
            ClearImovelId()
            ClearImovelFields()
            MessageBox.Show("Imóvel excluído com sucesso!")
        Case "TabProprietarios"
            DeleteProprietario()
            ObterProprietarios()
            ClearProprietarioId()
            ClearProprietarioFields()
            MessageBox.Show("Proprietário excluído com sucesso!")
        Case "TabResponsaveisTecnicos"
            DeleteResponsavelTecnico()
            ObterResponsaveisTecnicos()
            MessageBox.Show("Responsável Técnico excluído com sucesso!")
            ClearResponsavelTecnicoId()
            ClearResponsavelTecnicoFields()
    End Select

    DisableEdit()
    DisableDelete()

  End Sub

  ''' <summary>
  ''' UploadValues with method "delete" and an empty form collection is how this WebClient sends an
  ''' HTTP DELETE to the path ending in _imovelId; an error status throws before HandleExcluir's
  ''' later steps.
  ''' </summary>
  Private Sub DeleteImovel()

    Dim url As String = $"https://cadastro-api.example/api/imoveis/{_imovelId.ToString}"
    Dim data As String = ""
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      data = System.Text.Encoding.UTF8.GetString(client.UploadValues(url, "delete", New Specialized.NameValueCollection()))
    End Using

  End Sub

  ''' <summary>
  ''' Same DELETE request for the proprietário identified by _proprietarioId.
  ''' </summary>
  Private Sub DeleteProprietario()

    Dim url As String = $"https://cadastro-api.example/api/proprietarios/{_proprietarioId.ToString}"
    Dim data As String = ""
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      data = System.Text.Encoding.UTF8.GetString(client.UploadValues(url, "delete", New Specialized.NameValueCollection()))
    End Using

  End Sub

  ''' <summary>
  ''' Same DELETE request for the responsável técnico identified by _responsavelTecnicoId.
  ''' </summary>
  Private Sub DeleteResponsavelTecnico()

    Dim url As String = $"https://cadastro-api.example/api/resptecs/{_responsavelTecnicoId.ToString}"
    MsgBox(url)
    Dim data As String = ""
    Using client As New Net.WebClient()
      client.Encoding = System.Text.Encoding.UTF8
      data = System.Text.Encoding.UTF8.GetString(client.UploadValues(url, "delete", New Specialized.NameValueCollection()))
    End Using

  End Sub

  ''' <summary>
  ''' Every text box KeyPress handler here forwards to HandleEnterKeyPressed, so Enter behaves like
  ''' Tab on all three tabs.
  ''' </summary>
  Private Sub TXTImovel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTImovel.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTProprieta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTProprieta.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTResptec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTResptec.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub HandleEnterKeyPressed(e As KeyPressEventArgs)

    ' Keys.Return is 13, so ChrW gives the carriage return that Enter produces in KeyPress;
    ' SendKeys queues a Tab to move focus to the next control in tab order.
    If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
      SendKeys.Send("{TAB}")
      ' Marking the key handled stops the text box from processing the Enter itself.
      e.Handled = True
    End If

  End Sub

  Private Sub TXTProprietario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTProprietario.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTMunicipio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTMunicipio.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTEstado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEstado.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTComarca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTComarca.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTMatricula_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTMatricula.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCartorio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCartorio.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCodigoIncra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCodigoIncra.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCertifica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCertifica.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTAtrt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTAtrt.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTIdentifica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTIdentifica.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCpfcpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCpfcpj.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTEndereco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEndereco.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTConjuge_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTConjuge.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTConjuidenti_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTConjuidenti.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTConjucpf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTConjucpf.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTTitulo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTitulo.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCR.KeyPress

    HandleEnterKeyPressed(e)

  End Sub

  Private Sub TXTCOD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCOD.KeyPress

    HandleEnterKeyPressed(e)

  End Sub
  Private Sub BTNIMP_Click(sender As Object, e As EventArgs) Handles BTNIMP.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleImportar(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Fills the current tab's text boxes from shared variables, and boxes with no source get the
  ''' literal "X". It changes no stored id, ReadOnly flag or button state.
  ''' </summary>
  Private Sub HandleImportar(activeTab As String)

    Select Case activeTab
        Case "TabImoveis"
            TXTImovel.Text = X02
            TXTProprietario.Text = X03
            TXTMunicipio.Text = X04
            TXTEstado.Text = X05
            TXTComarca.Text = X06
            TXTMatricula.Text = X07
            TXTCartorio.Text = "X"
            TXTCodigoIncra.Text = "X"
            TXTCertifica.Text = X08
            TXTAtrt.Text = X74
        Case "TabProprietarios"
            TXTProprieta.Text = X03
            TXTIdentifica.Text = "X"
            TXTCpfcpj.Text = X09
            TXTEndereco.Text = "X"
            TXTConjuge.Text = "X"
            TXTConjuidenti.Text = "X"
            TXTConjucpf.Text = "X"
        Case "TabResponsaveisTecnicos"
            TXTCOD.Text = X01
            TXTResptec.Text = X71
            TXTTitulo.Text = X72
            TXTCR.Text = X73
    End Select

  End Sub
  Private Sub BTNEXP_Click(sender As Object, e As EventArgs) Handles BTNEXP.Click

    Dim activeTab As TabPage = TabControl1.SelectedTab
    HandleExportar(activeTab.Name)

  End Sub

  ''' <summary>
  ''' Copies the current tab's text boxes back into the shared variables, sets FLAGBDEXP to True and
  ''' closes the form. The proprietários tab exports only TXTProprieta and TXTCpfcpj, and a tab name
  ''' matching no case leaves the flag unchanged and the form open.
  ''' </summary>
  Private Sub HandleExportar(activeTab As String)

    Select Case activeTab
        Case "TabImoveis"
            ' The imóveis tab writes back eight of its ten boxes; TXTCartorio and TXTCodigoIncra
            ' have no shared variable here.
            X02 = TXTImovel.Text
            X03 = TXTProprietario.Text
            X04 = TXTMunicipio.Text
            X05 = TXTEstado.Text
            X06 = TXTComarca.Text
            X07 = TXTMatricula.Text
            X08 = TXTCertifica.Text
            X74 = TXTAtrt.Text
            FLAGBDEXP = True
            Me.Close()
        Case "TabProprietarios"
            X03 = TXTProprieta.Text
            X09 = TXTCpfcpj.Text
            FLAGBDEXP = True
            Me.Close()
        Case "TabResponsaveisTecnicos"
            X01 = TXTCOD.Text
            X71 = TXTResptec.Text
            X72 = TXTTitulo.Text
            X73 = TXTCR.Text
            FLAGBDEXP = True
            Me.Close()
    End Select

  End Sub

    Private Sub BTNVIDEO_Click(sender As Object, e As EventArgs)
        Dim url As String = "https://youtu.be/X7_qgL64zrE?si=KvKC8MAGCwFUu3mh"
        Process.Start(url)
    End Sub
End Class
