Imports System.Reflection
<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>
<Assembly: Xunit.v3.TestPipelineStartup(GetType(Arranque))>

''' <summary>
''' When the tests end, the runner starts a Task.Delay as Mono shuts down; Mono 6.8 aborts if that
''' is the first timer of the process. One started here first lets the process end cleanly.
''' </summary>
Public Class Arranque
    Implements Xunit.v3.ITestPipelineStartup

    Public Function StartAsync(ByVal sink As Xunit.Sdk.IMessageSink) As Threading.Tasks.ValueTask Implements Xunit.v3.ITestPipelineStartup.StartAsync
        Return New Threading.Tasks.ValueTask(Threading.Tasks.Task.Delay(1))
    End Function

    Public Function StopAsync() As Threading.Tasks.ValueTask Implements Xunit.v3.ITestPipelineStartup.StopAsync
        Return New Threading.Tasks.ValueTask()
    End Function
End Class

Public Class ProgramaTests
    ''' <summary>
    ''' My.Application's main form, shown as the program shows it: the welcome dialog first, then
    ''' the menus; Salida ends it.
    ''' </summary>
    <Fact>
    Public Sub ElProgramaArrancaConLaBienvenidaYSusMenus()
        Dim aplicacion As New Global.Melvovo.My.MyApplication()
        Dim protegido As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(Global.Melvovo.My.MyApplication).GetMethod("OnCreateMainForm", protegido).Invoke(aplicacion, Nothing)
        Dim principal As Melvovo = GetType(Global.Melvovo.My.MyApplication).GetProperty("MainForm", protegido).GetValue(aplicacion)

        Assert.Equal({"Bienvenido"}, Responder(AddressOf principal.Show, Pulsa("Aceptar")))
        Assert.True(principal.Visible)
        Assert.Equal({"Esquema BD", "Generación de Actualizadores", "?", "Salida"}, principal.MenuStrip1.Items.Cast(Of ToolStripItem)().Select(Function(m) m.Text))

        principal.SalidaToolStripMenuItem.PerformClick()
        Assert.True(principal.IsDisposed)
    End Sub

    <Fact>
    Public Sub ElMenuInterrogacionAbreLaAyuda()
        Using principal As New Melvovo()
            Dim ayuda As String = ""
            Responder(AddressOf principal.AyudaToolStripMenuItem.PerformClick,
                      Sub(f)
                          ayuda = Controles(f).OfType(Of Label)().First().Text
                          Pulsa("Cerrar")(f)
                      End Sub)
            Assert.Contains("Procesa el esquema", ayuda)
            Assert.Contains("Actualizador Tabular", ayuda)
        End Using
    End Sub

    <Fact>
    Public Sub ElRegistroRechazaUnCodigoDeOtraLongitudSinEscribirArchivo()
        Using registro As New leeRegistro()
            registro.Show()
            registro.TextBox1.Text = "12345"
            Assert.Equal({"Registro inválido"}, Responder(Sub() registro.Button1.PerformClick(), Pulsa("OK")))
            Assert.False(File.Exists("TA_900102"))
        End Using
    End Sub
End Class
