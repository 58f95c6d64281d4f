''' <summary>
''' Form whose cancel button sets DialogResult.Cancel, which closes it when shown modally.
''' </summary>
Public Class frmCom

    Private Sub butCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
