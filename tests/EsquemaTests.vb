''' <summary>
''' The jobs of the schema menu and the pickers, through the screens as the program joins them, and
''' the Util rules they rest on.
''' </summary>
Public Class EsquemaTests
    ''' <summary>
    ''' Reads a description the way the screens do. numeroCampos sizes the arrays,
    ''' cargarDescripcionTabla fills them from index 1, and Skip(1) drops index 0. The result is
    ''' names, type codes, capture controls, validating tables and key field numbers as text. A
    ''' table with no saved description gives five empty arrays, because numeroCampos then reports 0
    ''' fields and 0 keys.
    ''' </summary>
    Private Shared Function Descripcion(ByVal tabla As String) As String()()
        Dim nCampos, nKeys As Integer
        Util.numeroCampos(tabla, nCampos, nKeys)
        Dim nombres(nCampos), tipos(nCampos), capturas(nCampos), tablas(nCampos) As String
        Dim Keys(nKeys) As Integer
        Util.cargarDescripcionTabla(tabla, nombres, Keys, tipos, capturas, tablas)
        Return {nombres.Skip(1).ToArray(), tipos.Skip(1).ToArray(), capturas.Skip(1).ToArray(), tablas.Skip(1).ToArray(), Keys.Skip(1).Select(Function(k) k.ToString).ToArray()}
    End Function

    <Fact>
    Public Sub SeleccionarLaBDLaCambiaYCancelarLaConserva()
        Dim archivo As String = Path.Combine(Path.GetTempPath(), "elegida.db")
        ' An empty file is enough, since choosing it only stores its path in Util.dataBase.
        File.WriteAllText(archivo, "")
        Util.dataBase = ""
        Using principal As New Melvovo()
            Responder(AddressOf principal.SeleccionaLaBDToolStripMenuItem.PerformClick, Escribe(archivo))
            Assert.Equal(archivo, Util.dataBase)
            Responder(AddressOf principal.SeleccionaLaBDToolStripMenuItem.PerformClick, Pulsa("Cancel"))
            Assert.Equal(archivo, Util.dataBase)
        End Using
    End Sub

    ''' <summary>
    ''' Fields in column order with their type codes, keys in key order, and the catalog tablas; a
    ''' table with no declared key takes field 1 as its key.
    ''' </summary>
    <Fact>
    Public Sub ProcesarElEsquemaDescribeCadaTablaYLlenaElCatalogo()
        Base.Nueva()
        Using principal As New Melvovo()
            ' Assert.Single: processing asks nothing, so the only window is the closing message
            ' answered with OK.
            Assert.Single(Responder(AddressOf principal.ProcesaElEsquemaDeLaBDToolStripMenuItem.PerformClick, Pulsa("OK")))
        End Using
        Dim clientes As String()() = Descripcion("clientes")
        Assert.Equal({"codigo", "sucursal", "nombre", "edad", "saldo", "pais"}, clientes(0))
        ' TEXT gives s, INTEGER gives i and REAL gives f.
        Assert.Equal({"s", "i", "s", "i", "f", "s"}, clientes(1))
        Assert.Equal({"TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox5", "TextBox6"}, clientes(2))
        Assert.All(clientes(3), Sub(t) Assert.Equal("", t))
        ' PRIMARY KEY (codigo, sucursal) makes field 1 key 1 and field 2 key 2.
        Assert.Equal({"1", "2"}, clientes(4))
        Assert.Equal({"1"}, Descripcion("notas")(4))
        ' ventas declares PRIMARY KEY (caja, folio), so key 1 is caja, field 3, and key 2 is
        ' folio, field 1.
        Assert.Equal({"3", "1"}, Descripcion("ventas")(4))
        ' There are five tables, not four: the catalog tablas is created before sqlite_master is
        ' listed, so it is described and catalogued too.
        Assert.Equal(5L, Consulta("SELECT COUNT(*) FROM tablas"))
        Assert.Equal({"nombre"}, Descripcion("tablas")(0))
    End Sub

    ''' <summary>Cancel when Procesa asks for the database: a message, and the main window stays.</summary>
    <Fact>
    Public Sub ProcesarSinBDCanceladaAvisaYLaVentanaSigue()
        Util.dataBase = ""
        Using principal As New Melvovo()
            ' Showing the main window brings up the welcome dialog, which is answered with
            ' Aceptar.
            Responder(AddressOf principal.Show, Pulsa("Aceptar"))
            ' Cancel leaves Util.dataBase empty, so procesarEsquemaBd ends in its catch and shows
            ' the error, answered with OK.
            Dim textos = Responder(AddressOf principal.ProcesaElEsquemaDeLaBDToolStripMenuItem.PerformClick, Pulsa("Cancel"), Pulsa("OK"))
            Assert.StartsWith("procesarEsquemaBd: Error con mensaje (", textos.Last())
            ' The error is only shown; the main window is still visible.
            Assert.True(principal.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ComplementarLosCamposGuardaLasEdicionesYLasMuestraAlVolver()
        Base.NuevaProcesada()
        Dim vueltos As String() = Nothing
        Using principal As New Melvovo()
            Responder(AddressOf principal.ComplementaElEsquemaDeLaBDToolStripMenuItem.PerformClick,
                Sub(f)
                    Dim forma As completarEsquema = f
                    Assert.Contains("clientes", forma.ComboBox1.Items.Cast(Of String)())
                    EligeTabla(forma.ComboBox1, "clientes")
                    ' Button1 edits the fields of the chosen table, and the picker is left enabled
                    ' once that editor is done.
                    forma.Button1.PerformClick()
                    Assert.True(forma.Enabled)
                    forma.Close()
                End Sub,
                Sub(f)
                    Dim forma As actualizaCampos = f
                    ' Row 5 is pais: its capture control becomes ComboBox6 and its validating
                    ' table paises. Yes and OK answer the two windows that follow Button1.
                    forma.DataGridView1.Rows(5).Cells(1).Value = "ComboBox6"
                    forma.DataGridView1.Rows(5).Cells(2).Value = "paises"
                    forma.Button1.PerformClick()
                End Sub,
                Pulsa("Yes"), Pulsa("OK"))
            Responder(AddressOf principal.ComplementaElEsquemaDeLaBDToolStripMenuItem.PerformClick,
                Sub(f)
                    Dim forma As completarEsquema = f
                    EligeTabla(forma.ComboBox1, "clientes")
                    ' Opening the same table again must show the edited values, which can only
                    ' come from the saved description.
                    forma.Button1.PerformClick()
                    forma.Close()
                End Sub,
                Sub(f)
                    Dim forma As actualizaCampos = f
                    vueltos = {forma.DataGridView1.Rows(5).Cells(1).Value, forma.DataGridView1.Rows(5).Cells(2).Value}
                    ' Button2 leaves the editor, and No answers the question it asks.
                    forma.Button2.PerformClick()
                End Sub,
                Pulsa("No"))
        End Using
        Assert.Equal({"ComboBox6", "paises"}, vueltos)
        Dim clientes As String()() = Descripcion("clientes")
        ' After Skip(1), index 5 is field 6, pais. saldo at index 4 keeps TextBox5, so only the
        ' edited row was written.
        Assert.Equal("ComboBox6", clientes(2)(5))
        Assert.Equal("paises", clientes(3)(5))
        Assert.Equal("TextBox5", clientes(2)(4))
    End Sub

    <Fact>
    Public Sub ComplementarLasLlavesGuardaEnElCampoDeCadaLlave()
        Base.NuevaProcesada()
        Using principal As New Melvovo()
            Responder(AddressOf principal.ComplementaElEsquemaDeLaBDToolStripMenuItem.PerformClick,
                Sub(f)
                    Dim forma As completarEsquema = f
                    EligeTabla(forma.ComboBox1, "clientes")
                    ' Button2 edits the keys instead of the fields.
                    forma.Button2.PerformClick()
                    forma.Close()
                End Sub,
                Sub(f)
                    Dim forma As actualizaCampos = f
                    ' Row 1 is key 2, which is field 2, sucursal.
                    Assert.Equal("sucursal", forma.DataGridView1.Rows(1).Cells(0).Value)
                    forma.DataGridView1.Rows(1).Cells(1).Value = "ComboBox2"
                    forma.Button1.PerformClick()
                End Sub,
                Pulsa("Yes"), Pulsa("OK"))
        End Using
        Dim clientes As String()() = Descripcion("clientes")
        ' The capture control set on key row 1 is saved on field 2, the field of key 2, while the
        ' key order stays 1, 2.
        Assert.Equal({"TextBox1", "ComboBox2", "TextBox3"}, clientes(2).Take(3))
        Assert.Equal({"1", "2"}, clientes(4))
    End Sub

    ''' <summary>
    ''' A count that is not a number adds no view; a saved view leaves the keys of the table chosen
    ''' before it as they were.
    ''' </summary>
    <Fact>
    Public Sub AgregarUnaVistaLaDescribeConSuPrimerCampoComoLlave()
        Base.NuevaProcesada()
        Dim textos As List(Of String)
        Dim llaves As String() = Nothing
        Using principal As New Melvovo()
            textos = Responder(AddressOf principal.ComplementaElEsquemaDeLaBDToolStripMenuItem.PerformClick,
                Sub(f)
                    Dim forma As completarEsquema = f
                    EligeTabla(forma.ComboBox1, "clientes")
                    ' Button3 runs twice. vistaMala with the count "dos" is refused and adds
                    ' nothing; vistaSaldos with 2 opens a field editor of two rows.
                    forma.Button3.PerformClick()
                    forma.Button3.PerformClick()
                    ' Button2, with clientes still chosen, checks that saving the view did not
                    ' replace the keys of clientes.
                    forma.Button2.PerformClick()
                    f.Close()
                End Sub,
                Escribe("vistaMala"), Escribe("dos"), Pulsa("OK"),
                Escribe("vistaSaldos"), Escribe("2"),
                Sub(f)
                    Dim forma As actualizaCampos = f
                    forma.DataGridView1.Rows(0).Cells(0).Value = "codigo"
                    forma.DataGridView1.Rows(1).Cells(0).Value = "saldo"
                    forma.DataGridView1.Rows(1).Cells(1).Value = "TextBox2"
                    forma.Button1.PerformClick()
                End Sub,
                Pulsa("Yes"), Pulsa("OK"),
                Sub(f)
                    Dim forma As actualizaCampos = f
                    llaves = forma.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                    forma.Button2.PerformClick()
                End Sub,
                Pulsa("No"))
        End Using
        ' textos(3) is the fourth window: the picker, the two prompts for vistaMala, then the
        ' refusal.
        Assert.Equal("Debe teclear un numero", textos(3))
        Assert.Equal({"codigo", "sucursal"}, llaves)
        Dim vista As String()() = Descripcion("vistaSaldos")
        Assert.Equal({"codigo", "saldo"}, vista(0))
        Assert.Equal("TextBox2", vista(2)(1))
        ' A view declares no key, so its first field, codigo, becomes its only key.
        Assert.Equal({"1"}, vista(4))
    End Sub

    ''' <summary>
    ''' In the grid editor, an unknown capture type opens the type list and asks for the control
    ''' number; a validating table that does not exist opens the list of tables.
    ''' </summary>
    <Fact>
    Public Sub LaRejillaEligeTipoDeCapturaYTablaDeValidacionDeLasListas()
        Base.NuevaProcesada()
        Dim datos(1, 3) As String
        datos(1, 1) = "pais" : datos(1, 2) = "TextBox6" : datos(1, 3) = ""
        Using editor As New actualizaCampos()
            Dim textos = Responder(Sub() editor.inicia("Campos", datos, "clientes", {"", "Campo", "Tipo De Captura", "Tabla"}, 1, 3, {"", "String", "String", "String"}),
                Sub(f)
                    ' Combo is not a capture type and paisez is not a table. So the type list, the
                    ' number prompt and the list of the catalog tablas open in turn.
                    Teclea(editor.DataGridView1, 0, 1, "Combo")
                    Teclea(editor.DataGridView1, 0, 2, "paisez")
                    Application.DoEvents()
                    Assert.True(editor.Enabled)
                    editor.Button1.PerformClick()
                End Sub,
                Elige("ComboBox"), Escribe("6"), Elige("paises"))
            ' The window titles come in order: the editor, the type list, the number prompt titled
            ' Melvovo, and the table list.
            Assert.Equal({"actualizaCampos", "SeleccionDeArreglo", "Melvovo", "Seleccion De Registros de la Tabla de tablas"}, textos)
        End Using
        ' inicia writes the chosen values back into datos, row 1.
        Assert.Equal({"ComboBox6", "paises"}, {datos(1, 2), datos(1, 3)})
    End Sub

    ''' <summary>
    ''' A grid that holds a row more than it was given, as Mono adds one on Tab past the last row:
    ''' Aceptar, and Guardar in actualizaArreglo, hand back the rows that were given.
    ''' </summary>
    <Fact>
    Public Sub LosEditoresConUnRenglonDeMasDevuelvenLosRenglonesRecibidos()
        Dim campos(1, 3), tipos(1, 3) As String
        For Each datos In {campos, tipos}
            datos(1, 1) = "pais" : datos(1, 2) = "TextBox6" : datos(1, 3) = ""
        Next
        Dim nombres As String() = {"", "Campo", "Tipo De Captura", "Tabla"}
        Dim clases As String() = {"", "String", "String", "String"}
        Dim conRenglonDeMas As Action(Of Form) =
            Sub(f)
                Dim rejilla As DataGridView = Controles(f).OfType(Of DataGridView)().First()
                ' The cell edit is made before the extra DataTable row is added. Aceptar must
                ' therefore return row 1's edit and copy back only the one row the arrays hold.
                rejilla.Rows(0).Cells(1).Value = "ComboBox6"
                CType(rejilla.DataSource, DataTable).Rows.Add()
                Pulsa("Aceptar")(f)
            End Sub
        Using editor As New actualizaCampos()
            Responder(Sub() editor.inicia("Campos", campos, "clientes", nombres, 1, 3, clases), conRenglonDeMas)
        End Using
        Using editor As New actualizaArreglo()
            ' Yes and the two OKs take actualizaArreglo through saving TiposCapturaPara_extra.txt.
            Responder(Sub() editor.inicia("Tipos", tipos, "extra", nombres, 1, 3, clases), conRenglonDeMas, Pulsa("Yes"), Pulsa("OK"), Pulsa("OK"))
        End Using
        Assert.Equal("ComboBox6", campos(1, 2))
        Assert.Equal("ComboBox6", tipos(1, 2))
        ' The saved file has three lines, the cells of one row, so the extra row was not written.
        Assert.Equal({"pais", "ComboBox6", ""}, File.ReadAllLines(Path.Combine(Application.StartupPath, "TiposCapturaPara_extra.txt")))
    End Sub

    ''' <summary>
    ''' Rows in key order; the exact search finds the whole value, the range search the first value
    ''' not below it, by number in a numeric column; the clicked row's keys come back, empty for the
    ''' new row. A condition that fails is shown and the list closes.
    ''' </summary>
    <Fact>
    Public Sub SeleccionListaEnOrdenDeLlaveBuscaYDevuelveLasLlaves()
        Base.NuevaProcesada()
        ' llaves has room for more keys than clientes has; the chosen keys land from index 1.
        Dim llaves(20) As String
        Dim orden As New List(Of String)
        Dim hallados As New List(Of String)
        Using seleccion As New Seleccion()
            Responder(Sub() seleccion.Inicia("clientes", llaves),
                Sub(f)
                    Dim rejilla As DataGridView = seleccion.DataGridView1
                    ' Rows come in key order A1/1, A1/2, B2/1, not in the insertion order B2/1,
                    ' A1/2, A1/1.
                    orden.AddRange(rejilla.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value & "/" & r.Cells(1).Value)))
                    seleccion.ComboBox1.SelectedItem = "nombre"
                    ' Exact search on nombre: the lower-case "luis" still finds Luis.
                    seleccion.CheckBox1.Checked = True
                    seleccion.Button1.PerformClick()
                    hallados.Add(rejilla.CurrentRow.Cells(2).Value)
                    ' Range search: "M" stops on Pedro, the first row whose nombre is not below M;
                    ' Ana and Luis both sort below it.
                    seleccion.CheckBox1.Checked = False
                    seleccion.Button1.PerformClick()
                    hallados.Add(rejilla.CurrentRow.Cells(2).Value)
                    ' On saldo the comparison is numeric, so the first row not below 6 is Ana with
                    ' 10.5. As text, "10.5", "5" and "20.25" would all sort below "6".
                    seleccion.ComboBox1.SelectedItem = "saldo"
                    seleccion.Button1.PerformClick()
                    hallados.Add(rejilla.CurrentRow.Cells(2).Value)
                    ' Clicking the row found last, Ana's, returns its keys A1 and 1.
                    Clic(rejilla)
                End Sub,
                Escribe("luis"), Escribe("M"), Escribe("6"))
        End Using
        Assert.Equal({"A1/1", "A1/2", "B2/1"}, orden)
        Assert.Equal({"Luis", "Pedro", "Ana"}, hallados)
        Assert.Equal({"A1", "1"}, {llaves(1), llaves(2)})
        Using seleccion As New Seleccion()
            Responder(Sub() seleccion.Inicia("clientes", llaves),
                Sub(f)
                    ' Row 3 is the grid's new row after the three clientes rows, so its keys come
                    ' back empty and overwrite A1 and 1.
                    seleccion.DataGridView1.CurrentCell = seleccion.DataGridView1.Rows(3).Cells(0)
                    Clic(seleccion.DataGridView1)
                End Sub)
        End Using
        Assert.Equal({"", ""}, {llaves(1), llaves(2)})
        Using seleccion As New Seleccion()
            ' The condition names a column clientes lacks, so the error is the only window and the
            ' list closes.
            Dim textos = Responder(Sub() seleccion.Inicia("clientes", llaves, "WHERE nada = 1"), Pulsa("OK"))
            Assert.StartsWith("Seleccion: Error con mensaje (", Assert.Single(textos))
        End Using
    End Sub

    <Fact>
    Public Sub UnaDescripcionGuardadaSeLeeIgual()
        ' A fresh temporary folder; the forward slash works because the file path is joined by
        ' plain concatenation.
        Dim ruta As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString()) & "/"
        ' With Keys {0, 3, 1}, index 0 is not written, so the file holds two keys, 3 then 1. A
        ' Nothing validating table is written as an empty line and read back as "".
        Util.guardarDatosDeLaTabla("t", ruta, {"", "a", "b", "c"}, {0, 3, 1}, {"", "s", "i", "f"}, {"", "TextBox1", "ComboBox2", "TextBox3"}, {"", "", "paises", Nothing})
        Dim nombres(3), tipos(3), capturas(3), tablas(3) As String
        Dim Keys(2) As Integer
        Util.cargarDatosDeLaTabla("t", ruta, nombres, Keys, tipos, capturas, tablas)
        Assert.Equal({"a", "b", "c"}, nombres.Skip(1))
        Assert.Equal({3, 1}, Keys.Skip(1))
        Assert.Equal({"s", "i", "f"}, tipos.Skip(1))
        Assert.Equal({"TextBox1", "ComboBox2", "TextBox3"}, capturas.Skip(1))
        Assert.Equal({"", "paises", ""}, tablas.Skip(1))
    End Sub

    <Fact>
    Public Sub ObtieneDescripcionDaElCampoDelRenglonDeEsasLlavesOVacio()
        Base.NuevaProcesada()
        ' paises has the single key clave, so llaves(1) is MX and field 2 is its nombre.
        Assert.Equal("Mexico", Util.obtieneDescripcion("paises", 2, {"", "MX"}))
        Assert.Equal("", Util.obtieneDescripcion("paises", 2, {"", "XX"}))
        ' clientes needs both keys: A1 and 2 pick Pedro's row, whose field 3 is nombre.
        Assert.Equal("Pedro", Util.obtieneDescripcion("clientes", 3, {"", "A1", "2"}))
        ' The catalog tablas, keyed by nombre, holds a row for each processed table.
        Assert.Equal("clientes", Util.obtieneDescripcion("tablas", 1, {"", "clientes"}))
    End Sub
End Class
