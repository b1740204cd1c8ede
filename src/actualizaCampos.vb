''' <summary>
''' A modal dialog that shows a two-dimensional string array in a grid, lets the user edit it, and
''' writes the edits back into the same array. The caller calls inicia, which stores the array,
''' column names, counts and types in fields and then opens the dialog. The Load handler passes
''' those fields to Util.GeneraYMuestraElDataSetDeUnArreglo to fill the grid. While the user edits,
''' CellValidating checks and may rewrite values in grid columns 1 and 2. Button1 copies the grid
''' back into the array and closes; Button2 closes without copying.
''' </summary>
Public Class actualizaCampos
    ''' <summary>
    ''' Passed to Util.GeneraYMuestraElDataSetDeUnArreglo together with the grid when the form
    ''' loads.
    ''' </summary>
    Dim DataSetDelArchivo As New DataSet("Archivo")
    Private arr(,) As String
    Private nombreC() As String
    Private nR, nC As Integer
    Private tipoC() As String
    Private Titulo As String
    Private tabla As String
    Private salvada As Boolean = False
    ''' <summary>
    ''' Overwritten on every cell validation with the text of columns 1 and 2 of the row being
    ''' validated.
    ''' </summary>
    Private tCaptura As String
    Private tExist As String

    Private Sub actualizaCampos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label1.Text = Titulo
        Util.GeneraYMuestraElDataSetDeUnArreglo(arr, DataSetDelArchivo, DataGridView1, nombreC, nR, nC, tipoC)
    End Sub
    ''' <summary>
    ''' Call this instead of Show, because Load reads the fields set here. The array field refers to
    ''' the caller's array, so writes made by Button1 reach the caller. ShowDialog blocks, so those
    ''' writes are already done when inicia returns.
    ''' </summary>
    Public Sub inicia(ByVal t As String, ByRef arreglo(,) As String, _
                      ByRef tablaPrimaria As String, ByVal nombreCols() As String, _
                      ByRef nRegs As Integer, ByVal nCols As Integer, _
                       ByVal tipoCols() As String)
        tabla = tablaPrimaria
        arr = arreglo
        nombreC = nombreCols
        nR = nRegs
        nC = nCols
        tipoC = tipoCols
        Titulo = t
        salvada = False
        Me.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The last grid row is the empty new-row placeholder, so it is not copied, nor any row past
        ' the end of arr.
        nR = Math.Min(DataGridView1.RowCount - 1, UBound(arr, 1))
        Dim r, c As Integer
        ' The array is 1-based: grid cell (r, c) goes to arr(r + 1, c + 1). For example, with 3
        ' data rows plus the new row and UBound 10, nR is 3, and grid rows 0 to 2 fill arr rows 1
        ' to 3.
        For r = 0 To nR - 1
            For c = 0 To nC - 1
                arr(r + 1, c + 1) = DataGridView1.Rows(r).Cells(c).Value.ToString
            Next
        Next
        ' Mono re-enables the windows that a dialog disabled when it closes, not when it is
        ' disposed.
        Close()
        Dispose()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
        Dispose()
    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

        MessageBox.Show("Error: dato invalido", "Mensaje Error", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, _
                        MessageBoxDefaultButton.Button1, _
                        MessageBoxOptions.RightAlign)
        ' Once the message is shown, the grid raises no exception of its own, and the edit is not
        ' held in the cell.
        e.Cancel = False
        e.ThrowException = False
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' Removes the row error that CellValidating may have set.
        DataGridView1.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub

    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter


    End Sub
    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        DataGridView1.RefreshEdit()
        Dim columnIndex As Integer = e.ColumnIndex
        Dim errorMessage As String
        Dim valorCapturado As String = e.FormattedValue.ToString()
        tCaptura = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells(1).Value)
        tExist = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells(2).Value)
        errorMessage = ""
        ' validarCampo can replace valorCapturado through ByRef. The cell is then written with
        ' that value whether or not validation failed.
        If Not validarCampo(columnIndex, valorCapturado, errorMessage) Then
            DataGridView1.Rows(e.RowIndex).ErrorText =
           errorMessage
            e.Cancel = True
        End If


        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valorCapturado
        DataGridView1.RefreshEdit()
        ' Mono commits the text as typed after this event, so the value is set again once the edit
        ' is committed.
        Dim celda As DataGridViewCell = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
        BeginInvoke(New Action(Sub() celda.Value = valorCapturado))

    End Sub
    ''' <summary>
    ''' Only columns 1 and 2 are checked; any other column is accepted unchanged.
    ''' </summary>
    Private Function validarCampo(ByVal columna As Integer, ByRef valor As String, ByRef mensaje As String) As Boolean
        Select Case columna
            Case 1
                Return validatTipoCaptura(valor, mensaje)
            Case 2
                Return validatablaExistencia(valor, mensaje)
            Case Else
                Return True
        End Select
    End Function
    Private Function validatTipoCaptura(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean
        Dim arrTipos(3, 1) As String
        Dim resp() As String
        ReDim resp(1)
        Dim repetir As Boolean = False
        Dim colC As Integer = 1
        Dim nombreCol(1) As String
        nombreCol(1) = "Tipo de captura"
        arrTipos(1, 1) = "TextBox"
        arrTipos(2, 1) = "ComboBox"
        arrTipos(3, 1) = "MaskedTextBox"

        Dim ti As String
        Dim res As String
        Dim tipoCaptura As String
        Dim dato As Integer
        ti = valorTecleado
        ' Any text containing TEXTBOX is accepted as typed, and this includes MaskedTextBox. For
        ' example, "maskedtextbox3" returns True at this first test.
        If ti.ToUpper.Contains("TEXTBOX") Then
            ti = "TextBox"
            Return True
        ElseIf ti.ToUpper.Contains("COMBOBOX") Then
            ti = "ComboBox"
            Return True
        ElseIf ti.ToUpper.Contains("MASKEDTEXTBOX") Then
            ti = "MaskedTextBox"
            Return True
        End If
        resp(1) = valorTecleado
        Dim seleccion As SeleccionDeArreglo = New SeleccionDeArreglo
        resp(1) = ""
        ' When no type name matches, the user picks one of the three types in a list, and the
        ' choice is read back from resp(1).
        seleccion.Inicia(arrTipos, nombreCol, resp, colC)
        seleccion.Dispose()
        tipoCaptura = resp(1)
        res = InputBox("Teclee el numero del control para " & tipoCaptura)
        Try
            dato = Integer.Parse(res)
        Catch ex As Exception
            repetir = True
            MsgBox("Debe teclear un numero")
        End Try

        ' Re-prompts until Integer.Parse succeeds. A cancelled InputBox returns an empty string,
        ' which fails to parse, so the prompt appears again.
        Do While repetir
            res = InputBox("Teclee el numero del controlpara " & tipoCaptura)
            repetir = False
            Try
                dato = Integer.Parse(res)
            Catch ex As Exception
                repetir = True
                MsgBox("Debe teclear un numero")
            End Try
        Loop
        ' The cell value becomes the type name followed by the number, for example "ComboBox" and
        ' 2 give "ComboBox2".
        valorTecleado = tipoCaptura.Trim & dato

        Return True
    End Function
    Private Function validatablaExistencia(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean
        Dim resp() As String
        Dim res As String
        ' An empty or missing table name is accepted without any lookup.
        If valorTecleado Is Nothing Then
            Return True
        ElseIf valorTecleado.Trim.Equals("") Then
            Return True
        End If
        ReDim resp(20)
        resp(1) = valorTecleado

        ' An empty description means the name was not found in "tablas". The user then picks a
        ' table, and the picked name replaces the cell value. The function always returns True, so
        ' this column never cancels an edit.
        res = Util.obtieneDescripcion("tablas", 1, resp)
        If res.Equals("") Then
            Dim seleccion As Seleccion = New Seleccion
            resp(1) = ""
            seleccion.Inicia("tablas", resp)
            seleccion.Dispose()
            valorTecleado = resp(1)
            res = Util.obtieneDescripcion("tablas", 1, resp)
        End If

        Return True
    End Function
End Class
