' Builds a SQL Server connection from key=value lines in an ini file beside the executable, and
' runs select queries on it. conexion must be called first: it has LeeRegistro fill _cadena, then
' creates _coneccion from it, which EjecutaQuery and cerrar use. LeeRegistro pulls each value out
' with BuscaValores. ActualizaINI works the other way, rewriting a different ini file's keys from
' the user's registry settings.
Imports System.Data.SqlClient
Imports System.IO

Public Class CConexion
    Private _cadena As String
    ''' <summary>
    ''' Public so CambioPassword can build its own commands on it; Nothing until conexion runs.
    ''' </summary>
    Public _coneccion As SqlConnection
    ''' <summary>
    ''' One adapter serves every EjecutaQuery call, and each call replaces its SelectCommand.
    ''' </summary>
    Public _adaptador As SqlDataAdapter = New SqlDataAdapter
    Private _listas As DataTable = New DataTable

    ''' <summary>
    ''' tipoPro equal to "op" selects one ini file, and any other value selects the other. If the
    ''' file is missing, nothing is read and _cadena keeps its earlier value, which is Nothing on a
    ''' first call. Errors go to a message box and are not raised.
    ''' </summary>
    Private Sub LeeRegistro(ByVal tipoPro As String)

        Dim sArchivo As String = ""
        Dim sLine As String = String.Empty
        Dim StrParam As String = String.Empty
        Dim Server As String = String.Empty
        Dim DB As String = String.Empty
        Dim user As String = String.Empty
        Dim Pwd As String = String.Empty
        Dim tipoServidor As String

        Try
            If tipoPro = "op" Then
                sArchivo = Application.StartupPath & "\Conexion_MindsOP.ini"
            Else
                sArchivo = Application.StartupPath & "\Conexion_Minds.ini"
            End If

            If Dir(sArchivo) <> "" Then

                Dim fs As New FileStream(sArchivo, FileMode.Open, FileAccess.Read)
                Dim sr As StreamReader = New StreamReader(fs)

                Do While sr.Peek >= 0
                    sLine = sr.ReadLine
                    ' Keys are recognised by their first three letters, case-insensitive, so
                    ' BASEDATOS, PASSWORD, SERVIDOR, TIPOSERVIDORMD and USUARIO all match. A
                    ' trimmed line shorter than three characters matches none.
                    StrParam = Left(sLine.Trim, 3).ToUpper
                    Select Case StrParam
                        Case "BAS"
                            DB = BuscaValores(sLine, "=")
                        Case "PAS"
                            Pwd = BuscaValores(sLine, "=")
                        Case "SER"
                            Server = BuscaValores(sLine, "=")
                        Case "TIP"
                            tipoServidor = BuscaValores(sLine, "=")
                        Case "USU"
                            user = BuscaValores(sLine, "=")
                    End Select
                Loop

                sr.Close()
                fs.Close()

                ' With no USUARIO line, Windows authentication is used: SERVIDOR=srv1 and
                ' BASEDATOS=db1 alone give " Data Source = srv1; Initial Catalog = db1; Integrated
                ' Security = True". With a user, the PASSWORD value is passed through
                ' Registro.DesEncripta first.
                If user = "" Then
                    _cadena = " Data Source = " & Server & "; Initial Catalog = " & DB & "; Integrated Security = True"
                Else
                    _cadena = "server=" & Server & "; uid=" & user & ";pwd=" & Registro.DesEncripta(Pwd) & ";database=" & DB
                End If

            End If

        Catch ex As Exception
            MessageBox.Show("Error al intentar conectarse ... " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text between the first and second delimiter of the trimmed line, untrimmed, so
    ''' "SERVIDOR = srv1" gives " srv1". A non-empty line without the delimiter makes arbuscar(1)
    ''' fail; the Catch shows a message and the function returns the empty string set at the start.
    ''' </summary>
    Public Function BuscaValores(ByVal Cadena As String, ByVal strDelimited As String) As String
        BuscaValores = ""
        Try

            If Cadena <> "" Then
                Dim arbuscar As Array = Cadena.Trim.Split(strDelimited)
                BuscaValores = arbuscar(1)
            End If

            Return BuscaValores
        Catch
            MsgBox(Err.Number & ": " & Err.Description & Chr(13) & "Fallo la conexion....Verifique sus propiedades", MsgBoxStyle.Critical)
        End Try

    End Function

    Public Sub conexion(ByVal tipoPro As String)
        LeeRegistro(tipoPro)
        ' The connection is created but not opened; Fill opens and closes it around each query.
        _coneccion = New SqlConnection(_cadena)
    End Sub

    ''' <summary>
    ''' Throws if conexion has not run, since _coneccion is still Nothing.
    ''' </summary>
    Public Sub cerrar()
        _coneccion.Close()
    End Sub

    Public Function EjecutaQuery(ByVal SQL As String) As DataSet
        Dim ds As New DataSet
        _adaptador.SelectCommand = New SqlCommand(SQL, _coneccion)
        _adaptador.Fill(ds)
        Return ds
    End Function



    ''' <summary>
    ''' The file must exist, because the reader is opened without a check and failures here are not
    ''' caught.
    ''' </summary>
    Public Sub ActualizaINI()

        Dim ArchivoIni As String = "Cadena Conexion Minds25Mig.ini"
        Dim sPath As String = System.Windows.Forms.Application.StartupPath
        ArchivoIni = sPath & "\" & ArchivoIni

        Dim StrLinea As String
        Dim srLeeArch As StreamReader = New StreamReader(ArchivoIni)
        Dim StrLeeLinea As String
        Dim StrArreglo() As String
        Dim i As Integer = 0
        Dim j As Integer = 0

        ' Reading stops at the first empty line or at end of file, where ReadLine gives Nothing
        ' and VB treats it as equal to "". Lines after a blank one are therefore lost when the
        ' file is rewritten.
        StrLeeLinea = srLeeArch.ReadLine()

        While Not StrLeeLinea = ""

            ReDim Preserve StrArreglo(j)
            StrArreglo(j) = StrLeeLinea
            j += 1
            StrLeeLinea = srLeeArch.ReadLine()

        End While

        srLeeArch.Close()

        Dim swEscribirArchivo As StreamWriter = New StreamWriter(ArchivoIni)

        ' An empty file gets all five keys, with each value taken from the registry settings under
        ' Conexion and "25" used when a setting is absent.
        If j = 0 Then

            StrLinea = "BASEDATOS=" & GetSetting("MINDSFINLAG", "Conexion", "BaseDatos", "25")
            swEscribirArchivo.WriteLine(StrLinea)
            StrLinea = "PASSWORD=" & GetSetting("MINDSFINLAG", "Conexion", "Password", "25")
            swEscribirArchivo.WriteLine(StrLinea)
            StrLinea = "SERVIDOR=" & GetSetting("MINDSFINLAG", "Conexion", "Servidor", "25")
            swEscribirArchivo.WriteLine(StrLinea)
            StrLinea = "TIPOSERVIDORMD=SQL Server"
            swEscribirArchivo.WriteLine(StrLinea)
            StrLinea = "USUARIO=" & GetSetting("MINDSFINLAG", "Conexion", "Usuario", "25")
            swEscribirArchivo.WriteLine(StrLinea)

        Else

            For i = 0 To StrArreglo.Length() - 1

                ' A line without "=" is written back as it is. Lines with any other key are
                ' written back as the key alone, without "=" or a value.
                StrLinea = StrArreglo(i).Split("="c)(0)

                ' Keys must match exactly, including case and without trimming, unlike
                ' LeeRegistro's three-letter test.
                If StrLinea = "BASEDATOS" Then

                    StrLinea = StrLinea & "=" & GetSetting("MINDSFINLAG", "Conexion", "BaseDatos", "25")

                ElseIf StrLinea = "PASSWORD" Then

                    StrLinea = StrLinea & "=" & GetSetting("MINDSFINLAG", "Conexion", "Password", "25")

                ElseIf StrLinea = "SERVIDOR" Then

                    StrLinea = StrLinea & "=" & GetSetting("MINDSFINLAG", "Conexion", "Servidor", "25")

                ElseIf StrLinea = "TIPOSERVIDORMD" Then

                    StrLinea = StrLinea & "=SQL Server"

                ElseIf StrLinea = "USUARIO" Then

                    StrLinea = "USUARIO=" & GetSetting("MINDSFINLAG", "Conexion", "Usuario", "25")

                End If

                swEscribirArchivo.WriteLine(StrLinea)
            Next

        End If

        swEscribirArchivo.Close()

    End Sub

End Class
