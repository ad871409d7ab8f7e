Option Compare Text

Imports System
Imports System.Net
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.EditorInput
Imports Gssoft.Gscad.Colors
Imports Gssoft.Gscad
Imports Gssoft.Gscad.Runtime
Imports System.Threading

Partial Public Class ClassCONFRO

    Private Sub MOSTRARPROGRESSO(
        ByVal titulo As String,
        ByVal worker As ThreadStart
    )
        'FORM PROGRESSO
        Dim XFRM As New Form() With {
            .Text = titulo,
            .Width = 420,
            .Height = 130,
            .FormBorderStyle = FormBorderStyle.FixedDialog,
            .StartPosition = FormStartPosition.CenterScreen,
            .ControlBox = False,
            .MinimizeBox = False,
            .MaximizeBox = False,
            .ShowInTaskbar = False,
            .TopMost = True
        }

        Dim Xlbl As New Label()
        Dim XPB As New ProgressBar()

        Xlbl.Text = "Consultando o servidor GeoServer, aguarde..."
        Xlbl.TextAlign = ContentAlignment.MiddleCenter
        Xlbl.SetBounds(10, 15, 390, 30)

        XPB.Style = ProgressBarStyle.Marquee
        XPB.MarqueeAnimationSpeed = 30
        XPB.SetBounds(15, 55, 380, 22)

        XFRM.Controls.Add(Xlbl)
        XFRM.Controls.Add(XPB)

        'EXECUTAR CONSULTA E FECHAR O FORM AO TERMINAR
        Dim worker_run As New ThreadStart(
            Sub()
                Try
                    worker.Invoke()
                Finally
                    Try
                        If XFRM.IsHandleCreated Then
                            XFRM.BeginInvoke(New MethodInvoker(Sub() XFRM.Close()))
                        End If
                    Catch
                    End Try
                End Try
            End Sub)

        Dim worker_th As New Threading.Thread(worker_run)
        worker_th.IsBackground = True

        AddHandler XFRM.Shown,
        Sub(XO, XEV)
            worker_th.Start()
        End Sub

        Try
            XFRM.ShowDialog()
        Catch
            worker.Invoke()
        End Try
        XFRM.Dispose()
    End Sub

    <Gssoft.Gscad.Runtime.LispFunction("FCCONSULTASIGEF")>
    Function FCCONSULTASIGEF(
        ByVal rbfArgs As ResultBuffer
    ) As ResultBuffer

        Dim XCOD As String = ""
        Try
            Dim args As Array = rbfArgs.AsArray()
            If args.Length > 0 Then
                XCOD = CStr(DirectCast(args.GetValue(0),
                    TypedValue
                ).Value).Trim()
            End If
        Catch
            XCOD = ""
        End Try
        If XCOD = "" Then
            Return New ResultBuffer(
                New TypedValue(LispDataType.Text,
                "ERRO: CODIGO NAO INFORMADO"))
        End If

        'TLS 1.2
        Try
            System.Net.ServicePointManager.SecurityProtocol =
            System.Net.SecurityProtocolType.Tls12
        Catch
        End Try
        Try
            System.Net.ServicePointManager.SecurityProtocol =
            System.Net.ServicePointManager.SecurityProtocol _
            Or System.Net.SecurityProtocolType.Tls11
        Catch
        End Try

        'RESULTADOS DA WORKER THREAD
        Dim XCAMPOS() As String = {
            "codigo_imo",
            "parcela_co"
        }
        Dim XERR As String = ""
        Dim XFEATS As List(Of String) = Nothing

        Dim worker As New Threading.ThreadStart(
            Sub()
                'CONSULTAR POR CODIGO DO IMOVEL OU DA PARCELA
                Dim IX As Integer
                For IX = 0 To XCAMPOS.Length - 1
                    Dim XJSON As String = ""
                    Try
                        XJSON = SIGEFBAIXAR(
                            XCAMPOS(IX),
                            XCOD)
                    Catch Ew As System.Net.WebException
                        XERR = "ERRO: FALHA DE CONEXAO - " _
                            & Ew.Message
                        XJSON = ""
                    Catch Ex As System.Exception
                        XERR = "ERRO: " & Ex.Message
                        XJSON = ""
                    End Try
                    If XJSON <> "" Then
                        Dim Fs As List(Of String) _
                            = SNCIFEATURES(XJSON)
                        If Fs.Count > 0 Then
                            XFEATS = Fs
                            Exit For
                        End If
                    End If
                Next
            End Sub)
        MOSTRARPROGRESSO(
            "CONSULTANDO SIGEF (3a. NORMA)...",
            worker)

        If XFEATS Is Nothing OrElse XFEATS.Count = 0 Then
            If XERR <> "" Then
                Return New ResultBuffer(
                    New TypedValue(
                        LispDataType.Text, XERR))
            End If
            Return New ResultBuffer(
                New TypedValue(LispDataType.Nil))
        End If

        'REUNIR RESULTADOS DA CONSULTA, UM BLOCO POR
        'IMOVEL (CABECALHO + TODOS OS PONTOS DE TODOS
        'OS POLIGONOS)
        Dim XTUDO As New ResultBuffer()
        XTUDO.Add(
            New TypedValue(
                LispDataType.ListBegin))

        Dim IXFEAT As Integer
        For IXFEAT = 0 To XFEATS.Count - 1

            Dim XFEAT As String =
                XFEATS(IXFEAT)

            'MONTAR LISTA DE PONTOS DE CADA FEICAO
            '(CABECALHO + PONTOS)
            XTUDO.Add(
                New TypedValue(
                    LispDataType.ListBegin))

            'CABECALHO DO IMOVEL
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "nome_area"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "codigo_imo"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "parcela_co"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "art"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "rt"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "status"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "situacao_i"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "registro_m"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "municipio_"))
            )
            XTUDO.Add(
                New TypedValue(
                    LispDataType.Text,
                    SNCIPROP(XFEAT, "uf_id"))
            )

            'TODOS OS POLIGONOS DO IMOVEL SIGEF VEM NUMA
            'SO COLECAO
            'LISTA: COORDENADAS => LON, LAT, VIRTUAL
            Dim Xptos As List(Of Double()) _
                = SIGEFPTS(SNCICOORDS(XFEAT))

            XTUDO.Add(
                New TypedValue(
                    LispDataType.ListBegin))

            'PONTOS DO IMOVEL =  LAT, LON, VIRTUAL
            Dim IXPT As Integer
            For IXPT = 0 To Xptos.Count - 1
                XTUDO.Add(
                    New TypedValue(
                    LispDataType.ListBegin))
                XTUDO.Add(
                    New TypedValue(
                        LispDataType.Double,
                        Xptos(IXPT)(1)))
                XTUDO.Add(
                    New TypedValue(
                        LispDataType.Double,
                        Xptos(IXPT)(0)))
                XTUDO.Add(
                    New TypedValue(
                        LispDataType.Double,
                        Xptos(IXPT)(2)))
                XTUDO.Add(
                    New TypedValue(
                    LispDataType.ListEnd))
            Next
            XTUDO.Add(
                New TypedValue(
                    LispDataType.ListEnd))
            XTUDO.Add(
                New TypedValue(
                    LispDataType.ListEnd))

        Next

        XTUDO.Add(
            New TypedValue(
                LispDataType.ListEnd))
        Return XTUDO

    End Function

    'FC PARA BAIXAR SIGEF
    Private Function SIGEFBAIXAR(
        ByVal XCAMPO As String,
        ByVal XCOD As String
    ) As String

        Return GEOSBAIXAR("SIGEF", "SIGEF:SIGEF-Brasil",
            XCAMPO, XCOD)

    End Function

    'PONTOS DO SIGEF: LON, LAT E VALOR VIRTUAL QUANDO HOUVER
    Private Function SIGEFPTS(
        ByVal XBLOCO As String
    ) As List(Of Double())

        Dim XNUMS As List(Of Double) = SNCINUMS(XBLOCO)
        Dim XPASSO As Integer = SIGEFPASSO(XBLOCO)
        If XPASSO < 2 Then XPASSO = 2

        Dim XPTS As New List(Of Double())
        Dim IX As Integer = 0
        While IX + 1 < XNUMS.Count
            Dim XPT(2) As Double
            XPT(0) = XNUMS(IX)
            XPT(1) = XNUMS(IX + 1)
            If XPASSO >= 3 AndAlso IX + 2 < XNUMS.Count Then
                XPT(2) = XNUMS(IX + 2)
            Else
                XPT(2) = 0
            End If
            XPTS.Add(XPT)
            IX += XPASSO
        End While
        Return XPTS

    End Function

    'QUANTIDADE DE VALORES POR COORDENADA
    Private Function SIGEFPASSO(
        ByVal XBLOCO As String
    ) As Integer

        Dim XABRE As Integer = -1
        Dim IX As Integer
        For IX = 0 To XBLOCO.Length - 1
            Dim XC As Char = XBLOCO(IX)
            If XC = "["c Then
                XABRE = IX
            ElseIf XC = "]"c Then
                If XABRE >= 0 Then
                    Dim XTRECHO As String =
                        XBLOCO.Substring(XABRE + 1, IX - XABRE - 1)
                    Dim XQTD As Integer = 1
                    Dim XDIGITO As Boolean = False
                    Dim JX As Integer
                    For JX = 0 To XTRECHO.Length - 1
                        Dim XCC As Char = XTRECHO(JX)
                        If XCC >= "0"c And XCC <= "9"c Then XDIGITO = True
                        If XCC = ","c Then XQTD += 1
                    Next
                    If XDIGITO Then Return XQTD
                End If
                XABRE = -1
            End If
        Next
        Return 2

    End Function

End Class
