Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.DatabaseServices

Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class SELMENO

    ' ============================================================
    '   v9721.17 - Barra de progresso real usando System.Threading.
    '   O form roda em uma thread separada. Nos retornos de _upd
    '   e _msg, marshalamos atualizacao com Control.Invoke.
    '   Fim: _close.
    ' ============================================================

    ' ---------- Form puro ----------
    Private Class FrmBarProg

        Inherits Form

        ''' <summary>
        ''' These controls are public so the worker-thread lambda and the Invoke callbacks can set
        ''' them directly. They must only be touched on the thread that runs the form.
        ''' </summary>
        Public PbBarra As Windows.Forms.ProgressBar
        Public LbTitulo As Windows.Forms.Label
        Public LbMsg As Windows.Forms.Label

        ''' <summary>
        ''' The first character of pos picks the vertical place (T top, B bottom, anything else
        ''' middle). The second picks the horizontal place (L left, R right, anything else
        ''' centered). So "TL" puts the form 10 px from the top-left of the working area, and "XX"
        ''' centers it.
        ''' </summary>
        Public Sub New(ByVal pos As String)

            ' XPOS: 2 chars. Default BR.
            Me.Text = ""
            Me.Size = New Size(420, 110)
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.StartPosition = FormStartPosition.Manual
            Me.TopMost = True
            Me.ShowInTaskbar = False
            Me.ControlBox = False

            Dim wa As Rectangle = Windows.Forms.Screen.PrimaryScreen.WorkingArea
            ' pos must not be Nothing, or ToUpper throws. BarProgInit always passes a string.
            Dim XP As String = pos.ToUpper().Trim()
            If XP.Length < 2 Then XP = "BR"
            Dim pv As Char = XP(0)
            Dim ph As Char = XP(1)

            Dim x As Integer
            Select Case ph
                Case "L"c
                    x = wa.Left + 10
                Case "R"c
                    ' Me.Width is the 420 set above, so a working area starting at 0 with width
                    ' 1920 gives x = 1920 - 420 - 10 = 1490.
                    x = wa.Right - Me.Width - 10
                Case Else
                    x = wa.Left + (wa.Width - Me.Width) \ 2
            End Select

            Dim y As Integer
            Select Case pv
                Case "T"c
                    y = wa.Top + 10
                Case "B"c
                    ' Bottom placement uses the fixed height of 110 in the same way, keeping a 10
                    ' px margin from the bottom of the working area, above the taskbar.
                    y = wa.Bottom - Me.Height - 10
                Case Else
                    y = wa.Top + (wa.Height - Me.Height) \ 2
            End Select

            Me.Location = New Point(x, y)

            ' Titulo ("MENSAGEM DE PROGRESSO")
            LbTitulo = New Windows.Forms.Label()
            LbTitulo.AutoSize = False
            LbTitulo.Size = New Size(400, 18)
            LbTitulo.Location = New Point(8, 6)
            LbTitulo.Font = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Bold)
            LbTitulo.ForeColor = Drawing.Color.FromArgb(26, 58, 108)

            ' Barra
            PbBarra = New Windows.Forms.ProgressBar()
            PbBarra.Size = New Size(400, 18)
            PbBarra.Location = New Point(8, 28)
            PbBarra.Minimum = 0
            PbBarra.Maximum = 100
            PbBarra.Value = 0
            PbBarra.Style = ProgressBarStyle.Continuous

            ' Mensagem
            LbMsg = New Windows.Forms.Label()
            LbMsg.AutoSize = False
            LbMsg.Size = New Size(400, 16)
            LbMsg.Location = New Point(8, 52)
            LbMsg.Font = New Drawing.Font("Segoe UI", 8.0!)
            LbMsg.ForeColor = Drawing.Color.DimGray

            Me.Controls.Add(LbTitulo)
            Me.Controls.Add(PbBarra)
            Me.Controls.Add(LbMsg)

            Me.BackColor = Drawing.Color.WhiteSmoke

        End Sub

    End Class

    ' ---------- Estado da barra ----------

    Private Shared _bpFrm As FrmBarProg = Nothing
    ''' <summary>
    ''' The stored thread marks which bar is current. A starting thread that no longer finds itself
    ''' stored here discards its form.
    ''' </summary>
    Private Shared _bpThread As Thread = Nothing
    ''' <summary>
    ''' The lock guards the publishing and clearing of _bpFrm and _bpThread between the host thread
    ''' and the bar's own thread.
    ''' </summary>
    Private Shared ReadOnly _bpLock As New Object()



    ' ============================================================
    '   BARPROG-INIT
    '     Inicio: (XTITULO XTOTAL [XPOS])
    '     XPOS 2 chars (vertical + horizontal). Default BR.
    '     Retorno: 1 (ok) / 0 (erro)
    ' ============================================================
    <LispFunction("BARPROG-INIT")>
    Public Function BarProgInit(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        ' Returns the short integer 1 on success, or 0 for any exception, such as missing or
        ' non-numeric arguments.
        Try
            Dim arglist As Array = rbfArgs.AsArray()

            Dim XTITULO As String = CType(arglist.GetValue(0), TypedValue).Value.ToString().Trim()
            Dim XTOTAL As Integer = CInt(CType(arglist.GetValue(1), TypedValue).Value)
            Dim XPOS As String = "BR"
            If arglist.Length >= 3 Then
                XPOS = CType(arglist.GetValue(2), TypedValue).Value.ToString().Trim()
            End If

            ' A total below 1 becomes 100, so Maximum is at least 1 and BARPROG-UPD never divides
            ' by zero.
            If XTOTAL < 1 Then XTOTAL = 100

            ' Fecha instancia anterior se existir
            BarProgFechar()

            ' Any previous bar is closed first, then the new thread is stored in _bpThread before
            ' it starts, so its identity check finds itself.
            _bpThread = New Thread(
                Sub()
                    Dim frm As New FrmBarProg(XPOS)
                    frm.LbTitulo.Text = XTITULO
                    frm.PbBarra.Maximum = XTOTAL
                    frm.PbBarra.Value = 0
                    ' Cria o handle nesta thread antes de publicar o form
                    Dim h As IntPtr = frm.Handle
                    ' If another BARPROG-INIT replaced _bpThread in the meantime, this form is
                    ' disposed and the thread ends without showing it.
                    SyncLock _bpLock
                        If _bpThread IsNot Thread.CurrentThread Then
                            frm.Dispose()
                            Return
                        End If
                        _bpFrm = frm
                    End SyncLock
                    ' Application.Run keeps a message loop on this thread until the form closes,
                    ' and Invoke calls depend on that loop.
                    Windows.Forms.Application.Run(frm)

                End Sub)
            ' Windows Forms needs a single-threaded apartment. IsBackground lets the host process
            ' exit even if the bar is never closed.
            _bpThread.SetApartmentState(ApartmentState.STA)
            _bpThread.IsBackground = True
            _bpThread.Start()

            ' Espera curta para o handle estar pronto antes de retornar
            Dim i As Integer = 0
            ' Waits at most 50 × 20 ms = 1 s for the form to be published. On timeout it still
            ' returns 1, and BARPROG-UPD and BARPROG-MSG do nothing until the form appears.
            Do Until (_bpFrm IsNot Nothing AndAlso _bpFrm.IsHandleCreated) OrElse i >= 50
                Threading.Thread.Sleep(20)
                i += 1
            Loop

            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(1)))

        Catch
            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(0)))
        End Try

    End Function

    ' ============================================================
    '   BARPROG-UPD
    '     Posiciona a barra em XTOT. Usa Control.Invoke para marshall
    '     na thread da UI.
    '     (XTOT) - Retorno: 1 (ok) / 0 (erro)
    ' ============================================================
    <LispFunction("BARPROG-UPD")>
    Public Function BarProgUpd(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Try
            Dim arglist As Array = rbfArgs.AsArray()
            Dim XTOT As Integer = CInt(CType(arglist.GetValue(0), TypedValue).Value)

            If _bpFrm IsNot Nothing AndAlso _bpFrm.IsHandleCreated Then
                ' Invoke is synchronous: the LISP call waits until the UI thread has applied the
                ' change. If the form closes between the check and the Invoke, the exception is
                ' caught and 0 is returned.
                _bpFrm.Invoke(
                    Sub()
                        ' The value is clamped to 0..Maximum. The percentage uses floating-point
                        ' division and CInt, which rounds halves to even, so with Maximum 40 and
                        ' XTOT 10 it is 25, and with Maximum 8 and XTOT 1 (12.5) it is 12.
                        If XTOT > _bpFrm.PbBarra.Maximum Then XTOT = _bpFrm.PbBarra.Maximum
                        If XTOT < 0 Then XTOT = 0
                        _bpFrm.PbBarra.Value = XTOT
                        Dim pct As Integer = CInt((XTOT * 100) / _bpFrm.PbBarra.Maximum)
                        _bpFrm.Text = "TOPOCAD2000  " & pct & "%"
                    End Sub)
            End If

            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(1)))

        Catch
            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(0)))
        End Try

    End Function

    ' ============================================================
    '   BARPROG-MSG
    '     Atualiza mensagem sob a barra. (XMSG) - Retorno: 1/0
    ' ============================================================
    <LispFunction("BARPROG-MSG")>
    Public Function BarProgMsg(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Try
            Dim arglist As Array = rbfArgs.AsArray()
            Dim XMSG As String = CType(arglist.GetValue(0), TypedValue).Value.ToString().Trim()

            ' Does nothing while no form is published, yet still returns 1.
            If _bpFrm IsNot Nothing AndAlso _bpFrm.IsHandleCreated Then
                _bpFrm.Invoke(
                    Sub()
                        _bpFrm.LbMsg.Text = XMSG
                    End Sub)
            End If

            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(1)))

        Catch
            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(0)))
        End Try

    End Function

    ' ============================================================
    '   BARPROG-CLOSE
    '     Fecha a barra. Retorno: 1/0.
    ' ============================================================
    <LispFunction("BARPROG-CLOSE")>
    Public Function BarProgClose(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Try
            ' Shares its closing logic with BARPROG-INIT, so calling it with no bar open just
            ' returns 1.
            BarProgFechar()
            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(1)))
        Catch
            Return New ResultBuffer(New TypedValue(LispDataType.Int16, CShort(0)))
        End Try

    End Function

    ' ============================================================
    '   Helper: fecha o Form e a Thread (se ainda vivos).
    '   Idempotente.
    ' ============================================================
    Private Shared Sub BarProgFechar()

        Dim frm As FrmBarProg
        Dim thr As Thread
        ' Both references are taken and cleared under the lock. A second call finds Nothing and
        ' does nothing, and a thread still starting sees _bpThread changed and disposes its own
        ' form.
        SyncLock _bpLock
            frm = _bpFrm
            thr = _bpThread
            _bpFrm = Nothing
            _bpThread = Nothing
        End SyncLock

        Try
            If frm IsNot Nothing AndAlso frm.IsHandleCreated Then
                ' Close runs on the form's own thread. Closing the form passed to Application.Run
                ' ends its message loop, which lets the thread finish.
                frm.Invoke(Sub()
                               frm.Close()
                           End Sub)
            End If
        Catch
        End Try

        Try
            If thr IsNot Nothing AndAlso thr.IsAlive Then
                ' Waits up to 500 ms for the thread to end. A thread still alive after that is
                ' left to finish as a background thread.
                thr.Join(500)
            End If
        Catch
        End Try

    End Sub

End Class
