''' <summary>
''' A generator run from its menu item as the user runs it: Genera Software with no table chosen;
''' then clientes, whose pais field is related with "Relaciona variables con Ventana" (Button3) to
''' ComboBox6 validated by paises, and Genera Software again. Returns the windows' texts.
''' </summary>
Module Generador
    ''' <summary>
    ''' opcion picks the menu item of a new main window, so one run serves both generators. The
    ''' handlers follow the windows as they open: the generator form, OK on its "Seleccione una
    ''' tabla" message, the actualizaArreglo editor, No to the question asked after its Button1, and
    ''' OK on the final message. Using disposes the main window even when a step throws.
    ''' </summary>
    Public Function Genera(ByVal opcion As Func(Of Melvovo, ToolStripMenuItem)) As List(Of String)
        Using principal As New Melvovo()
            Return Responder(AddressOf opcion(principal).PerformClick,
                Sub(f)
                    ' The first Genera Software comes before any table is chosen. The second comes
                    ' after clientes and the relating step, and it is the one that writes the
                    ' class.
                    Pulsa("Genera Software")(f)
                    EligeTabla(Controles(f).OfType(Of ComboBox)().First(), "clientes")
                    Pulsa("Relaciona variables con Ventana")(f)
                    Pulsa("Genera Software")(f)
                    f.Close()
                End Sub,
                Pulsa("OK"),
                Sub(f)
                    ' Row 5 is clientes' sixth field, pais: cell 1 takes its capture control and
                    ' cell 2 its validating table before Button1 accepts.
                    Dim forma As actualizaArreglo = f
                    forma.DataGridView1.Rows(5).Cells(1).Value = "ComboBox6"
                    forma.DataGridView1.Rows(5).Cells(2).Value = "paises"
                    forma.Button1.PerformClick()
                End Sub,
                Pulsa("No"), Pulsa("OK"))
        End Using
    End Function
End Module

Public Class ActualizadorUnitarioTests
    ''' <summary>
    ''' With no table it asks for one; with clientes it writes clientes.vb, or says why it can't.
    ''' </summary>
    <Fact>
    Public Sub GenerarEscribeLaClaseSusCamposYSusValidaciones()
        Base.NuevaProcesada()
        Dim generado As String = Path.Combine(Application.StartupPath, "ActualizadorUnitarioPlantilla", "clientes.vb")
        File.Delete(generado)
        Dim textos As List(Of String) = Genera(Function(principal) principal.ActualizadorUnitarioToolStripMenuItem)
        Assert.Equal("Seleccione una tabla", textos(1))
        Assert.Equal("Proceso Terminado, puede utilizar el actualizador Unitario de la tabla (clientes)", textos.Last())
        Dim lineas As String() = File.ReadAllLines(generado)
        Dim codigo As String = File.ReadAllText(generado)
        Assert.Contains("Public Class clientes", lineas)
        Assert.Contains("    Dim tablaPrimaria As String = ""clientes""", lineas)
        ' edad, field 4, has type code i, so it is declared Integer, padded to 50 characters and
        ' followed by its capture control as a comment.
        Assert.Contains("   Dim edad As  Integer".PadRight(50) & "'TextBox4", lineas)
        ' ComboBox6 gets a LostFocus check because pais was tied to it and to paises.
        Assert.Contains("Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus", codigo)
        Assert.Contains("Util.obtieneDescripcion( ""paises"", 2, K)", codigo)
        Assert.Contains("If Not Util.validar(TextBox4.Text,edad) Then", codigo)
        File.Delete(generado)
        ' A folder with the output file's name makes opening that file for writing fail. Finally
        ' removes the folder even if Genera throws, so other runs can still write the file.
        Directory.CreateDirectory(generado)
        Try
            textos = Genera(Function(principal) principal.ActualizadorUnitarioToolStripMenuItem)
        Finally
            Directory.Delete(generado)
        End Try
        Assert.StartsWith("abreArchivoSalida: Archivo de salida con error", textos.Last())
    End Sub
End Class

Public Class ActualizaArregloTests
    ''' <summary>
    ''' Guardar writes TiposCapturaPara_&lt;tabla&gt;.txt in the chosen folder, one value per
    ''' line, or says why it can't; Leer loads a saved file back into the grid.
    ''' </summary>
    <Fact>
    Public Sub GuardarEscribeElArchivoYLeerLoCargaEnLaRejilla()
        Dim archivo As String = Path.Combine(Application.StartupPath, "TiposCapturaPara_prueba.txt")
        File.Delete(archivo)
        ' Index 0 of the array and of the header and type lists stays empty, since every count
        ' here starts at 1: two fields, three columns.
        Dim datos(2, 3) As String
        datos(1, 1) = "a" : datos(1, 2) = "TextBox1" : datos(1, 3) = ""
        datos(2, 1) = "b" : datos(2, 2) = "ComboBox2" : datos(2, 3) = "paises"
        Dim leidos As String() = Nothing
        Using editor As New actualizaArreglo()
            Responder(Sub() editor.inicia("Tipos", datos, "prueba", {"", "Campo", "Tipo", "Tabla"}, 2, 3, {"", "String", "String", "String"}),
                Sub(f)
                    editor.Button3.PerformClick()
                    ' Changing a cell after Button3 saves, then pressing Button4 to read the file,
                    ' shows the grid is reloaded from the file: leidos still holds TextBox1.
                    editor.DataGridView1.Rows(1).Cells(1).Value = "TextBox9"
                    editor.Button4.PerformClick()
                    leidos = editor.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value))).ToArray()
                    editor.Button2.PerformClick()
                End Sub,
                Pulsa("OK"), Pulsa("OK"), Escribe(archivo))
        End Using
        ' Each row is written as its cells in column order, one per line, so an empty validating
        ' table stays as an empty line.
        Assert.Equal({"a", "TextBox1", "", "b", "ComboBox2", "paises"}, File.ReadAllLines(archivo))
        Assert.Equal({"a", "TextBox1", "", "b", "ComboBox2", "paises"}, leidos)
        Dim textos As List(Of String)
        ' A folder named TiposCapturaPara_bloqueada.txt stands where the file goes, so saving
        ' fails and its message is the last window.
        Directory.CreateDirectory(archivo.Replace("prueba", "bloqueada"))
        Using editor As New actualizaArreglo()
            textos = Responder(Sub() editor.inicia("Tipos", datos, "bloqueada", {"", "Campo", "Tipo", "Tabla"}, 2, 3, {"", "String", "String", "String"}),
                Sub(f)
                    editor.Button3.PerformClick()
                    editor.Button2.PerformClick()
                End Sub,
                Pulsa("OK"), Pulsa("OK"), Pulsa("OK"))
        End Using
        Directory.Delete(archivo.Replace("prueba", "bloqueada"))
        Assert.StartsWith("Archivo de entrada salida con error", textos.Last())
    End Sub

    ''' <summary>An unknown capture type asks for the control number until one is typed.</summary>
    <Fact>
    Public Sub ElNumeroDeControlSePideHastaQueSeaUnNumero()
        Dim datos(1, 3) As String
        datos(1, 1) = "pais" : datos(1, 2) = "TextBox6" : datos(1, 3) = ""
        Using editor As New actualizaArreglo()
            Responder(Sub() editor.inicia("Tipos", datos, "prueba", {"", "Campo", "Tipo", "Tabla"}, 1, 3, {"", "String", "String", "String"}),
                Sub(f)
                    ' x is no known capture type, so the type list opens and MaskedTextBox is
                    ' chosen. The number prompt then refuses x and y, each with a message, and
                    ' takes 6.
                    Teclea(editor.DataGridView1, 0, 1, "x")
                    Application.DoEvents()
                    editor.Button1.PerformClick()
                End Sub,
                Elige("MaskedTextBox"), Escribe("x"), Pulsa("OK"), Escribe("y"), Pulsa("OK"), Escribe("6"), Pulsa("No"))
        End Using
        ' inicia writes the accepted value back into the caller's array.
        Assert.Equal("MaskedTextBox6", datos(1, 2))
    End Sub
End Class
