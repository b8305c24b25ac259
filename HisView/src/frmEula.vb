''' <summary>
''' The licence window (? > License): shows the licence text; Close closes it.
''' </summary>
Public Class frmEula

    Private Sub bt_Close_Click(sender As Object, e As EventArgs) Handles bt_Close.Click
        Me.Close()
    End Sub

End Class
