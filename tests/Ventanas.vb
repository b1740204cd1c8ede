Imports System.Reflection
''' <summary>
''' Drives the modal windows (ShowDialog, MsgBox, InputBox, file dialogs) that an action opens: a
''' timer that ticks inside the modal loop gives each window that opens on top the next answer, in
''' order, and closes any window left without one.
''' </summary>
Module Ventanas
    ''' <summary>
    ''' Runs accion and returns the text of each window it opened: a message box's message, else
    ''' the window's title.
    ''' </summary>
    Public Function Responder(ByVal accion As Action, ByVal ParamArray respuestas() As Action(Of Form)) As List(Of String)
        Dim textos As New List(Of String)
        Dim pendientes As New Queue(Of Action(Of Form))(respuestas)
        Dim fallo As Exception = Nothing
        Dim vistas As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Using reloj As New Timer With {.Interval = 50}
            AddHandler reloj.Tick,
                Sub()
                    Dim arriba As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                    If arriba Is Nothing OrElse Not arriba.Visible OrElse Not vistas.Add(arriba) Then Return
                    Dim mensaje As FieldInfo = arriba.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    textos.Add(If(mensaje Is Nothing, arriba.Text, mensaje.GetValue(arriba)))
                    Dim respuesta As Action(Of Form) = If(pendientes.Count > 0, pendientes.Dequeue(), Sub(f) f.Close())
                    arriba.BeginInvoke(New Action(
                        Sub()
                            Try
                                respuesta(arriba)
                            Catch ex As Exception
                                fallo = If(fallo, ex)
                                arriba.Close()
                            End Try
                        End Sub))
                End Sub
            reloj.Start()
            accion()
        End Using
        If fallo IsNot Nothing Then Throw New InvalidOperationException("Respuesta a " & textos.Last(), fallo)
        Return textos
    End Function

    Public Function Controles(ByVal padre As Control) As IEnumerable(Of Control)
        Return padre.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function

    ''' <summary>Clicks the button captioned texto.</summary>
    Public Function Pulsa(ByVal texto As String) As Action(Of Form)
        Return Sub(f) Controles(f).OfType(Of Button)().First(Function(b) b.Text = texto).PerformClick()
    End Function

    ''' <summary>Types texto in the first empty text box or combo box, then accepts.</summary>
    Public Function Escribe(ByVal texto As String) As Action(Of Form)
        Return Sub(f)
                   Controles(f).First(Function(c) (TypeOf c Is TextBox Or TypeOf c Is ComboBox) And c.Text = "").Text = texto
                   f.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>Clicks the row of the grid whose first cell is valor, as a pick in Seleccion.</summary>
    Public Function Elige(ByVal valor As String) As Action(Of Form)
        Return Sub(f)
                   Dim rejilla As DataGridView = Controles(f).OfType(Of DataGridView)().First()
                   rejilla.CurrentCell = rejilla.Rows.Cast(Of DataGridViewRow)().First(Function(r) valor.Equals(r.Cells(0).Value.ToString)).Cells(0)
                   Clic(rejilla)
               End Sub
    End Function

    ''' <summary>A click on the grid's current row, as the user picks it.</summary>
    Public Sub Clic(ByVal rejilla As DataGridView)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rejilla, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' Types texto in the combo and leaves it, as a user picks a table: its LostFocus loads it.
    ''' </summary>
    Public Sub EligeTabla(ByVal combo As ComboBox, ByVal texto As String)
        combo.Text = texto
        GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
    End Sub

    ''' <summary>Types texto in a cell of the grid and moves on, so the grid validates it.</summary>
    Public Sub Teclea(ByVal rejilla As DataGridView, ByVal renglon As Integer, ByVal columna As Integer, ByVal texto As String)
        rejilla.CurrentCell = rejilla.Rows(renglon).Cells(columna)
        rejilla.BeginEdit(True)
        rejilla.EditingControl.Text = texto
        rejilla.CurrentCell = rejilla.Rows(renglon).Cells(0)
    End Sub
End Module
