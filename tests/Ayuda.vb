Imports System.IO

' One program window and one set of INI files at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' SQL through the program's own CConexion ("op"), and the real exe, beside this test build,
''' started as a user starts it and driven with xdotool.
''' </summary>
Friend Module Ayuda

    ''' <summary>Runs sql with valores bound as @p0, @p1, …; returns the first table, if any.</summary>
    Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim conexion As New CConexion
        conexion.conexion("op")
        Dim adaptador As New SqlDataAdapter(sql, conexion._coneccion)
        For i As Integer = 0 To valores.Length - 1
            adaptador.SelectCommand.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Dim ds As New DataSet
        adaptador.Fill(ds)
        Return If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Function

    Function Xdotool(ByVal ParamArray args() As String) As String
        Dim inicio As New ProcessStartInfo("xdotool", String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(inicio)
            Dim salida As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return salida.Trim()
        End Using
    End Function

    ''' <summary>Waits up to 20 s for a window whose name matches to be there (or gone).</summary>
    Function Espera(ByVal nombre As String, Optional ByVal existe As Boolean = True) As Boolean
        For i As Integer = 1 To 80
            If (Xdotool("search", "--name", """" & nombre & """") <> "") = existe Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return False
    End Function

    Function Inicia(ByVal argumento As String) As Process
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PrjLogin.exe")
        Dim programa As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & argumento) With {.UseShellExecute = False})
        Assert.True(Espera("^Cambio de Password$"), "no window")
        Threading.Thread.Sleep(500)
        Return programa
    End Function

    ''' <summary>Types both boxes and presses Aceptar.</summary>
    Sub Teclea(ByVal pass1 As String, ByVal pass2 As String)
        Xdotool("type", pass1)
        Xdotool("key", "Tab")
        Xdotool("type", pass2)
        Xdotool("key", "Tab", "Return")
    End Sub

    ''' <summary>
    ''' Closes the message box and hands the keyboard back to the window, as a click on its frame
    ''' would; without a window manager it goes to no window.
    ''' </summary>
    Sub CierraMensaje(ByVal nombre As String)
        Xdotool("key", "Return")
        Assert.True(Espera(nombre, False))
        Xdotool("search", "--name", """^Cambio de Password$""", "windowfocus")
    End Sub

End Module
