''' <summary>
''' Main menu form whose buttons each start one task against the database named in Util.dataBase.
''' The first four buttons call Util.CambiaDataBase only when that name is empty, then open a modal
''' dialog or call Util.procesarEsquemaBd. Button5 calls Util.CambiaDataBase unconditionally.
''' </summary>
Public Class MenuPrincipalMelvovo

    Private Sub MenuPrincipalMelvovo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The check runs once, and the dialog opens even if dataBase is still empty afterwards.
        If (Util.dataBase.Equals("")) Then
            Util.CambiaDataBase()
        End If
        Dim vac As New actualizadorUnitario
        vac.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, on close, so it is released here.
        vac.Dispose()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If (Util.dataBase.Equals("")) Then
            Util.CambiaDataBase()
        End If
        Dim vact As New actualizadorTabular
        vact.ShowDialog()
        vact.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If (Util.dataBase.Equals("")) Then
            Util.CambiaDataBase()
        End If
        ' This button runs its work directly instead of opening a dialog.
        Util.procesarEsquemaBd()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If (Util.dataBase.Equals("")) Then
            Util.CambiaDataBase()
        End If
        Dim complEsq As New completarEsquema
        complEsq.ShowDialog()
        complEsq.Dispose()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' No emptiness check here, so a database already chosen can be replaced.
        Util.CambiaDataBase()
    End Sub
End Class
