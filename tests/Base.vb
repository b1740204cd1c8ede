Imports System.Data.SQLite
''' <summary>
''' A new SQLite database chosen as Util.dataBase: clientes (two-field key; text, integer and real
''' fields; pais refers to paises), paises (a lookup table of two columns), notas (no declared
''' key) and ventas (a key declared in another order than its fields).
''' </summary>
Module Base
    Public Sub Nueva()
        Util.dataBase = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
        Using cnn As SQLiteConnection = Util.ConectarBD()
            Ejecuta(cnn, "CREATE TABLE paises (clave TEXT PRIMARY KEY, nombre TEXT)")
            Ejecuta(cnn, "CREATE TABLE clientes (codigo TEXT, sucursal INTEGER, nombre TEXT, edad INTEGER, saldo REAL, pais TEXT, PRIMARY KEY (codigo, sucursal))")
            Ejecuta(cnn, "CREATE TABLE notas (texto TEXT, fecha TEXT)")
            Ejecuta(cnn, "CREATE TABLE ventas (folio INTEGER, fecha TEXT, caja INTEGER, PRIMARY KEY (caja, folio))")
            For Each pais In {({"MX", "Mexico"}), ({"AR", "Argentina"}), ({"ES", "Espana"})}
                Ejecuta(cnn, "INSERT INTO paises VALUES (@1, @2)", pais)
            Next
            For Each cliente In {({"B2", 1, "Luis", 40, 20.25, "AR"}), ({"A1", 2, "Pedro", 50, 5.0, "ES"}), ({"A1", 1, "Ana", 30, 10.5, "MX"})}
                Ejecuta(cnn, "INSERT INTO clientes VALUES (@1, @2, @3, @4, @5, @6)", cliente)
            Next
        End Using
    End Sub

    ''' <summary>Nueva, and its schema processed as the menu does it.</summary>
    Public Sub NuevaProcesada()
        Nueva()
        Responder(AddressOf Util.procesarEsquemaBd, Pulsa("OK"))
    End Sub

    Public Function Ejecuta(ByVal cnn As SQLiteConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Dim cmd As SQLiteCommand = cnn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 1 To valores.Length
            cmd.Parameters.AddWithValue("@" & i, valores(i - 1))
        Next
        Return cmd.ExecuteScalar()
    End Function

    Public Function Consulta(ByVal sql As String) As Object
        Using cnn As SQLiteConnection = Util.ConectarBD()
            Return Ejecuta(cnn, sql)
        End Using
    End Function
End Module
