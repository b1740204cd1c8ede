''' <summary>
''' Help window opened by the "?" menu: the order of the work as the menus offer it.
''' </summary>
Public Class Ayuda

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
