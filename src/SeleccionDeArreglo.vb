Imports System
Imports System.Data
Imports System.Data.Common
''' <summary>
''' Lists an in-memory array and writes the clicked row's first nKeys cells into the caller's key
''' array.
''' </summary>
Public Class SeleccionDeArreglo
    'devuelve los valores de las llaves que se le enviaron

    Dim Llaves() As String
    ''' <summary>
    ''' Data is 1-based: A(10, 3) gives nRegs = 10 and nCols = 3, and names are read from
    ''' nombreCols(1).
    ''' </summary>
    Dim nombreCols() As String, tipoCols() As String, arreglo(,) As String
    Dim nRegs, nCols, colBusqueda As Integer, nKeys As Integer
    Dim DataSetDelArchivo As New DataSet("Archivo")

    Private Sub SeleccionDeArreglo_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Every column is declared as String.
        Dim tipoCol(nCols) As String

        Dim i As Integer

        For i = 1 To nCols
            tipoCol(i) = "String"
        Next
        Util.GeneraYMuestraElDataSetDeUnArreglo(arreglo, DataSetDelArchivo, DataGridView1, nombreCols, nRegs, nCols, tipoCol)

    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        'esta forma asume que ya le enviaron el arreglo a trabajar, con los nombres
        'de las columnas, y la condicion de Busqueda, en las dos ultimas sub's se envian estos valores
        Dim i As Integer
        For i = 1 To nKeys
            ' Llaves is the caller's own array, so these writes reach valorLlaves with no copy
            ' after ShowDialog.
            Llaves(i) = DataGridView1.CurrentRow.Cells(i - 1).Value.ToString
        Next i

        ' Mono re-enables the windows that a dialog disabled when it closes, not when it is
        ' disposed.
        Close()
        Dispose()
    End Sub
    ''' <summary>
    ''' A should be sorted ascending by the keys. valorLlaves needs at least nKeys + 1 elements.
    ''' </summary>
    Public Sub Inicia(ByVal A(,) As String, ByVal nombreColumnas() As String, ByRef valorLlaves() As String, ByVal nLlaves As Integer)
        'recibir el arreglo que se va a trabajar, los nombres de los campos y el valor de las llaves
        'se puede enviarle mas de una llave, el arreglo debe de estar ordenado
        'en ordenada ascendiente, de acuerdo a las llaves enviadas.
        arreglo = A
        nRegs = A.GetLength(0) - 1
        nCols = A.GetLength(1) - 1
        Llaves = valorLlaves
        nombreCols = nombreColumnas
        nKeys = nLlaves

        ' Here there is no empty entry, so the search uses column 0 until a column is picked.
        Me.ComboBox1.Items.Clear()
        Dim i As Integer

        For i = 1 To nCols
            Me.ComboBox1.Items.Add(nombreColumnas(i))
        Next

        Me.ShowDialog()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'se recibe el valor con que se va a buscar
        Dim argumentoBusqueda As String
        'por ahora se hara una busqueda simple, de rango
        Dim i As Integer
        argumentoBusqueda = InputBox("Teclee el argumento de busqueda", )
        argumentoBusqueda = argumentoBusqueda.Trim.ToUpper
        For i = 0 To DataGridView1.RowCount - 1
            Dim argumento2 As String
            If (DataGridView1.Rows(i).Cells(colBusqueda).Value Is Nothing) Then
                MsgBox("No se encontró el argumento de busqueda (" & argumentoBusqueda & ") en la columna (" _
                       & DataGridView1.Columns(colBusqueda).Name & ")")
                Exit Sub
            End If
            argumento2 = DataGridView1.Rows(i).Cells(colBusqueda).Value.ToString.ToUpper
            ' Only range search here: the first value >= the argument is selected.
            If argumento2.CompareTo(argumentoBusqueda) >= 0 Then
                DataGridView1.Rows(i).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(colBusqueda)
                Exit Sub
            End If
        Next

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim NombreColumna As String
        Dim i As Integer
        colBusqueda = 0
        NombreColumna = ComboBox1.Text
        For i = 0 To nCols

            ' Grid column i is named by nombreCols(i + 1) because the names start at index 1.
            If NombreColumna = nombreCols(i + 1) Then
                'siempre ordena en ascendiente
                DataGridView1.Sort(DataGridView1.Columns(i), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView1.Refresh()
                colBusqueda = i
                Exit Sub
            End If
        Next
    End Sub

End Class
