Imports System.IO

''' <summary>
''' CConexion in this process; Application.StartupPath is this test build's folder when run with
''' the console runner copied there.
''' </summary>
Public Class CConexionTests

    ''' <summary>
    ''' The INI files the tests rewrite lie in this folder, where CConexion reads them. The assembly
    ''' attribute in Ayuda turns off parallel runs so that no other test reads them meanwhile.
    ''' </summary>
    Private ReadOnly carpeta As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub EjecutaQueryDevuelveLasFilas()
        ' The row is deleted first so that reruns don't add more "consulta" rows.
        Consulta("DELETE FROM Cat_Password WHERE Palabra = @p0; INSERT INTO Cat_Password (Palabra, Activo) VALUES (@p0, 0)", "consulta")
        Dim conexion As New CConexion
        conexion.conexion("op")
        Dim ds As DataSet = conexion.EjecutaQuery("select Palabra, Activo from Cat_Password where Activo = 0")
        Assert.Contains(ds.Tables(0).Rows.Cast(Of DataRow)(), Function(fila) fila("Palabra") = "consulta" AndAlso fila("Activo") = 0)
    End Sub

    <Fact>
    Public Sub ConexionEligeElIniYLaCadena()
        Dim op As String = Path.Combine(carpeta, "Conexion_MindsOP.ini")
        Dim otro As String = Path.Combine(carpeta, "Conexion_Minds.ini")
        ' The texts are saved so that Finally can restore them even when an assertion fails.
        ' Otherwise later tests would connect with these made-up values.
        Dim guardados() As String = {File.ReadAllText(op), File.ReadAllText(otro)}
        Try
            ' PASSWORD is stored hex-encoded, and the expected string holds "clave", so
            ' conexion("op") is shown to decode it with Registro.
            File.WriteAllLines(op, {"SERVIDOR=srvop", "BASEDATOS=dbop", "USUARIO=uop", "PASSWORD=" & Registro.Encripta("clave")})
            File.WriteAllLines(otro, {"SERVIDOR=srv", "BASEDATOS=db", "USUARIO="})
            Dim conexion As New CConexion
            conexion.conexion("op")
            Assert.Equal("server=srvop; uid=uop;pwd=clave;database=dbop", conexion._coneccion.ConnectionString)
            ' The name "otro" reads Conexion_Minds.ini. With USUARIO empty there, the expected
            ' string is the integrated-security form, whose leading space is checked exactly.
            conexion.conexion("otro")
            Assert.Equal(" Data Source = srv; Initial Catalog = db; Integrated Security = True", conexion._coneccion.ConnectionString)
        Finally
            File.WriteAllText(op, guardados(0))
            File.WriteAllText(otro, guardados(1))
        End Try
    End Sub

    <Fact>
    Public Sub ActualizaIniReescribeLosValores()
        Dim archivo As String = Path.Combine(carpeta, "Cadena Conexion Minds25Mig.ini")
        Dim guardado As String = File.ReadAllText(archivo)
        SaveSetting("MINDSFINLAG", "Conexion", "BaseDatos", "bd1")
        SaveSetting("MINDSFINLAG", "Conexion", "Password", "pwd1")
        SaveSetting("MINDSFINLAG", "Conexion", "Servidor", "srv1")
        SaveSetting("MINDSFINLAG", "Conexion", "Usuario", "usu1")
        Dim conexion As New CConexion
        Try
            File.WriteAllText(archivo, "")
            conexion.ActualizaINI()
            ' Starting from an empty file, five lines are expected: the four settings and
            ' TIPOSERVIDORMD, in alphabetical key order.
            Assert.Equal({"BASEDATOS=bd1", "PASSWORD=pwd1", "SERVIDOR=srv1", "TIPOSERVIDORMD=SQL Server", "USUARIO=usu1"}, File.ReadAllLines(archivo))
            File.WriteAllLines(archivo, {"[Conexion]", "USUARIO=viejo", "SERVIDOR=viejo"})
            conexion.ActualizaINI()
            ' An existing file keeps its section line and key order. Only the keys already present
            ' get new values, and no key is added.
            Assert.Equal({"[Conexion]", "USUARIO=usu1", "SERVIDOR=srv1"}, File.ReadAllLines(archivo))
        Finally
            File.WriteAllText(archivo, guardado)
        End Try
    End Sub

End Class
