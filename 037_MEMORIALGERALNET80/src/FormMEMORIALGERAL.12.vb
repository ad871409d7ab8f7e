' Handles three buttons on the main form. The edit button passes the shared vertex arrays and the
' count XNPT to a modal FormEDITARVERTICES dialog, and refreshes the point list only if the user
' confirms. The other two buttons set VIXTIPO to 111 or 222, call SUB_MEMORIAL_GR_VAR and then
' close the form. ControlPlaces pairs a control with its left, top, width and height as Single
' values.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    Private Sub CMDEDITAR_Click(sender As System.Object, e As System.EventArgs) Handles CMDEDITAR.Click

        ' A count of zero or less stops here, so the dialog never gets empty arrays to edit.
        If XNPT <= 0 Then
            MessageBox.Show("Nao ha vertices para editar.", "EDITAR VERTICES", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim FRM As FormEDITARVERTICES = New FormEDITARVERTICES(XVERTICE, XPONTO, XDISTANCIA, XAZIMUTE, XCOORDX, XCOORDY, XCOORDZ, XSITUACAO, XCONFRONTA, XNPT)
        FRM.ShowDialog(Me)
        If FRM.Confirmado = True Then LBPONTOS_ATUALIZA()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after Confirmado has been read.
        FRM.Dispose()

    End Sub

    Private Sub CMDATUALDES_Click(sender As System.Object, e As System.EventArgs) Handles CMDATUALDES.Click
        ' VIXTIPO must be set before SUB_MEMORIAL_GR_VAR runs, because that call gets its mode
        ' from this shared field.
        VIXTIPO = 111
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDIAG_Click(sender As System.Object, e As System.EventArgs) Handles CMDIAG.Click
        VIXTIPO = 222
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Structure ControlPlaces
        Public Contrl As System.Windows.Forms.Control
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
    End Structure

End Class
