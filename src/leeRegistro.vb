' Accepts a 10-character registration, checks it with valida, and overwrites file TA_900102 in the
' working directory before closing.
Imports System.IO
Public Class leeRegistro
    Dim registro As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.TextBox1.Text.Length <> 10 Then
            MsgBox("Registro inválido")
            Exit Sub
        End If
        If valida(Me.TextBox1.Text) Then
            registro = Me.TextBox1.Text
            Dim tambor As New StreamWriter("TA_900102", False)
            tambor.WriteLine(Me.registro)
            tambor.Close()
            Me.Dispose()

        Else
            MsgBox("Registro inválido")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel clears the value and closes without writing the file.
        Me.registro = ""
        Me.Dispose()
    End Sub

End Class
