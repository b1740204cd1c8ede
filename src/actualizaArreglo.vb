''' <summary>
''' A modal form that shows a two-dimensional string array in a grid, lets the user edit it, and
''' saves it to or loads it from a text file that holds one cell per line. The caller runs inicia,
''' which keeps the array reference and column metadata in fields, builds the grid through
''' GeneraYMuestraElDataSetDeUnArreglo and blocks in ShowDialog; on load, a file named after the
''' table under the Salida folder replaces the contents if it exists. Editing the second and third
''' grid columns runs validators that may open selection dialogs and rewrite the cell. Saving or
''' closing with Button1 copies grid rows back into the array from index 1, and salvada records
''' whether the contents came from or went to a file.
''' </summary>
Public Class actualizaArreglo
    Private DataSetDelArchivo As DataSet = New DataSet("Archivo")
    ''' <summary>
    ''' Holds the same array object the caller passed to inicia, so cells written here are seen by
    ''' the caller; data sits at indices starting from 1.
    ''' </summary>
    Private arr(,) As String
    Private nombreC() As String
    ''' <summary>
    ''' Number of data rows in arr; reset by inicia, by both file readers and by each copy back from
    ''' the grid.
    ''' </summary>
    Private nR As Integer
    Private nC As Integer
    Private tipoC() As String
    Private Titulo As String
    Private tabla As String
    ''' <summary>
    ''' False after inicia, True after a successful write or any read; Button1 asks about saving
    ''' only while it is False.
    ''' </summary>
    Private salvada As Boolean = False

    ''' <summary>
    ''' Filled from the second and third cells of the row being validated.
    ''' </summary>
    Private tCaptura As String
    Private tExist As String


    ''' <summary>
    ''' Runs inside the ShowDialog call in inicia, so tabla and nC are already set and a saved file
    ''' can overwrite the grid just built.
    ''' </summary>
    Private Sub actualizaArreglo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Titulo
        Call leeSiYaExiste()
    End Sub
    ''' <summary>
    ''' Must be the entry point, because Load and every handler rely on the fields set here; it
    ''' returns only after the dialog closes.
    ''' </summary>
    Public Sub inicia(ByVal t As String, ByRef arreglo(,) As String, ByRef tablaPrimaria As String, ByVal nombreCols() As String, ByRef nRegs As Integer, ByVal nCols As Integer, ByVal tipoCols() As String)
        tabla = tablaPrimaria
        arr = arreglo
        nombreC = nombreCols
        nR = nRegs
        nC = nCols
        tipoC = tipoCols
        Titulo = t
        salvada = False
        Call GeneraYMuestraElDataSetDeUnArreglo(arreglo, DataSetDelArchivo, DataGridView1, nombreCols, nRegs, nCols, tipoCols)
        Me.ShowDialog()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim resp As String
        ' The grid's last row is the empty new-row placeholder, so it is left out of the count, as
        ' are the rows past the end of arr.
        nR = Math.Min(DataGridView1.RowCount - 1, UBound(arr, 1))
        'regreso los datos al arreglo
        For i As Integer = 0 To nR - 1
            For j As Integer = 0 To nC - 1
                ' Grid row i and column j map to arr(i + 1, j + 1), so the first grid cell lands
                ' in arr(1, 1).
                arr(i + 1, j + 1) = DataGridView1.Rows.Item(i).Cells(j).Value.ToString()
            Next
        Next
        If salvada = False Then
            ' The DialogResult is compared as text, so only Yes leads to escribe.
            resp = MessageBox.Show("La información no ha sido guardada ¿Desea guardarla ahora?", "¿Guardar?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign, False).ToString
            If resp <> "Yes" Then
                ' The grid has already been copied into arr above, so the caller keeps the edits
                ' even when the user declines to save.
                ' Mono re-enables the windows that a dialog disabled when it closes, not when it is
                ' disposed.
                Me.Close()
                Me.Dispose()
                Exit Sub
            Else
                ' If escribe is cancelled at the folder dialog the form still closes below, with
                ' arr already holding the grid.
                Call escribe()
            End If
        End If
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Closes without copying the grid into arr, so edits made since the last read or save stay
    ''' only in the grid.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call escribe()
    End Sub
    ''' <summary>
    ''' Writes every cell of every row, one per line, row after row: two rows of three columns give
    ''' six lines, row 1 first. The readers rebuild rows by taking nC lines at a time.
    ''' </summary>
    Private Sub escribe()
        Dim i, j As Integer
        Dim carpetaSalida As String
        Dim nombreArchivoSalida As String
        Dim archSalida As IO.StreamWriter
        FolderBrowserDialog1.SelectedPath = Application.StartupPath & "\"
        FolderBrowserDialog1.Description = "Seleccione un directorio para generar la salida"
        If (FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel) Then
            MsgBox("Operacion cancelada ")
            Exit Sub
        End If

        carpetaSalida = FolderBrowserDialog1.SelectedPath & "\"
        nombreArchivoSalida = carpetaSalida & "TiposCapturaPara_" & tabla & ".txt"

        'regreso los datos al arreglo
        nR = Math.Min(DataGridView1.RowCount - 1, UBound(arr, 1))
        For i = 0 To nR - 1
            For j = 0 To nC - 1
                arr(i + 1, j + 1) = DataGridView1.Rows.Item(i).Cells(j).Value.ToString()
            Next
        Next

        ' abreArchivoSalida opens in append mode, so the file is emptied first; otherwise a second
        ' save would add after the old contents.
        Call inicializaArchivoSalida(nombreArchivoSalida)
        archSalida = abreArchivoSalida(nombreArchivoSalida)
        ' On an open failure arr already holds the grid, but salvada keeps its previous value.
        If archSalida Is Nothing Then Exit Sub

        For i = 0 To nR - 1
            For j = 0 To nC - 1
                archSalida.WriteLine(arr(i + 1, j + 1))
            Next
        Next
        archSalida.Close()
        salvada = True
        MsgBox("la infromacion ha sido guardada en " & nombreArchivoSalida)

    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Call lee()
    End Sub
    ''' <summary>
    ''' Same layout as escribe; the dialog filter only offers files whose names start with TiposCap.
    ''' </summary>
    Private Sub lee()
        Dim nombreArchivoEntrada As String
        Dim archEntrada As IO.StreamReader
        Dim dialogo As New OpenFileDialog
        Dim i, j As Integer

        dialogo.Filter = "Tipos De Captura |TiposCap*.txt"
        dialogo.InitialDirectory = Application.StartupPath & "\"
        dialogo.Title = "Seleccione un archivo para cargar los datos"
        If (dialogo.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
            MsgBox("Operacion cancelada )")
            Exit Sub
        End If
        nombreArchivoEntrada = dialogo.FileName

        'leo la tabla de datos
        archEntrada = abreArchivoEntrada(nombreArchivoEntrada)
        If archEntrada Is Nothing Then Exit Sub
        ' The first row is read before EndOfStream is checked, so an empty file still gives nR of
        ' 1, with ReadLine returning Nothing for each column.
        i = 0
        For j = 0 To nC - 1
            arr(i + 1, j + 1) = archEntrada.ReadLine
        Next
        i += 1
        ' The end is checked only between rows; if the line count is not a multiple of nC, the
        ' last row's missing cells get Nothing.
        While Not archEntrada.EndOfStream
            For j = 0 To nC - 1
                arr(i + 1, j + 1) = archEntrada.ReadLine
            Next
            i += 1
        End While
        nR = i
        archEntrada.Close()

        ' The grid is unbound before the old DataSet is disposed, then a fresh DataSet is built
        ' from arr.
        DataGridView1.DataSource = Nothing
        DataSetDelArchivo.Dispose()
        DataSetDelArchivo = New DataSet("Archivo")

        ' Contents just read from a file count as saved.
        salvada = True

        Call GeneraYMuestraElDataSetDeUnArreglo(arr, DataSetDelArchivo, DataGridView1, nombreC, nR, nC, tipoC)


    End Sub
    ''' <summary>
    ''' Same reading steps as lee, but from a fixed path under the startup folder, and it returns
    ''' silently when the file is absent.
    ''' </summary>
    Private Sub leeSiYaExiste()
        Dim nombreArchivoEntrada As String
        Dim archEntrada As IO.StreamReader
        Dim i, j As Integer

        nombreArchivoEntrada = Application.StartupPath & "\Salida\TiposCapturaPara_" & tabla & ".txt"
        If Not My.Computer.FileSystem.FileExists(nombreArchivoEntrada) Then Exit Sub
        archEntrada = abreArchivoEntrada(nombreArchivoEntrada)
        If archEntrada Is Nothing Then Exit Sub
        i = 0
        For j = 0 To nC - 1
            arr(i + 1, j + 1) = archEntrada.ReadLine
        Next
        i += 1
        While Not archEntrada.EndOfStream
            For j = 0 To nC - 1
                arr(i + 1, j + 1) = archEntrada.ReadLine
            Next
            i += 1
        End While
        nR = i
        archEntrada.Close()

        DataGridView1.DataSource = Nothing
        DataSetDelArchivo.Dispose()
        DataSetDelArchivo = New DataSet("Archivo")

        salvada = True

        Call GeneraYMuestraElDataSetDeUnArreglo(arr, DataSetDelArchivo, DataGridView1, nombreC, nR, nC, tipoC)

    End Sub
    ''' <summary>
    ''' Opening with append set to False creates the file or empties it; on failure only the message
    ''' is shown and the file is left as it was.
    ''' </summary>
    Private Sub inicializaArchivoSalida(ByVal archSalida As String)
        Dim sw As IO.StreamWriter = Nothing

        Try
            sw = New IO.StreamWriter(archSalida, False)
        Catch ex As Exception
            MsgBox("Archivo de entrada salida con error " & archSalida & vbCrLf & ex.Message)
            Exit Sub
        End Try
        sw.Close()
    End Sub
    ''' <summary>
    ''' Returns Nothing after showing the error, and callers check for it before writing.
    ''' </summary>
    Private Function abreArchivoSalida(ByVal archSalida As String) As IO.StreamWriter
        Dim sw As IO.StreamWriter = Nothing
        Try
            sw = New IO.StreamWriter(archSalida, True)
        Catch ex As Exception
            MsgBox("Archivo de entrada salida con error " & archSalida & vbCrLf & ex.Message)
            Return sw
        End Try
        Return sw
    End Function
    ''' <summary>
    ''' Returns Nothing after showing the error, and both readers stop when they get it.
    ''' </summary>
    Private Function abreArchivoEntrada(ByVal archEntrada As String) As IO.StreamReader
        Dim sr As IO.StreamReader = Nothing
        Try
            sr = New IO.StreamReader(archEntrada)
        Catch ex As Exception
            MsgBox("Archivo de entrada Entrada con error " & archEntrada & vbCrLf & ex.Message)
            Return sr
        End Try
        Return sr
    End Function

    ''' <summary>
    ''' ThrowException set to False stops the grid from raising the error after the message is
    ''' shown.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MessageBox.Show("Error: dato invalido", "Mensaje Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign)
        e.Cancel = False
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Clears the row message that CellValidating sets when a value fails.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        DataGridView1.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub

    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
    End Sub

    ''' <summary>
    ''' validarCampo may replace valor, and the result is written back into the cell; on failure the
    ''' row shows mensaje and e.Cancel keeps the edit open.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        Dim valor, mensaje As String
        DataGridView1.RefreshEdit()

        'recupero el indice de la columna
        Dim indiceColumna As Integer = e.ColumnIndex
        valor = e.FormattedValue.ToString
        ' Columns 1 and 2 of the current row are read as text; a cell with no value reads as "".
        tCaptura = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells(1).Value)
        tExist = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells(2).Value)
        mensaje = ""
        If validarCampo(indiceColumna, valor, mensaje) = False Then
            DataGridView1.Rows(e.RowIndex).ErrorText = mensaje
            e.Cancel = True
        End If
        ' Puts the possibly rewritten text in the cell, such as a type joined to a number from
        ' validatTipoCaptura.
        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valor
        DataGridView1.RefreshEdit()
        ' Mono commits the text as typed after this event, so the value is set again once the edit
        ' is committed.
        Dim celda As DataGridViewCell = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
        BeginInvoke(New Action(Sub() celda.Value = valor))

    End Sub

    ''' <summary>
    ''' Column numbers are zero-based grid indices, so the second and third columns are checked and
    ''' every other column passes unchanged.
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
    ''' <summary>
    ''' Text containing TEXTBOX, COMBOBOX or MASKEDTEXTBOX in any case passes as typed. Any other
    ''' value triggers a type choice through SeleccionDeArreglo and a prompt for a control number,
    ''' and valorTecleado becomes the trimmed type followed by the number, so ComboBox with 3 gives
    ''' ComboBox3.
    ''' </summary>
    Private Function validatTipoCaptura(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean
        Dim numero As Integer
        ' Options and the heading start at index 1; rows 1 to 3 of datos list the three types, and
        ' campoN of 1 matches datosV(1).
        Dim datosP(1) As String
        Dim datos(3, 1) As String
        Dim datosV() As String
        Dim campoN As Integer = 1
        ReDim datosV(campoN)
        Dim repetir As Boolean = False
        Dim respuesta As String
        Dim tipoCaptura As String
        datosP(1) = "Tipo de captura"
        datos(1, 1) = "TextBox"
        datos(2, 1) = "ComboBox"
        datos(3, 1) = "MaskedTextBox"

        Dim valor As String = valorTecleado
        If valor.ToUpper.Contains("TEXTBOX") Then
            valor = "TextBox"
            Return True
        ElseIf valor.ToUpper.Contains("COMBOBOX") Then
            valor = "ComboBox"
            Return True
        ElseIf valor.ToUpper.Contains("MASKEDTEXTBOX") Then
            valor = "MaskedTextBox"
            Return True
        Else
            datosV(1) = valorTecleado
            Dim p As New SeleccionDeArreglo
            datosV(1) = ""
            p.Inicia(datos, datosP, datosV, campoN)
            p.Dispose()
            ' The type is taken from datosV(1) after p.Inicia returns, so it is empty if that slot
            ' was not filled.
            tipoCaptura = datosV(1)
            respuesta = InputBox("Teclee el numero del control para " & tipoCaptura)
            ' A cancelled InputBox returns an empty string, which fails Integer.Parse, so the
            ' prompt loop below repeats until a whole number is entered.
            Try
                numero = Integer.Parse(respuesta)
            Catch ex As Exception
                repetir = True
                MsgBox("Debe teclear un numero")
            End Try

            While repetir
                respuesta = InputBox("Teclee el numero del controlpara " & tipoCaptura)
                repetir = False
                Try
                    numero = Integer.Parse(respuesta)
                Catch ex As Exception
                    repetir = True
                    MsgBox("Debe teclear un numero")
                End Try
            End While

            valorTecleado = tipoCaptura.Trim & numero
            Return True
        End If

    End Function

    ''' <summary>
    ''' Nothing or blank values pass unchanged. Otherwise a lookup in tablas that returns an empty
    ''' description opens Seleccion, and the value found in datos(1) afterwards replaces the typed
    ''' one; the result is always True.
    ''' </summary>
    Private Function validatablaExistencia(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean


        If valorTecleado Is Nothing Then Return True
        If valorTecleado.Trim.Equals("") Then Return True
        Dim descrip As String
        Dim datos(20) As String
        datos(1) = valorTecleado
        descrip = Util.obtieneDescripcion("tablas", 1, datos)
        If descrip.Equals("") Then
            Dim p As New Seleccion
            datos(1) = ""
            p.Inicia("tablas", datos)
            p.Dispose()
            valorTecleado = datos(1)
            descrip = Util.obtieneDescripcion("tablas", 1, datos)

        End If
        Return True

    End Function
 
End Class
