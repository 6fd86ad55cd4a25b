''' <summary>
''' Main form. Started as "PrjLogin.exe usuario,password,tipo": hands the user to CambioPassword,
''' with the Tag "usuario|usuario|" followed by Encripta(password), and closes when it closes.
''' </summary>
Public Class frmLogIn
    Inherits Form

    Private Sub frmLogIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim param() As String = System.Environment.GetCommandLineArgs(1).Split(",")
        Dim cambio As New CambioPassword
        cambio.Tag = param(0) & "|" & param(0) & "|" & Registro.Encripta(param(1))
        cambio.ShowDialog()
        Me.Close()
    End Sub

End Class
