Imports System
Imports System.Data
Imports System.Data.SQLite
''' <summary>
''' Lists the rows of one table and returns the clicked row's first nKeys cell values to the caller
''' of Inicia.
''' </summary>
Public Class Seleccion
    'rutas de donde se obtendran los datos
    Dim ruta As String = "", baseDeDatos As String = "", tablaPrimaria As String = ""
    Dim condicionSelect As String = ""
    Dim stringOrder As String = ""
    ''' <summary>
    ''' Keys are stored from index 1, so a table with more than 20 keys would not fit.
    ''' </summary>
    Dim Llaves(20) As String
    Dim nCampos, nKeys, colBusqueda As Integer
    Dim cnn As SQLiteConnection
    Private Sub Seleccion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'cuando se carga la forma, esta realiza dos funciones, que son:
        'a) debera obtener los campos con los que cuenta la tabla seleccionada
        'para hacer la carga del datagrid
        '-----------------------------------------------
        'obtiene ruta de la aplicacion
        ruta = Application.StartupPath & "\"
        Dim i As Integer
        ' Load runs inside ShowDialog, so nCampos and nKeys are already set by Inicia when these
        ' arrays are sized.
        Dim NomLLave(nCampos) As String
        Dim sqlCmd As String
        Dim cmd As SQLiteCommand
        Dim adapterCreaCatalogo As SQLiteDataAdapter
        Dim DataSetDelArchivo As DataSet
        Dim NumOrdenLLave(nKeys) As Integer
        '    aqui poner la tabla a buscar
        Util.cargarNombresYNumsLlave(tablaPrimaria, NomLLave, NumOrdenLLave)
        ' Builds the order from the key names in key order, e.g. keys A and B give " ORDER BY A ,
        ' B". Index 1 is read, so nKeys must be at least 1.
        stringOrder = " ORDER BY"
        If (nKeys = 1) Then
            stringOrder = stringOrder + " " + NomLLave(NumOrdenLLave(1))
        Else
            stringOrder = stringOrder + " " + NomLLave(NumOrdenLLave(1))
            For i = 2 To nKeys
                stringOrder = stringOrder + " , " + NomLLave(NumOrdenLLave(i))
            Next
        End If
        ' The condition is inserted as written between the table name and ORDER BY, so it must be
        ' a whole clause such as "WHERE X = 1".
        If (condicionSelect.Equals("")) Then
            sqlCmd = "SELECT *  FROM " & tablaPrimaria & stringOrder
        Else
            sqlCmd = "SELECT *  FROM " & tablaPrimaria & " " & condicionSelect & stringOrder
        End If
        '    preparar conexion
        cnn = Util.ConectarBD()
        adapterCreaCatalogo = New SQLiteDataAdapter
        cmd = cnn.CreateCommand
        cmd.CommandText = sqlCmd
        adapterCreaCatalogo.SelectCommand = cmd
        DataSetDelArchivo = New DataSet("Tabla")
        Try
            adapterCreaCatalogo.Fill(DataSetDelArchivo, "Registros Disponibles")
        Catch ex As Exception
            ' The message includes the SQL text so a bad condition or table name can be seen.
            MsgBox("Seleccion: Error con mensaje (" & ex.Message & ")" _
                   & ControlChars.NewLine & "comando utilizado (" & sqlCmd & ")")
            Me.Close()
            Exit Sub
        End Try

        '    asignar origen de datos a la rejilla
        DataGridView1.DataSource = DataSetDelArchivo.Tables(0)

        Text = "Seleccion De Registros de la Tabla de " & tablaPrimaria

        'b)cargar el combo box con los nombres de los campos de la tabla
        CargaCombo()
    End Sub

    ''' <summary>
    ''' Key i is taken from grid column i - 1, so the key fields must be the first nKeys columns of
    ''' the table.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim i As Integer
        For i = 1 To nKeys
            'asignar los valores en Llaves(i) como los valores del renglon seleccionado
            Llaves(i) = Convert.ToString(DataGridView1.CurrentRow.Cells(i - 1).Value)
        Next i
        '   Cerrar forma, y regresar al formato de caja de dialogo
        cnn.Close()
        ' Llaves is a field and stays readable after Dispose, which Inicia relies on once
        ' ShowDialog returns.
        cnn.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' valorLlaves must have at least nKeys + 1 elements, since it is filled from index 1.
    ''' </summary>
    Public Sub Inicia(ByVal tablaEnviada As String, ByRef valorLlaves As String())
        tablaPrimaria = tablaEnviada
        ' Must run before ShowDialog because Load sizes its arrays from nCampos and nKeys.
        nCampos = Util.numeroCampos(tablaPrimaria, nCampos, nKeys)
        Me.ShowDialog()
        'despues la forma ha acabado
        'transferir los datos de las llaves localmente capturada a 
        'la llave enviada como parametro
        Dim i As Integer

        For i = 1 To nKeys
            valorLlaves(i) = Llaves(i)
        Next

    End Sub

    Public Sub Inicia(ByVal tablaEnviada As String, ByRef valorLlaves As String(), ByVal condicionEnviada As String)
        tablaPrimaria = tablaEnviada
        condicionSelect = condicionEnviada
        nCampos = Util.numeroCampos(tablaPrimaria, nCampos, nKeys)
        Me.ShowDialog()
        'despues la forma ha acabado
        'transferir los datos de las llaves localmente capturada a 
        'la llave enviada como parametro
        Dim i As Integer

        For i = 1 To nKeys
            valorLlaves(i) = Llaves(i)
        Next

    End Sub

    ''' <summary>
    ''' The empty first entry matches no column, so selecting it leaves colBusqueda at 0 and the
    ''' grid unsorted.
    ''' </summary>
    Public Sub CargaCombo()
        Dim i As Integer

        Dim NombreColumna As String

        ComboBox1.Items.Add("")
        For i = 0 To DataGridView1.ColumnCount - 1
            NombreColumna = DataGridView1.Columns(i).Name
            ComboBox1.Items.Add(NombreColumna)
        Next
        ComboBox1.SelectedIndex = 0
        colBusqueda = 0

    End Sub

    ''' <summary>
    ''' The search is case-insensitive and walks rows in grid order. In range mode it stops at the
    ''' first value &gt;= the argument, e.g. rows ANA, LUIS, PEDRO with "m" select PEDRO. This is
    ''' the nearest match only when the column is sorted ascending.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'se recibe el valor con que se va a buscar
        Dim argumentoBusqueda As String
        'por ahora se hara una busqueda simple, pudiendo ser tanto exacta como
        'de rango dependiendo del checkbox
        Dim i As Integer

        ' Cancel returns an empty string, which in range mode matches the first row.
        argumentoBusqueda = InputBox("Teclee el argumento de busqueda", )
        argumentoBusqueda = argumentoBusqueda.Trim.ToUpper
        For i = 0 To DataGridView1.RowCount - 1
            Dim argumento2 As String
            ' A cell whose Value is Nothing ends the search with the not-found message.
            If (DataGridView1.Rows(i).Cells(colBusqueda).Value Is Nothing) Then
                MsgBox("No se encontró el argumento de busqueda (" & argumentoBusqueda & ") en la columna (" _
                       & DataGridView1.Columns(colBusqueda).Name & ")")
                Exit Sub
            End If
            argumento2 = DataGridView1.Rows(i).Cells(colBusqueda).Value.ToString.ToUpper
            If (CheckBox1.Checked = True) Then
                If argumento2.CompareTo(argumentoBusqueda) = 0 Then
                    DataGridView1.Rows(i).Selected = True
                    DataGridView1.CurrentCell = _
                    DataGridView1.Rows(i).Cells(colBusqueda)
                    Exit Sub
                End If
            Else
                Dim comparacion As Integer = argumento2.CompareTo(argumentoBusqueda)
                ' A numeric column is sorted by number, so it is compared by number too.
                If Not TypeOf DataGridView1.Rows(i).Cells(colBusqueda).Value Is String And IsNumeric(argumento2) And IsNumeric(argumentoBusqueda) Then comparacion = CDbl(argumento2).CompareTo(CDbl(argumentoBusqueda))
                If comparacion >= 0 Then
                    DataGridView1.Rows(i).Selected = True
                    DataGridView1.CurrentCell = _
                    DataGridView1.Rows(i).Cells(colBusqueda)
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sorting ascending keeps the range search in step with the grid order.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim NombreColumna As String
        Dim i As Integer

        colBusqueda = 0
        NombreColumna = ComboBox1.SelectedItem.ToString
        For i = 0 To DataGridView1.ColumnCount - 1
            If NombreColumna = DataGridView1.Columns(i).Name Then
                'siempre ordena en ascendiente
                'seleccionar columna, ascending
                DataGridView1.Sort(DataGridView1.Columns(i), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView1.Refresh()
                colBusqueda = i
                Exit Sub
            End If
        Next i
    End Sub
End Class
