' Generates a Visual Basic source file for one database table by joining text templates from a
' template folder and inserting lines built from the table's field description. When ComboBox1
' loses focus, the form loads field names, type codes, capture controls and validation tables from
' Util into its 1-based arrays. Button3 lets the capture controls and validation tables be edited,
' Button1 picks the output folder, and Button2 runs the generation. Every step writes to one
' output file named after the table: generaImports empties it first, and each later step reopens
' it in append mode, reads its own template, and closes both streams before the next step starts.
' The order of calls in generaActualizadorUnitario is therefore the order of sections in the
' generated file.
Imports System.Windows.Forms

Public Class actualizadorUnitario
    ''' <summary>
    ''' Folder that holds the template text files; it is set once on load.
    ''' </summary>
    Dim rutaE As String
    ''' <summary>
    ''' Output folder, always ending in a backslash because each step appends the file name directly
    ''' to it.
    ''' </summary>
    Dim rutaS As String
    ''' <summary>
    ''' Table chosen in ComboBox1; it also serves as the output file name and as the name inserted
    ''' into the generated header.
    ''' </summary>
    Dim tablaPrimaria As String
    ''' <summary>
    ''' Field count and key count for tablaPrimaria, copied from ComboBox1_LostFocus.
    ''' </summary>
    Dim nCampos, nKeys As Integer
    Dim i As Integer
    ''' <summary>
    ''' Per-field arrays, all used from index 1 to nCampos with element 0 left empty: nombres holds
    ''' field names, tiposCampos a type code where s, i and f are the recognized ones, tiposCaptura
    ''' the name of the control that captures the field, and tablaExistencia a table used to fill or
    ''' validate it, blank when there is none.
    ''' </summary>
    Dim nombres() As String
    Dim valores() As String
    Dim tiposCampos() As String
    Dim tiposCaptura() As String
    Dim tablaExistencia() As String
    Dim Keys() As Integer

    Private Sub actualizadorUnitario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' tablaPrimaria stays Nothing until the combo first loses focus, which Button2_Click
        ' checks before generating.
        Util.cargaCombo(ComboBox1, "tablas", True)

        rutaE = Application.StartupPath() & "\ActualizadorUnitarioPlantilla\"
        ' Output goes to the template folder itself until Button1 picks another folder.
        rutaS = rutaE

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The dialog starts at the current output folder; on Cancel, rutaS keeps its previous
        ' value.
        FolderBrowserDialog1.SelectedPath = rutaS
        FolderBrowserDialog1.Description = "Seleccione un directorio para generar la salida"
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            MsgBox("Operacion cancelada ")
        Else
            ' SelectedPath has no trailing separator, so one is added; every step builds its file
            ' path as rutaS & tabla & ".vb".
            rutaS = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' This runs on every focus loss, not only when the selection changes, so it reloads the
    ''' description each time and discards any edits made earlier through Button3.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        Dim nombres() As String
        Dim valores() As String
        Dim nCampos, numKeys As Integer
        Dim tiposCampos() As String
        Dim tiposCaptura() As String
        Dim tablaExistencia() As String
        Dim Keys() As Integer

        tablaPrimaria = ComboBox1.Text
        nCampos = Util.numeroCampos(tablaPrimaria, nCampos, numKeys)
        ' ReDim(n) makes n + 1 elements, so indexes 1 to nCampos are usable and index 0 stays
        ' empty; a table with 5 fields gets 6 slots in each array.
        ReDim nombres(nCampos)
        ReDim valores(nCampos)
        ReDim tiposCampos(nCampos)
        ReDim tiposCaptura(nCampos)
        ReDim tablaExistencia(nCampos)
        ReDim Keys(numKeys)
        ' The description is loaded into locals first and only then copied to the fields, so the
        ' shared arrays are replaced together as one set.
        Util.cargarDescripcionTabla(tablaPrimaria, nombres, Keys, tiposCampos, tiposCaptura, tablaExistencia)
        Me.nCampos = nCampos
        Me.nKeys = numKeys
        Me.nombres = nombres
        Me.valores = valores
        Me.tiposCampos = tiposCampos
        Me.tiposCaptura = tiposCaptura
        Me.tablaExistencia = tablaExistencia
        Me.Keys = Keys
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Both Nothing (no table ever chosen) and an empty string are rejected before any file is
        ' touched.
        If tablaPrimaria Is Nothing Then
            MsgBox("Seleccione una tabla")
            Exit Sub
        End If
        If tablaPrimaria.Equals("") Then
            MsgBox("Seleccione una tabla")
            Exit Sub
        End If
        ' Only IOException is caught here; abreArchivoEntrada and abreArchivoSalida wrap any open
        ' failure in one, so a missing template or an unwritable folder shows its message and
        ' stops the run, leaving the output file with whatever earlier steps already wrote.
        Try
            generaActualizadorUnitario(tablaPrimaria, rutaE, rutaS)
        Catch ex As System.IO.IOException
            MsgBox(ex.Message)
            Exit Sub
        End Try
        MsgBox("Proceso Terminado, puede utilizar el actualizador Unitario de la tabla (" & tablaPrimaria & ")")

    End Sub

    Private Sub generaActualizadorUnitario(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)



        ' Each step appends its section in turn, so reordering these calls reorders the generated
        ' code; generaImports must stay first because it is the step that empties the output file.
        generaImports(tabla, rutaEntrada, rutaSalida)

        generaEncabezado(tabla, rutaEntrada, rutaSalida)

        genera_Load(tabla, rutaEntrada, rutaSalida)

        generaRecuperaValores(tabla, rutaEntrada, rutaSalida)

        generaGuardaValores(tabla, rutaEntrada, rutaSalida)


        generaPanelALasVariables(tabla, rutaEntrada, rutaSalida)

        generaValidarTodasLasVariables(tabla, rutaEntrada, rutaSalida)

        generaVariablesAlPanel(tabla, rutaEntrada, rutaSalida)
        generaValidacionesDeCamposEspecificos(tabla, rutaEntrada, rutaSalida)

        generaMetodosEstandarSinCambio(tabla, rutaEntrada, rutaSalida)


    End Sub


    Private Sub generaImports(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String

        ' The file name comes only from the table name, so generating the same table twice into
        ' the same folder replaces the earlier file.
        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaImports.txt"

        ' Truncates any existing output before the first append; none of the other steps do this.
        inicializaArchivoSalida(archivoSalida)
        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' Copy pattern used throughout: read one line ahead, write while more remain, then write
        ' the last line after the loop. An empty template makes ReadLine return Nothing, which
        ' WriteLine writes as a blank line, so one empty line is emitted.
        contenido = archEntrada.ReadLine
        Do While Not archEntrada.EndOfStream
            archSalida.WriteLine(contenido)
            contenido = archEntrada.ReadLine
        Loop
        archSalida.WriteLine(contenido)
        ' Both streams are closed before returning so the next step can reopen the same output
        ' file.
        archSalida.Close()
        archEntrada.Close()

    End Sub
    Private Sub generaEncabezado(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer
        Dim variables As String

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaEncabezado.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' The first seven template lines are consumed one by one, so this template has a fixed
        ' layout in which lines four and five receive the table name.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        contenido = archEntrada.ReadLine
        ' The table name is appended after a space; for table clientes, the template line ends
        ' with " clientes".
        archSalida.WriteLine(contenido & " " & tabla)

        contenido = archEntrada.ReadLine
        ' The same name is appended again, this time wrapped in double quotes, giving "
        ' "clientes"".
        archSalida.WriteLine(contenido & " """ & tabla & """")

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        ' One Dim per field, field 1 included.
        For i = 1 To nCampos

            ' Only the codes s, i and f add a type, mapping to String, Integer and Single
            ' respectively.
            variables = "   Dim " & nombres(i) & " As "

            If tiposCampos(i).ToLower.Equals("s") Then
                variables = variables & " String"
                ' Padding to column 50 lines up the trailing comment that records the capture
                ' control: "   Dim nombre As  String" is 24 characters, so 26 spaces follow before
                ' the apostrophe.
                variables = variables.PadRight(50, " ")
                variables = variables & "'" & tiposCaptura(i)


            End If

            If tiposCampos(i).ToLower.Equals("i") Then

                variables = variables & " Integer"
                variables = variables.PadRight(50, " ")
                variables = variables & "'" & tiposCaptura(i)
            End If

            If tiposCampos(i).ToLower.Equals("f") Then
                variables = variables & " Single"
                variables = variables.PadRight(50, " ")
                variables = variables & "'" & tiposCaptura(i)
            End If

            archSalida.WriteLine(variables)
        Next


        ' The rest of the template follows the declarations unchanged.
        contenido = archEntrada.ReadLine
        Do While Not archEntrada.EndOfStream
            archSalida.WriteLine(contenido)
            contenido = archEntrada.ReadLine
        Loop
        archSalida.WriteLine(contenido)
        archSalida.Close()
        archEntrada.Close()

    End Sub

    Private Sub genera_Load(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantilla_Load.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' The whole Load template is copied first with its handler left open; the combo fill lines
        ' and the closing End Sub are appended after it.
        contenido = archEntrada.ReadLine
        Do While Not archEntrada.EndOfStream
            archSalida.WriteLine(contenido)
            contenido = archEntrada.ReadLine
        Loop
        archSalida.WriteLine(contenido)
        For i = 1 To nCampos
            ' Only fields whose capture control name starts with COMBO, in any case, and that name
            ' a table get a fill; ComboBox2 with table estados emits
            ' Util.cargaCombo(ComboBox2,"estados", True) followed by ComboBox2.SelectedIndex = 0.
            If tiposCaptura(i).ToUpper.StartsWith("COMBO") And Not tablaExistencia(i).Trim.Equals("") Then
                contenido = "         Util.cargaCombo(" & tiposCaptura(i).Trim & ",""" & tablaExistencia(i).Trim & """, True)"
                archSalida.WriteLine(contenido)
                contenido = "         " & tiposCaptura(i).Trim & ".SelectedIndex = 0 "
                archSalida.WriteLine(contenido)
            End If
        Next
        contenido = "         End Sub"
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()

    End Sub


    Private Sub generaRecuperaValores(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer
        Dim variables As String

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaRecuperaValores.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' Five fixed header lines come first, then the generated assignments, then exactly one
        ' more template line; template lines after that are not copied.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        ' Field 1 is treated as the key: it is always read into Llave as text, whatever its type
        ' code.
        contenido = "     Llave = Util.recuperaValor(""" & nombres(1) & """, nombresCampos, valoresCampos)"
        archSalida.WriteLine(contenido)

        For i = 2 To nCampos

            ' This is the default text for the line written after the type checks; the s case sets
            ' the same text.
            variables = "       " & nombres(i) & " = Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos)"

            If tiposCampos(i).ToLower.Equals("s") Then

                variables = "       " & nombres(i) & " = Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos)"
            End If

            ' Numeric fields are written as a Try block: the parse line, then a Catch that sets
            ' the field to 0 and shows the raw value, with End Try left in variables for the
            ' shared WriteLine below. Field edad of type i yields edad =
            ' Integer.Parse(Util.recuperaValor("edad", nombresCampos, valoresCampos)).
            If tiposCampos(i).ToLower.Equals("i") Then
                contenido = "          Try "
                archSalida.WriteLine(contenido)
                variables = "       " & nombres(i) & " = Integer.Parse(Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos))"
                archSalida.WriteLine(variables)

                contenido = "          Catch ex As Exception "
                archSalida.WriteLine(contenido)
                contenido = "       " & nombres(i) & " = 0 "
                archSalida.WriteLine(contenido)
                variables = "     MsgBox(""" & nombres(i) & " con informacion invalida(""+Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos) + "")"")"
                archSalida.WriteLine(variables)
                variables = "        End Try"


            End If

            ' The f case builds the same block, parsing with Single.Parse.
            If tiposCampos(i).ToLower.Equals("f") Then
                contenido = "          Try "
                archSalida.WriteLine(contenido)

                variables = "       " & nombres(i) & " = Single.Parse(Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos))"
                archSalida.WriteLine(variables)

                contenido = "          Catch ex As Exception "
                archSalida.WriteLine(contenido)
                contenido = "       " & nombres(i) & " = 0 "
                archSalida.WriteLine(contenido)
                variables = "     MsgBox(""" & nombres(i) & " con informacion invalida(""+Util.recuperaValor(""" & nombres(i) & """, nombresCampos, valoresCampos) + "")"")"
                archSalida.WriteLine(variables)
                variables = "        End Try"


            End If
            ' Writes the plain assignment for s fields, or the closing End Try for numeric ones.
            archSalida.WriteLine(variables)

        Next

        ' Closing template line, the sixth and last one this step reads.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()

    End Sub

    Private Sub generaGuardaValores(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaGuardaValores.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' Same layout as generaRecuperaValores: five header lines, one line per field, and one
        ' closing template line.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        ' Field 1 is stored from Llave, mirroring how generaRecuperaValores reads it back.
        contenido = "       Util.cargaCampo(""" & nombres(1) & """,Llave, nombresCampos, valoresCampos)"


        archSalida.WriteLine(contenido)
        For i = 2 To nCampos
            contenido = "       Util.cargaCampo(""" & nombres(i) & """,Llave, nombresCampos, valoresCampos)"

            If tiposCampos(i).ToLower.Equals("s") Then
                contenido = "       Util.cargaCampo(""" & nombres(i) & """," & nombres(i) & ", nombresCampos, valoresCampos)"
            End If
            ' Integer and Single fields are passed through toString; s fields are passed as they
            ' are.
            If tiposCampos(i).ToLower.Equals("i") Then
                contenido = "       Util.cargaCampo(""" & nombres(i) & """," & nombres(i) & ".toString, nombresCampos, valoresCampos)"
            End If

            If tiposCampos(i).ToLower.Equals("f") Then
                contenido = "       Util.cargaCampo(""" & nombres(i) & """," & nombres(i) & ".toString, nombresCampos, valoresCampos)"
            End If


            archSalida.WriteLine(contenido)
        Next

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()

    End Sub


    Private Sub generaValidarTodasLasVariables(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillavalidarTodasLasVariables.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' Five header lines, then the per-field checks, then the rest of the template copied in
        ' full.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        ' The loop starts at field 1, so unlike the panel steps, the key field is checked too when
        ' it is not a string.
        For i = 1 To nCampos

            ' String fields get no check; every other code gets a Util.validar block that shows
            ' the control's text, moves focus to the control and sets swError.
            If tiposCampos(i).ToLower.Equals("s") Then
            Else
                contenido = "        If Not Util.validar(" & tiposCaptura(i) & ".Text," & nombres(i) & ") Then"
                archSalida.WriteLine(contenido)
                contenido = "            MsgBox(""Campo " & nombres(i) & " con error (""+" & tiposCaptura(i) & ".Text+"")"")"
                archSalida.WriteLine(contenido)
                contenido = "            " & tiposCaptura(i) & ".Focus()"
                archSalida.WriteLine(contenido)
                contenido = "            swError = True"
                archSalida.WriteLine(contenido)
                contenido = "        End if"
                archSalida.WriteLine(contenido)
            End If
        Next

        contenido = archEntrada.ReadLine
        Do While Not archEntrada.EndOfStream
            archSalida.WriteLine(contenido)
            contenido = archEntrada.ReadLine
        Loop
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()

    End Sub

    Private Sub generaPanelALasVariables(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer
        Dim variables As String

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaPanelALasVariables.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        ' Six header lines, one assignment per field from field 2 on, then one closing template
        ' line.
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        ' variables starts empty and is overwritten only by a recognized code; each field still
        ' produces a WriteLine.
        variables = ""

        ' Field 1, the key, is skipped: the panel steps only move fields 2 to nCampos between
        ' controls and variables.
        For i = 2 To nCampos

            If tiposCampos(i).ToLower.Equals("s") Then
                ' String fields take the control's Text directly; numeric ones parse it inside
                ' Try, falling back to 0 with a message that shows the rejected text.
                variables = "       " & nombres(i) & " = " & tiposCaptura(i) & ".Text"
            End If

            If tiposCampos(i).ToLower.Equals("i") Then
                contenido = "          Try "
                archSalida.WriteLine(contenido)
                variables = "       " & nombres(i) & " = Integer.Parse(" & tiposCaptura(i) & ".Text)"
                archSalida.WriteLine(variables)
                contenido = "          Catch ex As Exception "
                archSalida.WriteLine(contenido)
                contenido = "       " & nombres(i) & " = 0 "
                archSalida.WriteLine(contenido)
                variables = "     MsgBox(""" & nombres(i) & " con informacion invalida(""+" & tiposCaptura(i) & ".Text +  "")"" )"
                archSalida.WriteLine(variables)
                variables = "        End Try"
            End If

            If tiposCampos(i).ToLower.Equals("f") Then
                contenido = "          Try "
                archSalida.WriteLine(contenido)
                variables = "       " & nombres(i) & " = Single.Parse(" & tiposCaptura(i) & ".Text)"
                archSalida.WriteLine(variables)
                contenido = "          Catch ex As Exception "
                archSalida.WriteLine(contenido)
                contenido = "       " & nombres(i) & " = 0 "
                archSalida.WriteLine(contenido)
                variables = "     MsgBox(""" & nombres(i) & " con informacion invalida(""+" & tiposCaptura(i) & ".Text +  "")"" )"
                archSalida.WriteLine(variables)
                variables = "        End Try"


            End If
            archSalida.WriteLine(variables)

        Next


        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()
    End Sub


    Private Sub generaVariablesAlPanel(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer
        Dim variables As String

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaVariablesAlPanel.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)

        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)
        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        variables = ""

        ' This is the reverse of generaPanelALasVariables: each variable from field 2 on is
        ' written back into its control's Text, with numbers converted through toString.
        For i = 2 To nCampos

            If tiposCampos(i).ToLower.Equals("s") Then
                variables = "       " & tiposCaptura(i) & ".Text = " & nombres(i)
            End If

            If tiposCampos(i).ToLower.Equals("i") Then
                variables = "       " & tiposCaptura(i) & ".Text = " & nombres(i) & ".toString"
            End If

            If tiposCampos(i).ToLower.Equals("f") Then
                variables = "       " & tiposCaptura(i) & ".Text = " & nombres(i) & ".toString"
            End If
            archSalida.WriteLine(variables)
        Next


        contenido = archEntrada.ReadLine
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()
    End Sub

    Private Sub generaMetodosEstandarSinCambio(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter
        Dim archEntrada As System.IO.StreamReader
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String

        archivoSalida = rutaSalida & tabla & ".vb"
        archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaMetodosEstandarSinCambio.txt"

        archEntrada = abreArchivoEntrada(archivoRuta)

        archSalida = abreArchivoSalida(archivoSalida)


        ' The template is copied verbatim with no substitutions.
        contenido = archEntrada.ReadLine
        Do While Not archEntrada.EndOfStream
            archSalida.WriteLine(contenido)
            contenido = archEntrada.ReadLine
        Loop
        archSalida.WriteLine(contenido)

        archSalida.Close()
        archEntrada.Close()
    End Sub

    Private Sub generaValidacionesDeCamposEspecificos(ByVal tabla As String, ByVal rutaEntrada As String, ByVal rutaSalida As String)

        Dim archSalida As System.IO.StreamWriter = Nothing
        Dim archEntrada As System.IO.StreamReader = Nothing
        Dim archivoSalida As String
        Dim archivoRuta As String
        Dim contenido As String
        Dim i As Integer

        archivoSalida = rutaSalida & tabla & ".vb"

        ' A field gets a LostFocus handler when it is not a string or when it names a validation
        ' table; a string field with no table is skipped.
        For i = 1 To nCampos

            If tiposCampos(i).ToLower.Equals("s") And tablaExistencia(i).Trim.Equals("") Then
            Else

                archivoRuta = rutaEntrada & "ActualizadorUnitarioPlantillaValidarExistencia.txt"
                ' The template is reopened for every qualifying field so each handler starts from
                ' its first line; the output writer is likewise opened per field and closed at the
                ' end of each branch.
                archEntrada = abreArchivoEntrada(archivoRuta)
                ' Activar cda vez que se va escribir
                archSalida = abreArchivoSalida(archivoSalida)

                contenido = archEntrada.ReadLine
                archSalida.WriteLine(contenido)

                ' Marker comment naming the field, written after the template's first line.
                contenido = "'*   Valida " & nombres(i)
                archSalida.WriteLine(contenido)
                contenido = archEntrada.ReadLine
                archSalida.WriteLine(contenido)

                contenido = archEntrada.ReadLine
                archSalida.WriteLine(contenido)
                contenido = archEntrada.ReadLine
                ' The fourth template line holds the middle of the handler signature, so control
                ' TextBox3 gives Private Sub TextBox3, then that template text, then
                ' TextBox3.LostFocus.
                contenido = "Private Sub " & tiposCaptura(i) & contenido & " " & tiposCaptura(i).Trim & ".LostFocus"
                archSalida.WriteLine(contenido)

                ' Numeric fields are validated first and Return early on failure, so the table
                ' lookup below is skipped for bad input.
                If tiposCampos(i).ToLower.Equals("i") Or _
                    tiposCampos(i).ToLower.Equals("f") Then

                    contenido = "        If Not Util.validar(" & tiposCaptura(i) & ".Text," & nombres(i) & ") Then"
                    archSalida.WriteLine(contenido)
                    contenido = "            MsgBox(""Campo " & nombres(i) & " con error (""+" & tiposCaptura(i) & ".Text+"")"")"
                    archSalida.WriteLine(contenido)
                    contenido = "            " & tiposCaptura(i) & ".Focus()"
                    archSalida.WriteLine(contenido)
                    contenido = "            Return"
                    archSalida.WriteLine(contenido)
                    contenido = "        End if"
                    archSalida.WriteLine(contenido)

                End If
                ' Without a validation table, the handler is closed here and the rest of the
                ' template is not read.
                If tablaExistencia(i).Trim.Equals("") Then
                    contenido = "        End Sub"
                    archSalida.WriteLine(contenido)
                    archSalida.Close()
                    archEntrada.Close()
                Else

                    ' With a table, this branch consumes fourteen more template lines, eighteen in
                    ' all; a shorter template makes ReadLine return Nothing, and the .Trim calls
                    ' on it then throw.
                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)

                    contenido = "         " & tiposCaptura(i) & ".Text = " & tiposCaptura(i).Trim & ".Text.Trim()"
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    contenido = contenido & " " & tiposCaptura(i) & ".Text"
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    ' Joins two template lines around the quoted table name: the first line, then
                    ' "estados" in quotes, then the next line trimmed.
                    contenido = contenido & " """ & tablaExistencia(i).Trim & """" & archEntrada.ReadLine.Trim
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)
                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)
                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    contenido = contenido & " """ & tablaExistencia(i).Trim & """," & archEntrada.ReadLine.Trim
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)

                    ' Assigns the control's Text from the trimmed next template line, so that line
                    ' must form the right-hand side of an assignment.
                    contenido = "         " & tiposCaptura(i).Trim & ".Text = " & archEntrada.ReadLine.Trim
                    archSalida.WriteLine(contenido)

                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)
                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)
                    contenido = archEntrada.ReadLine
                    archSalida.WriteLine(contenido)

                    archSalida.Close()
                    archEntrada.Close()

                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' Opening a StreamWriter with append False creates or empties the file; closing it straight
    ''' away leaves only the truncation. On failure this shows a message and returns instead of
    ''' throwing, so generation continues, and the first append reports its own error if the file is
    ''' still unusable.
    ''' </summary>
    Private Sub inicializaArchivoSalida(ByVal archSalida As String)
        Dim objWriter As System.IO.StreamWriter = Nothing

        Try
            objWriter = New System.IO.StreamWriter(archSalida, False)
        Catch ex As Exception
            MsgBox("inicializaArchivoSalida: Archivo de entrada  con error " & archSalida & vbCrLf & ex.Message)
            Exit Sub
        End Try


        objWriter.Close()

    End Sub

    ''' <summary>
    ''' Opens in append mode. Throws an IOException with the message when the file cannot be opened.
    ''' </summary>
    Private Function abreArchivoSalida(ByVal archSalida As String) As System.IO.StreamWriter
        Dim objWriter As System.IO.StreamWriter = Nothing

        Try
            objWriter = New System.IO.StreamWriter(archSalida, True)
        Catch ex As Exception
            Throw New System.IO.IOException("abreArchivoSalida: Archivo de salida con error " & archSalida & vbCrLf & ex.Message, ex)

        End Try
        ' Callers own the writer and must close it; a writer left open holds the file, and the
        ' next step's open of the same path fails.
        Return objWriter
    End Function

    ''' <summary>
    ''' Throws an IOException with the message when the file cannot be opened.
    ''' </summary>
    Private Function abreArchivoEntrada(ByVal archEntrada As String) As System.IO.StreamReader
        Dim objReader As System.IO.StreamReader = Nothing

        Try
            objReader = New System.IO.StreamReader(archEntrada)
        Catch ex As Exception
            ' The original exception is kept as InnerException and the message is prefixed with
            ' the path, which is what Button2_Click displays.
            Throw New System.IO.IOException("abreArchivoEntrada: Archivo de Entrada con error " & archEntrada & vbCrLf & ex.Message, ex)
        End Try

        Return objReader

    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Grid of nCampos + 1 rows by 4 columns, used from index 1: column 1 is the field name,
        ' column 2 the capture control, column 3 the validation table.
        Dim contenidoSalida(nCampos, 3) As String
        Dim nreg, i As Integer


        ' Column types and headings are also indexed from 1; all three columns are text.
        Dim tipocam(3) As String
        Dim campos(3) As String
        tipocam(1) = "String"
        tipocam(2) = "String"
        tipocam(3) = "String"
        campos(1) = "Campo"
        campos(2) = "Tipo De Captura"
        campos(3) = "Tabla para validar el campo"

        ' With no table loaded, nCampos is 0, so both loops are skipped and an empty grid is
        ' passed.
        nreg = nCampos

        For i = 1 To nCampos
            contenidoSalida(i, 1) = nombres(i)
            contenidoSalida(i, 2) = tiposCaptura(i)
            contenidoSalida(i, 3) = tablaExistencia(i)

        Next

        Dim varActualiza As New actualizaArreglo
        ' The grid array is passed as a reference with nreg rows and 3 columns, and the form is
        ' disposed as soon as inicia returns.
        varActualiza.inicia("Actualización de la forma de captura de los campos", contenidoSalida, tablaPrimaria, campos, nreg, 3, tipocam)
        varActualiza.Dispose()

        ' Columns 2 and 3 are copied back into tiposCaptura and tablaExistencia, so whatever
        ' values the grid now holds drive the next generation; column 1 is not copied back, so
        ' field names cannot change here.
        For i = 1 To nCampos
            tiposCaptura(i) = contenidoSalida(i, 2)
            tablaExistencia(i) = contenidoSalida(i, 3)

        Next

    End Sub
End Class
