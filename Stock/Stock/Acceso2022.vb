Imports System.Data.SqlClient

Namespace Stock
''' <summary>
''' The login that Main shows first: the company and the branch to work in, and a user of that
''' company with its password, checked against USUARIO as sentUsuario.Usuario.ExisteUsuario does.
''' The right password fills the session (Entrar, EmpCodigo, EmpDescripcion, SucCodigo,
''' SucDescripcion, SucCodigoPertenece, UsuCodigo, UsuNivel, UsuDescripcion, UsuPassword) and closes
''' the login. A wrong one is refused; the third refusal, like Cancelar, closes it with Entrar
''' still 0, and Main then ends the program. Principal.funcion does not exist yet, so the login
''' has its own Funcion.
''' </summary>
Partial Public Class Acceso2022
    Private veces As Integer = 1
    Private sentFuncion As New Funcion.Funcion
    Private objUsuario As New sentUsuario.Usuario
    Private ser As New BD.ABD

    Private Sub Acceso2022_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboEmpresa.DisplayMember = "DESEMPRESA"
        cboEmpresa.ValueMember = "CODEMPRESA"
        cboEmpresa.DataSource = Tabla("SELECT CODEMPRESA, RTRIM(DESEMPRESA) AS DESEMPRESA FROM EMPRESA ORDER BY CODEMPRESA", 0)
        CargarSucursales()
        TextBox1.Focus()
    End Sub

    Private Sub cboEmpresa_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEmpresa.SelectionChangeCommitted
        CargarSucursales()
    End Sub

    ''' <summary>
    ''' The branches of the chosen company.
    ''' </summary>
    Private Sub CargarSucursales()
        cboSucursal.DisplayMember = "DESSUCURSAL"
        cboSucursal.ValueMember = "CODSUCURSAL"
        cboSucursal.DataSource = Tabla("SELECT CODSUCURSAL, RTRIM(DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = @EMPRESA ORDER BY NUMSUCURSAL", Val(cboEmpresa.SelectedValue & ""))
    End Sub

    Private Function Tabla(ByVal consulta As String, ByVal Codigo_De_Empresa As Long) As DataTable
        Dim cnn As SqlConnection = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@EMPRESA", Codigo_De_Empresa)
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboEmpresa.SelectedValue Is Nothing Or cboSucursal.SelectedValue Is Nothing Then
            MsgBox("Seleccione la empresa y la sucursal", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim empresa As Long = CLng(cboEmpresa.SelectedValue)
        Dim usuario As String = TextBox1.Text.Trim.ToUpper
        If TextBox1.Text.Trim <> "" And objUsuario.ExisteUsuario(usuario, TextBox2.Text, empresa) Then
            EmpCodigo = empresa
            EmpDescripcion = cboEmpresa.Text
            SucCodigo = CLng(cboSucursal.SelectedValue)
            SucDescripcion = cboSucursal.Text
            SucCodigoPertenece = sentFuncion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            UsuCodigo = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", usuario, EmpCodigo)
            UsuDescripcion = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
            UsuNivel = sentFuncion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
            UsuPassword = TextBox2.Text
            Entrar = 1
            Me.Close()
            Exit Sub
        End If
        MsgBox("Usuario o contraseña incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        TextBox2.SelectionStart = 0
        TextBox2.SelectionLength = Len(TextBox2.Text)
        TextBox2.Focus()
        If veces = 3 Then
            Me.Close()
        End If
        veces += 1
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Entrar = 0
        Me.Close()
    End Sub
End Class
End Namespace
