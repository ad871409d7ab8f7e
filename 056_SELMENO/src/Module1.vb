Imports System.Net
Partial Module Module1

    ' CLIENTE
    Public XNSERIE As String, XNSERIE0 As String, XTIPO As String, XVERSAO As String, XEMAIL As String, XCGC As String, XCLIENTE As String, XCIDADE As String, XUF As String
    Public XUNAME As String, XCNAME As String, XSERIAL As String, XCHAVE As String, XNSEANT As String, XVERANT As String, XNDATA As String, XNN As String, XPP As String, XCADV As String
    Public VVXX As String, VNSERIE As String, VNSERIE0 As String, VTIPO As String, VVERSAO As String, VEMAIL As String, VCGC As String, VCLIENTE As String
    Public VCIDADE As String, VUF As String, VUNAME As String, VCNAME As String, VSERIAL As String, VCHAVE As String, VNSEANT As String, VVERANT As String
    Public VNDATA As String, VNN As String, VPP As String, VCADV As String

    Public LINHA As String

    Public JSURL As String, JSON As String, JSONU As String

    Public ARQINS As String, ARQXXX As String, ARQLOG As String, ARQTXT As String, ARQDAT As String, ARQDTH As String, ARQFTP As String
    Public ARQIPG As String, ARQ000 As String

    ' CHAVE VIRTUAL
    Public XNTIPO As String, VNTIPO As String, XIDVE As String, XIDI As String, XIDEV As String, XIDE As String
    Public VTOTD As String, VUDATA As String
    Public XIMG As String, XTXT As String

    Public VMSG As String

    ' NVYY
    Public XNVYY As String, VNVYY As String

    ' MSG TER MUDADO VERSÃO
    Public XXNSERIE As String, XXVERSAO As String
    Public VVNSERIE As String, VVVERSAO As String

    Public NOMEPROG As String
    ''' <summary>
    ''' FormVERINSERIE_Load and SUBCONREGISTROVA also set 3 when the server reply body is empty.
    ''' </summary>
    Public RETCOD As Integer   ' 0=ERRO; 1=ENCONTRADO; 2=NAO ENCONTRADO
    Public XIDS As String   ' NUMERO ID USUARIO QUE INSTALOU PROGRAMA > NAO USADO
    Public XIVE As String   ' VERSAO DO PROGRAMA QUE INSTALOU PROGRAMA > NAO USAFO
    Public XVXX As String   ' VERSAO DO PROGRAMA
    ' APP SERVICE TEM QUE USAR TLS 1.0 OU SUPERIOR > PARA API SER CHAMADA
    Public FLAG_TLS As Boolean = False
    Public VSAIR As String = "SAIR" ' X = fecha programa / SAIR = nao faz nada / ENTER = retorno

    ''' <summary>
    ''' Runs its body only once per process, so later calls cost nothing and leave the protocol
    ''' settings as they are.
    ''' </summary>
    Public Sub SET_TLS()
        ' DEFINE TLS 1.2 / TEM QUE CHAMAR ANTES DE QUALQUER WebRequest
        If FLAG_TLS Then Exit Sub
        ' The flag is set before the Try, so a failure inside is not retried on the next call.
        FLAG_TLS = True
        Try
            ' Adding TLS 1.2 with Or keeps whatever protocols were already enabled.
            ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
            ' This only raises the limit and never lowers a higher one.
            If ServicePointManager.DefaultConnectionLimit < 20 Then
                ServicePointManager.DefaultConnectionLimit = 20
            End If
        Catch
        End Try
    End Sub
End Module
