''' <summary>
''' Main menu window: each menu item either runs a schema-processing step or opens a modal form. The
''' schema and updater items first check the shared Util.dataBase and prompt for a database through
''' Util.CambiaDataBase when it is empty. Each child form is shown modally and disposed once it
''' closes. On load, the culture is set before the welcome dialog opens.
''' </summary>
Public Class Melvovo



    Private Sub ProcesaElEsquemaDeLaBDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcesaElEsquemaDeLaBDToolStripMenuItem.Click
        ' Only an empty dataBase triggers the selection prompt; any non-empty value is reused as
        ' is.
        If Util.dataBase.Equals("") Then
            Util.CambiaDataBase()
        End If

        Util.procesarEsquemaBd()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one always prompts, so the user can switch even when a
    ''' database is already set.
    ''' </summary>
    Private Sub SeleccionaLaBDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeleccionaLaBDToolStripMenuItem.Click
        Util.CambiaDataBase()

    End Sub

    Private Sub ComplementaElEsquemaDeLaBDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComplementaElEsquemaDeLaBDToolStripMenuItem.Click
        If Util.dataBase.Equals("") Then
            Util.CambiaDataBase()
        End If
        Dim complementar As completarEsquema = New completarEsquema()
        ' ShowDialog blocks until the form closes, so Dispose runs only after the user finishes
        ' with it.
        complementar.ShowDialog()
        complementar.Dispose()


    End Sub

    
    Private Sub ActualizadorUnitarioToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActualizadorUnitarioToolStripMenuItem.Click
        If Util.dataBase.Equals("") Then
            Util.CambiaDataBase()
        End If
        
        Dim formActualizadorUnitario As actualizadorUnitario = New actualizadorUnitario()
        formActualizadorUnitario.ShowDialog()
        formActualizadorUnitario.Dispose()
    End Sub

    Private Sub ActualizadorTabularToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActualizadorTabularToolStripMenuItem.Click
        If Util.dataBase.Equals("") Then
            Util.CambiaDataBase()
        End If
        
        Dim formActualizadorTabular As actualizadorTabular = New actualizadorTabular()
        formActualizadorTabular.ShowDialog()
        formActualizadorTabular.Dispose()
    End Sub

    Private Sub Melvovo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Setting the culture first makes the welcome dialog and every later form use es-MX
        ' formatting.
        My.Application.ChangeCulture("es-Mx")
        Dim bienvenida As Bienvenido = New Bienvenido()
        bienvenida.ShowDialog()
        bienvenida.Dispose()
    End Sub

    Private Sub SalidaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalidaToolStripMenuItem.Click
        Me.Dispose()
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AyudaToolStripMenuItem.Click
        Dim ayuda As Ayuda = New Ayuda()
        ayuda.ShowDialog()
        ayuda.Dispose()
    End Sub
End Class
