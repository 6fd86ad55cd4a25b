' Checks and saves a new password for the user named in the form's Tag. Load shows the Tag part
' before the first "|". The click handler opens a connection chosen by the command line, then runs
' its checks in order: length, the user's own data, banned words from Cat_Password, confirmation
' match and password history. Only after all of them pass does it call spCambioPassword, and each
' failed check shows a message and stops. Separately, when the first box loses focus, it must
' contain at least three of four character kinds.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Public Class CambioPassword
    Dim Conexion As New CConexion
    ''' <summary>
    ''' Shared by Load and the click handler: sTag1 holds the form Tag, and the iPos values are
    ''' 1-based, as InStr returns them.
    ''' </summary>
    Dim iPos1 As Int32, iPos2 As Int32, iLen1 As Int32, sTag1 As String
    Dim sUsPw As String, sUsr As String, sPsw As String

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        'spValidaHistPwd


        Dim parametro() As String = System.Environment.GetCommandLineArgs
        Dim param As String = parametro(1)
        Dim param2() As String = param.Split(",")
        Conexion.conexion(param2(2))


        Dim adaptador As New SqlDataAdapter
        Dim ds As New DataSet
        Dim ds2 As New DataSet

        Try
            If txtPass1.Text.Length <> 0 Then

                ' Tag layout is label user|user|password. For example, "u1|u1|p1" gives iPos1 3
                ' and iLen1 5, so sUsPw is "u1|p1"; then iPos2 is 3, sUsr is "u1" and sPsw is
                ' "p1". Without a second "|", sUsr and sPsw keep their previous values.
                iPos1 = InStr(sTag1, "|")
                iLen1 = Len(sTag1) - iPos1
                If iPos1 > 0 Then
                    sUsPw = sTag1.Substring(iPos1, iLen1)
                End If

                iPos2 = InStr(sUsPw, "|")
                If iPos2 > 0 Then
                    sUsr = sUsPw.Substring(0, iPos2 - 1)
                    sPsw = sUsPw.Substring(iPos2, Len(sUsPw) - iPos2)
                End If

                ' Lengths of exactly 8 and exactly 15 are accepted.
                If Len(txtPass1.Text) < 8 Or Len(txtPass1.Text) > 15 Then
                    MessageBox.Show("Tu password debe tener entre 8 y 15 caracteres", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPass1.Text = ""
                    txtPass1.Focus()
                    Exit Sub
                End If

                ' Compared with the stored Password column, so Encripta must give the same
                ' output for the same input.
                Dim sPwdEncriptado As String = Registro.Encripta(txtPass1.Text)
                ' sPsw is matched against the Password column as it is, so the Tag's last part
                ' must already be in stored form. If no row matches, the name and current-password
                ' checks are skipped and flow goes on to the banned words.
                Dim SQL As String = "select Usuario, Password, Nombre, APELLIDOPATERNO, APELLIDOMATERNO from Usuario where Usuario = @Usuario and Password = @Password"
                Dim dr As DataRow
                adaptador.SelectCommand = New SqlCommand(SQL, Conexion._coneccion)
                adaptador.SelectCommand.Parameters.AddWithValue("@Usuario", If(sUsr, ""))
                adaptador.SelectCommand.Parameters.AddWithValue("@Password", If(sPsw, ""))
                adaptador.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    Dim Usuario As String = dr.Item("Usuario")
                    Dim PsW As String = dr.Item("Password")
                    Dim Nombre As String = dr.Item("Nombre")
                    Dim APATERNO As String = dr.Item("APELLIDOPATERNO")
                    Dim AMATERNO As String = dr.Item("APELLIDOMATERNO")

                    If InStr(txtPass1.Text, Usuario) > 0 Then
                        MessageBox.Show("Tu password no debe incluir el usuario", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPass1.Text = ""
                        txtPass1.Focus()
                        Exit Sub
                    End If

                    If sPwdEncriptado = PsW Then
                        MessageBox.Show("Tu password debe ser diferente que el actual", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPass1.Text = ""
                        txtPass1.Focus()
                        Exit Sub
                    End If

                    ' InStr without a compare argument follows the project's Option Compare
                    ' setting, unlike the banned-word test, which upper-cases both sides.
                    If InStr(txtPass1.Text, Nombre) > 0 Then
                        MessageBox.Show("Tu password no debe incluir el nombre", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPass1.Text = ""
                        txtPass1.Focus()
                        Exit Sub
                    End If

                    If InStr(txtPass1.Text, APATERNO) > 0 Then
                        MessageBox.Show("Tu password no debe incluir el apellido paterno", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPass1.Text = ""
                        txtPass1.Focus()
                        Exit Sub
                    End If

                    If InStr(txtPass1.Text, AMATERNO) > 0 Then
                        MessageBox.Show("Tu password no debe incluir el apellido materno", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPass1.Text = ""
                        txtPass1.Focus()
                        Exit Sub
                    End If

                End If

                ' Fill adds to the existing Tables(0), so that table may still hold the user row
                ' from above. That row has no Palabra value, and the DBNull test skips it, just as
                ' it skips null words.
                SQL = "select IdPassword, Palabra, Activo from Cat_Password where activo = 1"
                adaptador.SelectCommand = New SqlCommand(SQL, Conexion._coneccion)
                adaptador.Fill(ds)

                If ds.Tables(0).Rows.Count > 0 Then
                    Dim sPalabra As String
                    For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        dr = ds.Tables(0).Rows(i)
                        If IsDBNull(dr("Palabra")) = False Then
                            sPalabra = dr("Palabra")
                            ' A case-insensitive substring test: with the word "clave",
                            ' "MiClave99" is rejected.
                            If InStr(UCase(txtPass1.Text), UCase(sPalabra)) > 0 Then
                                MessageBox.Show("Su password incluye una palabra no autorizada", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPass1.Text = ""
                                txtPass2.Text = ""
                                txtPass1.Focus()
                                Exit Sub
                            End If
                        End If

                    Next
                End If


                ' The history check and the change both use lblUsuario.Text, the first Tag part,
                ' not sUsr.
                If txtPass1.Text = txtPass2.Text Then
                    ' As the first statement of a text batch, a procedure name runs without EXEC,
                    ' and the parameters are passed by position.
                    Dim sSqlHist As String = "spValidaHistPwd @Usuario, @Password"
                    adaptador.SelectCommand = New SqlCommand(sSqlHist, Conexion._coneccion)
                    adaptador.SelectCommand.Parameters.AddWithValue("@Usuario", lblUsuario.Text)
                    adaptador.SelectCommand.Parameters.AddWithValue("@Password", sPwdEncriptado)
                    adaptador.Fill(ds2)
                    ' A first value above zero means this password was used before. An empty
                    ' result makes Rows(0) throw into the Catch.
                    If ds2.Tables(0).Rows(0).Item(0) > 0 Then
                        MessageBox.Show("este password ya ha sido utilizado al menos una vez en los ultimos cambios de Password, intente con otro password", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Dim SQLCP As String = ""
                    Dim sFecha As String
                    ' The date reaches spCambioPassword as day/month/year text, not as a date
                    ' value.
                    sFecha = Format(Now, "dd/MM/yyyy")

                    SQLCP = "spCambioPassword @Fecha, @Usuario, @Password"
                    adaptador.SelectCommand = New SqlCommand(SQLCP, Conexion._coneccion)
                    adaptador.SelectCommand.Parameters.AddWithValue("@Fecha", sFecha)
                    adaptador.SelectCommand.Parameters.AddWithValue("@Usuario", lblUsuario.Text)
                    adaptador.SelectCommand.Parameters.AddWithValue("@Password", sPwdEncriptado)
                    ' Whatever the procedure returns is filled into ds2 and never read.
                    adaptador.Fill(ds2)

                    MessageBox.Show("Tu password ha sido cambiado", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                Else
                    MessageBox.Show("La confirmación del password no coincide", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPass2.Text = ""
                    txtPass2.Focus()
                End If

            Else
                MessageBox.Show("Tu password no puede estar en blanco", "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch Err As Exception
            MessageBox.Show("Error CambioPassword; btnAceptar_Click: " & Err.Message, "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CambioPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            sTag1 = Me.Tag
            iPos1 = InStr(sTag1, "|")
            If iPos1 > 0 Then
                lblUsuario.Text = Mid(Me.Tag, 1, iPos1 - 1)
            Else
                lblUsuario.Text = Me.Tag
            End If

        Catch ex As Exception
            MessageBox.Show("Error CambioPassword; btnAceptar_Click: " & ex.Message, "MINDS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Ends the whole program, not only this form.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Counts which of four classes appear: upper case, lower case, digits and @ # &amp;. For
    ''' example, "Clave123" has three and passes, while "clave" has one, so e.Cancel keeps focus in
    ''' the box.
    ''' </summary>
    Private Sub txtPass1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPass1.Validating
        Dim contador As Integer = 0
        If Regex.IsMatch(txtPass1.Text, "^*[A-Z]+") Then
            contador += 1
        End If
        If Regex.IsMatch(txtPass1.Text, "^*[a-z]+") Then
            contador += 1
        End If
        If Regex.IsMatch(txtPass1.Text, "^*[0-9]+") Then
            contador += 1
        End If
        If Regex.IsMatch(txtPass1.Text, "^*[@#&]+") Then
            contador += 1
        End If

        If contador < 3 Then
            MessageBox.Show("Password incorrecto, debe contener al menos tres de las siguientes reglas: 1.números, 2.letras minúsculas, 3.letras mayúsculas, 4.caracteres especiales (@#&)", "Password Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

End Class
