Imports System.Data.SQLite
Imports System.IO
''' <summary>
''' The chosen SQLite database, the table descriptions kept under SalidaEsquema, the lookups and
''' grids that every screen calls. Arrays are used from index 1; index 0 is never read.
''' </summary>
Module Util
    Public dataBase As String = ""

    ''' <summary>
    ''' Folder of the table descriptions; completarEsquema saves to the same folder.
    ''' </summary>
    Private Function rutaEsquema() As String
        Return Application.StartupPath & "\SalidaEsquema\"
    End Function

    ''' <summary>
    ''' Asks for the SQLite database file. Cancel keeps the database chosen before.
    ''' </summary>
    Public Sub CambiaDataBase()
        Dim dialogo As New OpenFileDialog
        dialogo.Title = "Seleccione la base de datos SQLite"
        dialogo.Filter = "Base de datos SQLite|*.db;*.db3;*.sqlite;*.sqlite3|Todos los archivos|*.*"
        If dialogo.ShowDialog() = DialogResult.OK Then
            dataBase = dialogo.FileName
        End If
        dialogo.Dispose()
    End Sub

    Public Function ConectarBD() As SQLiteConnection
        Dim cnn As New SQLiteConnection("Data Source=" & dataBase)
        cnn.Open()
        Return cnn
    End Function

    ''' <summary>
    ''' Describes every table of the database from its declared columns, and keeps the catalog
    ''' table "tablas" with one row per table.
    ''' </summary>
    Public Sub procesarEsquemaBd()
        Try
            Dim cnn As SQLiteConnection = ConectarBD()
            Dim cmd As SQLiteCommand = cnn.CreateCommand()
            Dim tablas As New List(Of String)
            cmd.CommandText = "CREATE TABLE IF NOT EXISTS tablas (nombre TEXT PRIMARY KEY)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%'"
            Dim lector As SQLiteDataReader = cmd.ExecuteReader()
            While lector.Read()
                tablas.Add(lector.GetString(0))
            End While
            lector.Close()
            cmd.CommandText = "INSERT OR IGNORE INTO tablas (nombre) VALUES (@nombre)"
            For Each tabla As String In tablas
                describeTabla(cnn, tabla)
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@nombre", tabla)
                cmd.ExecuteNonQuery()
            Next
            cnn.Close()
            MsgBox("El esquema de la base de datos ha sido procesado en la carpeta (" & rutaEsquema() & ")")
        Catch ex As Exception
            MsgBox("procesarEsquemaBd: Error con mensaje (" & ex.Message & ") en la base de datos (" & dataBase & ")")
        End Try
    End Sub

    ''' <summary>
    ''' Field i is column i of the table. Type codes: "i" for INT, "f" for REAL, FLOA or DOUB,
    ''' "s" for the rest. Keys follow the primary key order; with no primary key, field 1 is the
    ''' key, as the generators take it.
    ''' </summary>
    Private Sub describeTabla(ByVal cnn As SQLiteConnection, ByVal tabla As String)
        Dim columnas As New DataTable
        Dim adaptador As New SQLiteDataAdapter("PRAGMA table_info(""" & tabla & """)", cnn)
        adaptador.Fill(columnas)
        Dim n As Integer = columnas.Rows.Count
        Dim nombres(n), tiposCampos(n), tiposCaptura(n), tablaExistencia(n) As String
        Dim nKeys As Integer = 1
        For i As Integer = 1 To n
            Dim columna As DataRow = columnas.Rows(i - 1)
            Dim tipo As String = columna("type").ToString.ToUpper
            nombres(i) = columna("name")
            tiposCampos(i) = "s"
            If tipo.Contains("REAL") Or tipo.Contains("FLOA") Or tipo.Contains("DOUB") Then tiposCampos(i) = "f"
            If tipo.Contains("INT") Then tiposCampos(i) = "i"
            tiposCaptura(i) = "TextBox" & i
            tablaExistencia(i) = ""
            nKeys = Math.Max(nKeys, columna("pk"))
        Next
        Dim Keys(nKeys) As Integer
        Keys(1) = 1
        For i As Integer = 1 To n
            If columnas.Rows(i - 1)("pk") > 0 Then Keys(columnas.Rows(i - 1)("pk")) = i
        Next
        guardarDatosDeLaTabla(tabla, rutaEsquema(), nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
    End Sub

    ''' <summary>
    ''' Saves the description as ruta &amp; tabla &amp; ".txt", one value per line: the number of
    ''' fields, the number of keys, the field number of each key, then name, type code, capture
    ''' control and validating table of each field.
    ''' </summary>
    Public Sub guardarDatosDeLaTabla(ByVal tabla As String, ByVal ruta As String, ByVal nombres() As String, ByVal Keys() As Integer, ByVal tiposCampos() As String, ByVal tiposCaptura() As String, ByVal tablaExistencia() As String)
        Directory.CreateDirectory(ruta)
        Dim archivo As New StreamWriter(ruta & tabla & ".txt", False)
        archivo.WriteLine(UBound(nombres))
        archivo.WriteLine(UBound(Keys))
        For i As Integer = 1 To UBound(Keys)
            archivo.WriteLine(Keys(i))
        Next
        For i As Integer = 1 To UBound(nombres)
            archivo.WriteLine(nombres(i))
            archivo.WriteLine(tiposCampos(i))
            archivo.WriteLine(tiposCaptura(i))
            archivo.WriteLine(tablaExistencia(i))
        Next
        archivo.Close()
    End Sub

    ''' <summary>
    ''' The lines saved by guardarDatosDeLaTabla; a table with no description has 0 fields and 0
    ''' keys.
    ''' </summary>
    Private Function leeDescripcion(ByVal tabla As String, ByVal ruta As String) As String()
        If Not File.Exists(ruta & tabla & ".txt") Then Return New String() {"0", "0"}
        Return File.ReadAllLines(ruta & tabla & ".txt")
    End Function

    Public Function numeroCampos(ByVal tabla As String, ByRef nCampos As Integer, ByRef nKeys As Integer) As Integer
        Dim lineas() As String = leeDescripcion(tabla, rutaEsquema())
        nCampos = lineas(0)
        nKeys = lineas(1)
        Return nCampos
    End Function

    ''' <summary>
    ''' Fills the caller's arrays, sized by numeroCampos, with what guardarDatosDeLaTabla saved in
    ''' ruta.
    ''' </summary>
    Public Sub cargarDatosDeLaTabla(ByVal tabla As String, ByVal ruta As String, ByVal nombres() As String, ByVal Keys() As Integer, ByVal tiposCampos() As String, ByVal tiposCaptura() As String, ByVal tablaExistencia() As String)
        Dim lineas() As String = leeDescripcion(tabla, ruta)
        Dim nKeys As Integer = lineas(1)
        For i As Integer = 1 To nKeys
            Keys(i) = lineas(1 + i)
        Next
        For i As Integer = 1 To lineas(0)
            Dim j As Integer = 2 + nKeys + 4 * (i - 1)
            nombres(i) = lineas(j)
            tiposCampos(i) = lineas(j + 1)
            tiposCaptura(i) = lineas(j + 2)
            tablaExistencia(i) = lineas(j + 3)
        Next
    End Sub

    Public Sub cargarDescripcionTabla(ByVal tabla As String, ByVal nombres() As String, ByVal Keys() As Integer, ByVal tiposCampos() As String, ByVal tiposCaptura() As String, ByVal tablaExistencia() As String)
        cargarDatosDeLaTabla(tabla, rutaEsquema(), nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
    End Sub

    Public Sub cargarNombresYNumsLlave(ByVal tabla As String, ByVal NomLLave() As String, ByVal NumOrdenLLave() As Integer)
        Dim n As Integer = UBound(NomLLave)
        Dim tiposCampos(n), tiposCaptura(n), tablaExistencia(n) As String
        cargarDescripcionTabla(tabla, NomLLave, NumOrdenLLave, tiposCampos, tiposCaptura, tablaExistencia)
    End Sub

    ''' <summary>
    ''' Fills the combo with the first field of each row of tabla; limpiar empties it first.
    ''' </summary>
    Public Sub cargaCombo(ByVal combo As ComboBox, ByVal tabla As String, ByVal limpiar As Boolean)
        If limpiar Then combo.Items.Clear()
        Try
            Dim cnn As SQLiteConnection = ConectarBD()
            Dim cmd As SQLiteCommand = cnn.CreateCommand()
            cmd.CommandText = "SELECT * FROM " & tabla & " ORDER BY 1"
            Dim lector As SQLiteDataReader = cmd.ExecuteReader()
            While lector.Read()
                combo.Items.Add(lector(0).ToString)
            End While
            lector.Close()
            cnn.Close()
        Catch ex As Exception
            MsgBox("cargaCombo: Error con mensaje (" & ex.Message & ") en la tabla (" & tabla & ")")
        End Try
    End Sub

    ''' <summary>
    ''' Field number campo (from 1) of the row of tabla whose keys equal llaves(1..nKeys), or ""
    ''' when no row has them.
    ''' </summary>
    Public Function obtieneDescripcion(ByVal tabla As String, ByVal campo As Integer, ByVal llaves() As String) As String
        Dim nCampos, nKeys As Integer
        numeroCampos(tabla, nCampos, nKeys)
        Dim nombres(nCampos) As String
        Dim numsLlave(nKeys) As Integer
        cargarNombresYNumsLlave(tabla, nombres, numsLlave)
        Dim cnn As SQLiteConnection = ConectarBD()
        Dim cmd As SQLiteCommand = cnn.CreateCommand()
        Dim condicion As String = " WHERE "
        For i As Integer = 1 To nKeys
            If i > 1 Then condicion = condicion & " AND "
            condicion = condicion & nombres(numsLlave(i)) & " = @llave" & i
            cmd.Parameters.AddWithValue("@llave" & i, llaves(i))
        Next
        cmd.CommandText = "SELECT * FROM " & tabla & condicion
        Dim descripcion As String = ""
        Dim lector As SQLiteDataReader = cmd.ExecuteReader()
        If lector.Read() Then descripcion = lector(campo - 1).ToString
        lector.Close()
        cnn.Close()
        Return descripcion
    End Function

    ''' <summary>
    ''' Adds to ds a table with columns nombres(1..nCols) of the types named in tipos, and rows
    ''' arr(1..nRegs, 1..nCols), and shows it in grid.
    ''' </summary>
    Public Sub GeneraYMuestraElDataSetDeUnArreglo(ByVal arr(,) As String, ByVal ds As DataSet, ByVal grid As DataGridView, ByVal nombres() As String, ByVal nRegs As Integer, ByVal nCols As Integer, ByVal tipos() As String)
        Dim tabla As DataTable = ds.Tables.Add()
        For j As Integer = 1 To nCols
            tabla.Columns.Add(nombres(j), Type.GetType("System." & tipos(j)))
        Next
        For i As Integer = 1 To nRegs
            Dim renglon As DataRow = tabla.NewRow()
            For j As Integer = 1 To nCols
                renglon(j - 1) = arr(i, j)
            Next
            tabla.Rows.Add(renglon)
        Next
        grid.DataSource = tabla
    End Sub

    Public Sub escribeParent(ByVal linea As String)
        Console.WriteLine(linea)
    End Sub

    ''' <summary>
    ''' The generated screens keep a record as parallel arrays of field names and values.
    ''' </summary>
    Public Function recuperaValor(ByVal nombre As String, ByVal nombresCampos() As String, ByVal valoresCampos() As String) As String
        Return valoresCampos(Array.IndexOf(nombresCampos, nombre))
    End Function

    Public Sub cargaCampo(ByVal nombre As String, ByVal valor As String, ByVal nombresCampos() As String, ByVal valoresCampos() As String)
        valoresCampos(Array.IndexOf(nombresCampos, nombre)) = valor
    End Sub

    ''' <summary>
    ''' Whether texto converts to the type of variable.
    ''' </summary>
    Public Function validar(ByVal texto As String, ByVal variable As Object) As Boolean
        Try
            Convert.ChangeType(texto, variable.GetType())
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
