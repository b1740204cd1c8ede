' Generates the Visual Basic source file of a grid editor for a database table by copying text
' templates and adding code for each of the table's fields. Choosing a table in the combo box
' loads the field names, data types, capture types and lookup tables into form arrays, and every
' generator reads those arrays. The Generate button runs the generators in a fixed order: the
' first one empties the output file, and each later one appends its section to it. Each template
' is read from the template folder, and the result goes to a file named after the table with
' "Tab.vb" appended.
Imports System.IO
Public Class actualizadorTabular
    ''' <summary>
    ''' Template folder and output folder; both end in a backslash because file names are appended
    ''' to them directly.
    ''' </summary>
    Dim rutaE As String
    Dim rutaS As String
    Dim tablaPrimaria As String
    Dim nCampos As Integer
    Dim nKeys As Integer
    Dim i As Integer
    ''' <summary>
    ''' Parallel arrays used from index 1 to nCampos, where entry i describes field i of the
    ''' selected table; they are replaced each time the combo box loses focus.
    ''' </summary>
    Dim nombres() As String
    Dim valores() As String
    Dim tiposCampos() As String
    Dim tiposCaptura() As String
    Dim tablaExistencia() As String
    Dim Keys() As Integer
    Private Sub actualizadorTabular_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Util.cargaCombo(ComboBox1, "tablas", True)
        ' Templates are read from a fixed folder under the application directory, and the output
        ' goes to that same folder unless the user chooses another.
        rutaE = Application.StartupPath & "\ActualizadorTabularPlantilla\"
        rutaS = rutaE

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FolderBrowserDialog1.SelectedPath = rutaS
        FolderBrowserDialog1.Description = "Seleccione un directorio para generar la salida"
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            MsgBox("Operacion cancelada ")
        Else
            ' The trailing backslash is required because the generators build file paths as
            ' rutaSalida & tabla & "Tab.vb"; cancelling leaves the previous output folder in
            ' place.
            rutaS = FolderBrowserDialog1.SelectedPath + "\"
        End If
    End Sub

    ''' <summary>
    ''' Loads the table description when the combo box loses focus, so the form fields must be
    ''' filled this way before Generate or the field editor reads them.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(sender As Object, e As EventArgs) Handles ComboBox1.LostFocus
        tablaPrimaria = ComboBox1.Text
        Dim nCampos As Integer
        Dim nKeys As Integer
        nCampos = Util.numeroCampos(tablaPrimaria, nCampos, nKeys)

        ' The upper bound nCampos gives indices 0..nCampos, and only indices 1..nCampos are used,
        ' so a table with 3 fields gets arrays of length 4.
        Dim nombres(nCampos) As String
        Dim valores(nCampos) As String
        Dim tiposCampos(nCampos) As String
        Dim tiposCaptura(nCampos) As String
        Dim tablaExistencia(nCampos) As String
        Dim Keys(nKeys) As Integer
        Util.cargarDescripcionTabla(tablaPrimaria, nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)

        ' Every array is copied into the form fields only after it has been filled, so the
        ' generators never read a partly loaded description.
        Me.nCampos = nCampos
        Me.nKeys = nKeys
        Me.nombres = nombres
        Me.valores = valores
        Me.tiposCampos = tiposCampos
        Me.tiposCaptura = tiposCaptura
        Me.tablaExistencia = tablaExistencia
        Me.Keys = Keys
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Both checks are needed: the field is Nothing until the combo box first loses focus, and
        ' it is empty if the combo box text was blank.
        If tablaPrimaria Is Nothing Then
            MsgBox("Seleccione una tabla")
            Exit Sub
        End If
        If tablaPrimaria.Equals("") Then
            MsgBox("Seleccione una tabla")
            Exit Sub
        End If

        Try
            generaActualizadorTabular(tablaPrimaria, rutaE, rutaS)
        Catch ex As IOException
            MsgBox(ex.Message)
            Exit Sub
        End Try
        MsgBox("Proceso Terminado, puede utilizar el actualizador tabular de la tabla (" & tablaPrimaria & ")")
    End Sub

    ''' <summary>
    ''' The call order is the order of the sections in the generated file, because each step
    ''' appends; generaImports must run first because it empties the file, and
    ''' generaRutinasValidacionXCampo must run last because it writes End Class.
    ''' </summary>
    Private Sub generaActualizadorTabular(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        generaImports(tabla, rutaEntrada, rutaSalida)
        generaEncabezado(tabla, rutaEntrada, rutaSalida)
        genera_Load(tabla, rutaEntrada, rutaSalida)
        generaMetodosEstandarSinCambio(tabla, rutaEntrada, rutaSalida)
        generaCellValidating(tabla, rutaEntrada, rutaSalida)
        generaValidaCampo(tabla, rutaEntrada, rutaSalida)
        generaRutinasValidacionXCampo(tabla, rutaEntrada, rutaSalida)

    End Sub

    Private Sub generaImports(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantillaImports.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Inicializa Archivo de Salida
        '
        inicializaArchivoSalida(arcSalida)
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String = rs.ReadLine
        ' The first line is read before the loop, and the line still held when EndOfStream becomes
        ' true is written after the loop, so the template's last line is copied too.
        Do While rs.EndOfStream = False
            rw.WriteLine(linea)
            linea = rs.ReadLine()
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()
    End Sub

    Private Sub generaEncabezado(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantillaEncabezado.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String = rs.ReadLine
        rw.WriteLine(linea)

        linea = rs.ReadLine
        rw.WriteLine(linea)

        linea = rs.ReadLine
        rw.WriteLine(linea)

        linea = rs.ReadLine
        rw.WriteLine(linea & " " & tabla & "Tab")

        linea = rs.ReadLine()
        rw.WriteLine(linea & " " & """" & tabla & """")

        linea = rs.ReadLine
        rw.WriteLine(linea)

        linea = rs.ReadLine
        rw.WriteLine(linea)

        For i As Integer = 1 To nCampos
            linea = "   Dim " & nombres(i) & " As "
            If tiposCampos(i).ToLower.Equals("s") Then
                linea = linea & " String"
                ' Pads to column 50 so that the trailing comment showing the capture type lines up
                ' for every field whose declaration is shorter than 50 characters.
                linea = linea.PadRight(50, " "c)
                linea = linea & "'" & tiposCaptura(i)
            End If
            If tiposCampos(i).ToLower.Equals("i") Then
                linea = linea & " Integer"
                linea = linea.PadRight(50, " "c)
                linea = linea & "'" & tiposCaptura(i)
            End If
            If tiposCampos(i).ToLower.Equals("f") Then
                linea = linea & " Single"
                linea = linea.PadRight(50, " "c)
                linea = linea & "'" & tiposCaptura(i)
            End If
            rw.WriteLine(linea)
        Next
        linea = rs.ReadLine
        Do While rs.EndOfStream = False
            rw.WriteLine(linea)
            linea = rs.ReadLine()
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()
    End Sub

    Private Sub genera_Load(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantilla_Load.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String = rs.ReadLine
        Do While rs.EndOfStream = False
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()
    End Sub

    Private Sub generaMetodosEstandarSinCambio(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantillaMetodosEstandarSinCambio.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String
        linea = rs.ReadLine()

        Do While rs.EndOfStream = False
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()

    End Sub

    Private Sub generaCellValidating(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantillaCellValidating.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String
        linea = rs.ReadLine()

        ' Copies the template up to the line whose trimmed text is "***"; the marker itself is not
        ' written, and the generated per-field lines take its place.
        Do While Not linea.Trim.Equals("***")
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop

        linea = ""
        Dim nc As Integer
        ' Field 1 is not assigned here; field i reads grid cell i-1, so field 2 reads Cells(1) and
        ' field 3 reads Cells(2).
        For i As Integer = 2 To nCampos
            nc = i - 1
            linea = ""
            If tiposCampos(i).ToLower.Equals("s") Then
                linea = "        " & nombres(i) & " = DataGridView1.Rows(e.RowIndex).Cells(" & nc.ToString & ").Value.toString "
            End If
            ' For numeric fields the generated code parses the cell inside Try; if parsing fails
            ' it sets the variable to 0, and only the Integer branch writes an active MsgBox,
            ' while the Single branch writes it commented out.
            If tiposCampos(i).ToLower.Equals("i") Then
                linea = "          Try "
                rw.WriteLine(linea)
                linea = "       " & nombres(i) & " = Integer.Parse(DataGridView1.Rows(e.RowIndex).Cells(" & nc.ToString & ").Value.toString)"
                rw.WriteLine(linea)
                linea = "          Catch ex As Exception "
                rw.WriteLine(linea)
                linea = "       " & nombres(i) & " = 0 "
                rw.WriteLine(linea)
                linea = "     MsgBox(" & """" & nombres(i) & " con informacion invalida " & """" & ")"
                rw.WriteLine(linea)
                linea = "        End Try"
            End If
            If tiposCampos(i).ToLower.Equals("f") Then
                linea = "          Try "
                rw.WriteLine(linea)
                linea = "       " & nombres(i) & " = Single.Parse(DataGridView1.Rows(e.RowIndex).Cells(" & nc.ToString & ").Value.toString)"
                rw.WriteLine(linea)
                linea = "          Catch ex As Exception "
                rw.WriteLine(linea)
                linea = "       " & nombres(i) & " = 0 "
                rw.WriteLine(linea)
                linea = "     'MsgBox(" & """" & nombres(i) & " con informacion invalida " & """" & ")"
                rw.WriteLine(linea)
                linea = "        End Try"
            End If
            ' Writes the last line built in this iteration: the cell assignment for s, "End Try"
            ' for i and f, or an empty line for any other type code.
            rw.WriteLine(linea)
        Next
        linea = rs.ReadLine()
        Do While rs.EndOfStream = False
            ' Util.escribeParent is called on each remaining template line before it is written,
            ' except the final line, which is written after the loop.
            Call Util.escribeParent(linea)
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()

    End Sub

    Private Sub generaValidaCampo(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim arcEntrada As String = rutaEntrada & "ActualizadorTabularPlantillaValidaCampo.txt"
        Dim rs As StreamReader
        Dim rw As StreamWriter
        '
        '   Abre archivos Entrada y salida
        '
        rs = abreArchivoEntrada(arcEntrada)
        rw = abreArchivoSalida(arcSalida)
        '
        '   Transfiere archivo
        '
        Dim linea As String
        linea = rs.ReadLine()

        Do While Not linea.Trim.Equals("***")
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop

        linea = ""
        For i As Integer = 1 To nCampos
            ' String fields with no lookup table get no Case, and generaRutinasValidacionXCampo
            ' applies the same rule, so every generated Case has a matching valida<field>
            ' function.
            If tiposCampos(i).ToLower.Equals("s") And tablaExistencia(i).Trim.Equals("") Then
                Continue For
            End If
            linea = "        Case " & """" & nombres(i) & """"
            rw.WriteLine(linea)
            ' For field Precio this writes Case "Precio" followed by Return
            ' validaPrecio(valor,mensaje).
            linea = "                 Return valida" & nombres(i) & "(valor,mensaje)"
            rw.WriteLine(linea)
        Next
        linea = rs.ReadLine()
        Do While rs.EndOfStream = False
            Call Util.escribeParent(linea)
            rw.WriteLine(linea)
            linea = rs.ReadLine
        Loop
        rw.WriteLine(linea)
        rw.Close()
        rs.Close()

    End Sub

    Private Sub generaRutinasValidacionXCampo(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)
        Dim arcSalida As String = rutaSalida & tabla & "Tab.vb"
        Dim rw As StreamWriter
        '
        '   Abre archivo de salida
        '
        rw = abreArchivoSalida(arcSalida)
        ' This step uses no template: it appends the validation functions directly and then closes
        ' the generated class.
        Dim linea As String = ""
        Dim linboiler As String = "Private Function valida"
        Dim linboiler2 As String = "(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean"
        For i As Integer = 1 To nCampos
            '
            '   Si el campo es de tipo string y no tiene una tabla de existencia
            '   no se generan una rutina para este.
            '
            If tiposCampos(i).ToLower.Equals("s") And tablaExistencia(i).Trim.Equals("") Then
                Continue For
            End If

            ' Fields with no lookup table that reach this point are numeric, and their generated
            ' function just returns True.
            If tablaExistencia(i).Trim.Equals("") Then
                linea = linboiler & nombres(i) & linboiler2
                rw.WriteLine(linea)
                linea = "             Return true"
                rw.WriteLine(linea)
                linea = "       End Function"
                rw.WriteLine(linea)
                Continue For
            End If
            linea = linboiler & nombres(i) & linboiler2
            rw.WriteLine(linea)
            ' The generated function puts the typed value in K(1) and looks up its description in
            ' the lookup table; if none is found, it opens a Seleccion picker with K(1) cleared,
            ' then takes the picked key back from K(1) and looks the description up again.
            linea = "       Dim K(20) As String"
            rw.WriteLine(linea)
            linea = "       K(1) = valorTecleado"
            rw.WriteLine(linea)
            linea = "       Dim descripcionCampo As String = Util.obtieneDescripcion(""" & tablaExistencia(i) & """" & ", 2, K)"

            rw.WriteLine(linea)
            linea = "       If descripcionCampo.Equals("""") Then"
            rw.WriteLine(linea)
            linea = "       Dim x As New Seleccion()"
            rw.WriteLine(linea)
            linea = "       K(1) = " & """"""
            rw.WriteLine(linea)

            linea = "       x.Inicia(""" & tablaExistencia(i) & """" & ", K)"
            rw.WriteLine(linea)
            linea = "       x.Dispose()"
            rw.WriteLine(linea)
            linea = "       valorTecleado = K(1)"
            rw.WriteLine(linea)
            linea = "       descripcionCampo = Util.obtieneDescripcion(""" & tablaExistencia(i) & """" & ", 2, K)"
            rw.WriteLine(linea)
            linea = "             End If"
            rw.WriteLine(linea)
            linea = "             Return true"
            rw.WriteLine(linea)
            linea = "       End Function"
            rw.WriteLine(linea)
        Next
        ' End Class is written here, so the output file is only complete once this last step has
        ' run.
        linea = "       End Class"
        rw.WriteLine(linea)
        rw.Close()

    End Sub

    Private Sub inicializaArchivoSalida(ByVal archSalida As String)
        Dim rw As StreamWriter = Nothing
        Try
            rw = New StreamWriter(archSalida, False)
        Catch ex As Exception
            ' Errors here are only shown in a message box and the method returns normally, so a
            ' file that cannot be created surfaces again as an IOException from abreArchivoSalida
            ' in the next step.
            MsgBox("inicializaArchivoSalida: Archivo de entrada  con error " & archSalida & vbCrLf & ex.Message)
            Exit Sub
        End Try
        rw.Close()
    End Sub

    ''' <summary>
    ''' On failure this throws an IOException with the error.
    ''' </summary>
    Private Function abreArchivoSalida(ByVal archSalida As String) As StreamWriter
        Dim rw As StreamWriter = Nothing
        Try
            ' Opens in append mode (second argument True), which lets each generator add its
            ' section after the ones written before it.
            rw = New StreamWriter(archSalida, True)
        Catch ex As Exception
            Throw New IOException("abreArchivoSalida: Archivo de salida con error " & archSalida & vbCrLf & ex.Message, ex)
        End Try
        Return rw
    End Function

    ''' <summary>
    ''' On failure this throws an IOException with the error.
    ''' </summary>
    Private Function abreArchivoEntrada(ByVal archEntrada As String) As StreamReader
        Dim rs As StreamReader = Nothing
        Try
            ' Failures to open the file are rethrown as IOException with the original exception as
            ' InnerException, so that Button2_Click's handler catches them.
            rs = New StreamReader(archEntrada)
        Catch ex As Exception
            Throw New IOException("abreArchivoEntrada: Archivo de Entrada con error " & archEntrada & vbCrLf & ex.Message, ex)
        End Try
        Return rs
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Builds a 1-based matrix in which row i holds field i's name, capture type and lookup
        ' table in columns 1 to 3, matching the three column titles below.
        Dim matriz(nCampos, 3) As String
        For i As Integer = 1 To nCampos
            matriz(i, 1) = nombres(i)
            matriz(i, 2) = tiposCaptura(i)
            matriz(i, 3) = tablaExistencia(i)
        Next
        Dim tipocam(3) As String
        tipocam(1) = "String"
        tipocam(2) = "String"
        tipocam(3) = "String"
        Dim campos(3) As String
        campos(1) = "Campo"
        campos(2) = "Tipo De Captura"
        campos(3) = "Tabla para validar el campo"
        Dim nreg As Integer = nCampos
        Dim varActualiza As New actualizaArreglo()
        ' The form passes the matrix, the table name, the column titles, the row count and the
        ' column count 3 to the array editor.
        varActualiza.inicia("Actualización de la forma de captura de los campos", matriz, tablaPrimaria, campos, nreg, 3, tipocam)
        varActualiza.Dispose()
        '
        '   Transfiere la información al arreglo de guardar
        '
        For i As Integer = 1 To nCampos
            tiposCaptura(i) = matriz(i, 2)
            tablaExistencia(i) = matriz(i, 3)
        Next
    End Sub
End Class
