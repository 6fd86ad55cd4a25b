''' <summary>
''' The jobs of the "Cambio de Password" window, through PrjLogin.exe against the stand-in.
''' </summary>
Public Class CambioPasswordTests
    Implements IDisposable

    Private Const Usuario As String = "prueba"
    Private Const Actual As String = "Actual#2026"
    Private Const Argumento As String = Usuario & "," & Actual & ",op"
    Private programa As Process

    Public Sub New()
        ' The user, one used password, an active banned word and an inactive one.
        Consulta("DELETE FROM Usuario WHERE Usuario = @p0; DELETE FROM Hist_Password WHERE Usuario = @p0; " &
                 "DELETE FROM Cat_Password WHERE Palabra IN (@p1, @p2); INSERT INTO Usuario VALUES (@p0, @p3, @p4, @p5, @p6); " &
                 "INSERT INTO Hist_Password VALUES (@p0, @p7, CURDATE()); INSERT INTO Cat_Password (Palabra, Activo) VALUES (@p1, 1), (@p2, 0)",
                 Usuario, "secret", "nuevo", Registro.Encripta(Actual), "John", "Perez", "Lopez", Registro.Encripta("Usado#2025"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If programa IsNot Nothing AndAlso Not programa.HasExited Then programa.Kill()
    End Sub

    ''' <summary>The user's Password and how many history rows the user has.</summary>
    Private Function Estado() As String
        Dim fila As DataRow = Consulta("SELECT Password, (SELECT COUNT(*) FROM Hist_Password WHERE Usuario = @p0) FROM Usuario WHERE Usuario = @p0", Usuario).Rows(0)
        Return fila(0) & "/" & fila(1)
    End Function

    <Fact>
    Public Sub ArrancaConLaVentana()
        programa = Inicia(Argumento)
    End Sub

    <Fact>
    Public Sub CambiaElPassword()
        programa = Inicia(Argumento)
        Teclea("Nuevo#2027", "Nuevo#2027")
        Assert.True(Espera("^MINDS$"))
        Xdotool("key", "Return")
        Assert.True(programa.WaitForExit(20000))
        Assert.Equal(Registro.Encripta("Nuevo#2027") & "/2", Estado())
    End Sub

    <Theory>
    <InlineData("Ab#1234", "Ab#1234")>
    <InlineData("Abcdefgh#1234567", "Abcdefgh#1234567")>
    <InlineData("Xprueba#12", "Xprueba#12")>
    <InlineData(Actual, Actual)>
    <InlineData("John#2026x", "John#2026x")>
    <InlineData("Perez#2026", "Perez#2026")>
    <InlineData("Lopez#2026", "Lopez#2026")>
    <InlineData("xSECRET#12", "xSECRET#12")>
    <InlineData("Valid#2027", "Valid#2028")>
    <InlineData("Usado#2025", "Usado#2025")>
    Public Sub RechazaSinCambiar(ByVal pass1 As String, ByVal pass2 As String)
        Dim antes As String = Estado()
        programa = Inicia(Argumento)
        Teclea(pass1, pass2)
        Assert.True(Espera("^MINDS$"))
        CierraMensaje("^MINDS$")
        Assert.False(programa.WaitForExit(1000))
        Assert.Equal(antes, Estado())
    End Sub

    ''' <summary>
    ''' A blank or one-class Password box can't be left: the box is checked before Aceptar runs.
    ''' </summary>
    <Fact>
    Public Sub ComplejidadRetieneElFoco()
        programa = Inicia(Argumento)
        Xdotool("key", "Tab")
        Assert.True(Espera("^Password Incorrecto$"))
        CierraMensaje("^Password Incorrecto$")
        ' Typed into the Password box only if the focus stayed there.
        Xdotool("type", "abcdefgh")
        Xdotool("key", "Tab")
        Assert.True(Espera("^Password Incorrecto$"))
    End Sub

    <Fact>
    Public Sub CancelarTerminaSinCambiar()
        Dim antes As String = Estado()
        programa = Inicia(Argumento)
        Xdotool("type", "Valid#2027")
        Xdotool("key", "Tab", "Tab", "Tab", "Return")
        Assert.True(programa.WaitForExit(20000))
        Assert.Equal(antes, Estado())
    End Sub

    ''' <summary>A click on Cancelar leaves even while the empty Password box fails its rule.</summary>
    <Fact>
    Public Sub CancelarSaleConElPasswordVacio()
        programa = Inicia(Argumento)
        Xdotool("search", "--name", """^Cambio de Password$""", "mousemove", "--window", "%1", "265", "123", "sleep", "0.5", "click", "1")
        Assert.True(programa.WaitForExit(20000))
    End Sub

End Class
