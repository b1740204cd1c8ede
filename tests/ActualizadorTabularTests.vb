''' <summary>
''' Runs the tabular updater generator from its menu through Genera on a freshly processed database,
''' then reads back the clientesTab.vb it writes. Each grid column is read by its zero-based cell,
''' so nombre, field 3 of clientes, is Cells(2). Only pais, which is tied to paises, gets a
''' validation Case, and its check looks up field 2 of paises with the key array K.
''' </summary>
Public Class ActualizadorTabularTests
    ''' <summary>With no table it asks for one; with clientes it writes clientesTab.vb.</summary>
    <Fact>
    Public Sub GenerarEscribeLaClaseLaLecturaDeCeldasYLasValidaciones()
        Base.NuevaProcesada()
        Dim generado As String = Path.Combine(Application.StartupPath, "ActualizadorTabularPlantilla", "clientesTab.vb")
        ' Deleting the output first makes every assertion read a file written by this run.
        File.Delete(generado)
        Dim textos As List(Of String) = Genera(Function(principal) principal.ActualizadorTabularToolStripMenuItem)
        Assert.Equal("Seleccione una tabla", textos(1))
        Assert.Equal("Proceso Terminado, puede utilizar el actualizador tabular de la tabla (clientes)", textos.Last())
        Dim lineas As String() = File.ReadAllLines(generado)
        Assert.Contains("Public Class clientesTab", lineas)
        Assert.Contains("        nombre = DataGridView1.Rows(e.RowIndex).Cells(2).Value.toString ", lineas)
        Assert.Contains("        Case ""pais""", lineas)
        Assert.Contains("                 Return validapais(valor,mensaje)", lineas)
        Assert.DoesNotContain("        Case ""nombre""", lineas)
        Assert.Contains("Private Function validapais(ByRef valorTecleado As String, ByRef mensaje As String) As Boolean", lineas)
        Assert.Contains("       Dim descripcionCampo As String = Util.obtieneDescripcion(""paises"", 2, K)", lineas)
        Assert.Contains("       K(1) = """"", lineas)
        Assert.Equal("       End Class", lineas.Last())
    End Sub
End Class
