Public Class ActualizadorTabularTests
    ''' <summary>
    ''' Button2 as the user runs it: with no table it asks for one; with clientes, whose pais field
    ''' the user relates with Button3 to the validating table paises, it writes clientesTab.vb.
    ''' </summary>
    <Fact>
    Public Sub GenerarEscribeLaClaseLaLecturaDeCeldasYLasValidaciones()
        Base.NuevaProcesada()
        Dim generado As String = Path.Combine(Application.StartupPath, "ActualizadorTabularPlantilla", "clientesTab.vb")
        File.Delete(generado)
        Using principal As New Melvovo()
            Dim textos = Responder(AddressOf principal.ActualizadorTabularToolStripMenuItem.PerformClick,
                Sub(f)
                    Dim forma As actualizadorTabular = f
                    forma.Button2.PerformClick()
                    EligeTabla(forma.ComboBox1, "clientes")
                    forma.Button3.PerformClick()
                    forma.Button2.PerformClick()
                    forma.Close()
                End Sub,
                Pulsa("OK"),
                Sub(f)
                    Dim forma As actualizaArreglo = f
                    forma.DataGridView1.Rows(5).Cells(2).Value = "paises"
                    forma.Button1.PerformClick()
                End Sub,
                Pulsa("No"), Pulsa("OK"))
            Assert.Equal("Seleccione una tabla", textos(1))
            Assert.Equal("Proceso Terminado, puede utilizar el actualizador tabular de la tabla (clientes)", textos.Last())
        End Using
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
