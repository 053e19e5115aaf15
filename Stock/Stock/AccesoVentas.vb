Namespace Stock
''' <summary>
''' The seller's access to a sale (Tintometrico, VentasLX, ApoyoSocialVale): the seller types
''' their number (TextBox1) and the password of their user (VENDEDOR.USUARIO), as AccesoCajeroFP
''' does for the controller. On close Tag is True when the access was granted; the callers then
''' take the seller's number from TextBox1. An inactive seller (ESTADOVENDEDOR 1) is refused, and
''' three wrong passwords close the dialog.
''' </summary>
Public Class AccesoVentas
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    Private veces As Integer = 1
    Private Acceso As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label2.Location = New System.Drawing.Point(48, 8)
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.Text = "Vendedor"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Location = New System.Drawing.Point(48, 32)
        Me.Label4.Size = New System.Drawing.Size(120, 23)
        Me.Label4.Text = "Contraseña"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Location = New System.Drawing.Point(12, 64)
        Me.Label1.Size = New System.Drawing.Size(336, 20)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextBox1.Location = New System.Drawing.Point(184, 8)
        Me.TextBox1.Size = New System.Drawing.Size(128, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox2.Location = New System.Drawing.Point(184, 32)
        Me.TextBox2.PasswordChar = "*"c
        Me.TextBox2.Size = New System.Drawing.Size(128, 20)
        Me.TextBox2.TabIndex = 1
        Me.btnAceptar.Location = New System.Drawing.Point(76, 96)
        Me.btnAceptar.Size = New System.Drawing.Size(96, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnCancelar.Location = New System.Drawing.Point(188, 96)
        Me.btnCancelar.Size = New System.Drawing.Size(96, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(360, 132)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label4, Me.Label1, Me.TextBox1, Me.TextBox2, Me.btnAceptar, Me.btnCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccesoVentas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acceso a Ventas"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The callers keep one dialog and show it again for each sale, so each showing starts afresh.
    ''' </summary>
    Private Sub AccesoVentas_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        Acceso = False
        veces = 1
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        Label1.Text = ""
    End Sub

    Private Sub AccesoVentas_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Tag = Acceso
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" AndAlso funcion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text.Trim, EmpCodigo) Then
            TextBox1.Tag = funcion.Validar_Tabla("USUARIO", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text.Trim, EmpCodigo)
            Label1.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text.Trim, EmpCodigo)
        Else
            TextBox1.Tag = 0
            Label1.Text = If(TextBox1.Text.Trim = "", "", "Vendedor no Existe")
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        TextBox1_Validated(Nothing, Nothing)
        If Val(TextBox1.Tag) = 0 Then
            MsgBox("Vendedor no Existe!     ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        ElseIf funcion.Validar_Tabla("ISNULL(ESTADOVENDEDOR, 0)", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text.Trim, EmpCodigo) = 1 Then
            MsgBox("Vendedor Inactivo!     ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        ElseIf TextBox2.Text = funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", CStr(TextBox1.Tag), EmpCodigo) Then
            Acceso = True
            Me.Close()
            Exit Sub
        Else
            MsgBox("Password incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        End If
        If veces = 3 Then
            Me.Close()
            Exit Sub
        End If
        veces += 1
        TextBox2.SelectAll()
        TextBox2.Focus()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Acceso = False
        Me.Close()
    End Sub
End Class
End Namespace
