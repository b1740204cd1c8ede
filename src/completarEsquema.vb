' Lets the user pick a table and edit each field's capture type and the table used to validate it,
' either for all fields or only for the key fields, or define a new view from scratch. Leaving
' ComboBox1 loads the chosen table's schema into form-level parallel arrays, which the two edit
' buttons then read and write back. Each button copies values into a 1-based grid and hands it to
' actualizaCampos for editing. After a Yes confirmation, the changes are saved through
' guardarDatosDeLaTabla into the folder in ruta.
Imports System.Data.SQLite
Public Class completarEsquema
    Dim ruta As String
    Dim tablaPrimaria As String
    ''' <summary>
    ''' Counts and parallel arrays for the selected table, filled when ComboBox1 loses focus; loops
    ''' start at 1, so element 0 of each array is unused and index k means the k-th field.
    ''' </summary>
    Dim nCampos, nKeys As Integer
    Dim i As Integer
    Dim nombres() As String
    Dim valores() As String
    Dim tiposCampos() As String
    Dim tiposCaptura() As String
    Dim tablaExistencia() As String
    ''' <summary>
    ''' Keys(j) holds the field index of the j-th key and is used to reach into the parallel field
    ''' arrays.
    ''' </summary>
    Dim Keys() As Integer
    Private Sub completarEsquema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Folder that the schema load and save helpers use, also shown to the user after a save.
        ruta = Application.StartupPath & "\SalidaEsquema\"
        cargaCombo(Me.ComboBox1, "tablas", True)
    End Sub

    ''' <summary>
    ''' The edit buttons depend on this having run, so a table must be chosen and the combo left
    ''' before they are used.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        tablaPrimaria = Me.ComboBox1.Text
        ' These locals shadow the fields so the arrays can be sized from the counts; the
        ' assignments at the end copy everything into the fields.
        Dim nCampos, nKeys As Integer
        nCampos = numeroCampos(tablaPrimaria, nCampos, nKeys)
        ' Dim x(n) gives indices 0..n, so a table with 5 fields gets 6 slots and uses 1..5.
        Dim nombres(nCampos) As String
        Dim valores(nCampos) As String
        Dim tiposCampos(nCampos) As String
        Dim tiposCaptura(nCampos) As String
        Dim tablaExistencia(nCampos) As String
        Dim Keys(nKeys) As Integer
        cargarDatosDeLaTabla(tablaPrimaria, ruta, nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
        Me.nCampos = nCampos
        Me.nKeys = nKeys
        Me.nombres = nombres
        Me.valores = valores
        Me.tiposCampos = tiposCampos
        Me.tiposCaptura = tiposCaptura
        Me.tablaExistencia = tablaExistencia
        Me.Keys = Keys
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        ' Grid rows 1..nCampos; columns 1..3 hold name, capture type and validation table, and row
        ' and column 0 stay unused.
        Dim datos(nCampos, 3) As String
        Dim nF As Integer
        Dim tabla() As String
        Dim captura() As String
        Dim respuesta As String

        ' tabla carries the column headers and captura the type of each column, both 1-based like
        ' datos.
        ReDim tabla(3)
        ReDim captura(3)
        
        captura(1) = "String"
        captura(2) = "String"
        captura(3) = "String"

        tabla(1) = "Campo"
        tabla(2) = "Tipo De Captura"
        tabla(3) = "Tabla para validar el campo"
        nF = nCampos
        For i = 1 To nCampos
            datos(i, 1) = nombres(i)
            datos(i, 2) = tiposCaptura(i)
            datos(i, 3) = tablaExistencia(i)
        Next
        Dim registros As New actualizaCampos
        ' datos is an array and is passed by reference, so edits made by inicia stay in its cells
        ' and are read back below.
        registros.inicia("Actualización de la forma de captura de los campos", datos, tablaPrimaria, tabla, nF, 3, captura)
        registros.Dispose()

        ' The default button is No, so pressing Enter discards the edits; only Yes copies columns
        ' 2 and 3 back, and field names are never written back.
        respuesta = MessageBox.Show("La información no ha sido guardada ¿Desea guardarla ahora?", "¿Guardar?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign).ToString
        Select Case respuesta
            Case Is = "Yes"
                For i = 1 To nCampos
                    tiposCaptura(i) = datos(i, 2)
                    tablaExistencia(i) = datos(i, 3)
                Next
                guardarDatosDeLaTabla(tablaPrimaria, ruta, nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
                MsgBox("La informacion ha sido guardada en la carpeta (" & ruta & ")")

            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        ' One grid row per key instead of per field.
        Dim datos(nKeys, 3) As String
        Dim nF As Integer
        Dim tabla() As String
        Dim captura() As String
        Dim respuesta As String

        ReDim tabla(3)
        ReDim captura(3)

        captura(1) = "String"
        captura(2) = "String"
        captura(3) = "String"

        tabla(1) = "Nombre de la LLave"
        tabla(2) = "Tipo De Captura"
        tabla(3) = "Tabla para validar la Llave"
        nF = nKeys
        For i = 1 To nF
            ' Keys(i) maps a key to its field, e.g. Keys(1)=3 makes row 1 show field 3, and on
            ' save writes back to tiposCaptura(3).
            datos(i, 1) = nombres(Keys(i))
            datos(i, 2) = tiposCaptura(Keys(i))
            datos(i, 3) = tablaExistencia(Keys(i))
        Next
        Dim registros As New actualizaCampos
        registros.inicia("Consulta de las Llaves de las tablas", datos, tablaPrimaria, tabla, nF, 3, captura)
        registros.Dispose()

        respuesta = MessageBox.Show("La información no ha sido guardada ¿Desea guardarla ahora?", "¿Guardar?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign).ToString
        Select Case respuesta
            Case Is = "Yes"
                For i = 1 To nF
                    tiposCaptura(Keys(i)) = datos(i, 2)
                    tablaExistencia(Keys(i)) = datos(i, 3)
                Next
                guardarDatosDeLaTabla(tablaPrimaria, ruta, nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
                MsgBox("La informacion ha sido guardada en la carpeta (" & ruta & ")")

            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim columnas(3) As String
        Dim i, nc As Integer
        Dim tabla As String
        Dim datos(,) As String
        Dim captura(3) As String
        Dim nombres() As String
        Dim tiposCaptura() As String
        Dim tiposCampos() As String
        Dim tablaExistencia() As String
        Dim keys(1) As Integer
        Dim respuesta As String

        ' A non-numeric field count aborts before anything is shown.
        tabla = InputBox("Nombre de la Vista").Trim
        If Not Integer.TryParse(InputBox("Numero de campos que contiene la vista").Trim, nc) Then
            MsgBox("Debe teclear un numero")
            Exit Sub
        End If

        ReDim datos(nc, 3)
        ReDim nombres(nc)
        ReDim tiposCampos(nc)
        ReDim tiposCaptura(nc)
        ReDim tablaExistencia(nc)

        captura(1) = "String"
        captura(2) = "String"
        captura(3) = "String"

        columnas(1) = "Nombre del Campo"
        columnas(2) = "Tipo De Captura"
        columnas(3) = "Tabla para validar"

        For i = 1 To nc
            datos(i, 1) = ""
            datos(i, 2) = ""
            datos(i, 3) = ""
        Next
        Dim registro As New actualizaCampos
        registro.inicia("Agregar una vista al esquema", datos, tabla, columnas, nc, 3, captura)
        registro.Dispose()

        respuesta = MessageBox.Show("La información no ha sido guardada ¿Desea guardarla ahora?", "¿Guardar?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign).ToString
        Select Case respuesta
            Case Is = "Yes"
                For i = 1 To nc
                    nombres(i) = datos(i, 1)
                    tiposCaptura(i) = datos(i, 2)
                    ' Every view field is stored with type "S".
                    tiposCampos(i) = "S"
                    tablaExistencia(i) = datos(i, 3)
                Next
                ' The first view field is saved as its only key.
                keys(1) = 1
                ' Saved under the view name rather than tablaPrimaria, using local arrays, so the
                ' form's loaded table is left untouched.
                guardarDatosDeLaTabla(tabla, ruta, nombres, keys, tiposCampos, tiposCaptura, tablaExistencia)
                MsgBox("La informacion ha sido guardada en la carpeta (" & ruta & ")")

            Case Else
                Exit Sub
        End Select
    End Sub
End Class
