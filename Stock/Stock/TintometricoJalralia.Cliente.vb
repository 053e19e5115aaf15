Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TxtMoneda4.Text <> "" AndAlso TxtMoneda3.Text <> "" Then
                    TxtMoneda6.Text = CDbl(TxtMoneda3.Text) * CDbl(TxtMoneda4.Text)
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        '
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)

        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub
    Public Sub HabilitarCliente(ByVal _estado As Boolean)

    End Sub
    Public Sub CargarCliente()
        Dim c As New ClienteMostrador2
        Dim Var As New Funcion.Funcion
        Campo_clave_tablas = 0
        c.TextBox2.Text = TextBox4.Text
        c.TextBox4.Focus()
        c.ShowDialog()
        Dim e As System.EventArgs
        If c.DialogResult = DialogResult.OK Then
            TextBox4.Text = ""
            TextBox4.Text = c.TextBox2.Text
            TextBox4_Validated(Me, e)
        Else
            TextBox4.Text = ""
            TextBox4.Focus()
        End If
        c.Dispose()
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            TextBox4.Text = TextBox4.Text.ToUpper
            If TextBox4.Text <> "" Then
                TextBox4.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                If TextBox4.Tag = 0 Then
                    Dim m As New frmMensaje
                    m.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
                    m.ShowDialog()
                    If m.DialogResult = Windows.Forms.DialogResult.Yes Then
                        CargarCliente()
                    Else
                        TextBox4.Focus()
                    End If
                    Exit Sub
                Else

                    Dim RucCliente As String = ""
                    RucCliente = sentFuncion.Descripcion_TablaVD("RUC", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                    ' Validar con regex
                    Dim esRuc As Boolean = False
                    Dim esCedula As Boolean = False

                    ' RUC: debe coincidir con formato
                    If Regex.IsMatch(RucCliente, "^[1-9]\d{4,8}-\d{1,2}$") Then
                        esRuc = True
                    End If

                    ' Cédula: numérica y longitud válida
                    If Not String.IsNullOrEmpty(TextBox4.Text) AndAlso
                       TextBox4.Text.Length >= 5 AndAlso
                       Not TextBox4.Text.StartsWith("0") AndAlso
                       Not TextBox4.Text.StartsWith("-") AndAlso
                       TextBox4.Text.Replace("-", "").All(AddressOf Char.IsDigit) Then
                        esCedula = True
                    End If

                    ' Validación final
                    If Not esRuc AndAlso Not esCedula Then
                        MsgBox("El cliente debe tener RUC o cédula válido.")
                        CargarCliente()
                        Exit Sub
                    End If


                    Label11.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)


                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")

                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    SaldoCtaCte = sentFuncion.ExecuteScalar("SELECT isnull(SUM(SALDOCUOTA), 0) AS [CTA CTE] FROM FACTURACOBRAR WHERE CODVENTA IN (SELECT CODVENTA FROM VENTAS WHERE CODCLIENTE = " & TextBox4.Tag & " )")
                    clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")

                    codIdentidicador = sentFuncion.ExecuteScalar("SELECT ISNULL(CODIDENTIFICACION, 0) AS CODIDENTIFICACION FROM CLIENTES WHERE CODCLIENTE = " & TextBox4.Tag & " ")
                    RucCliente = sentFuncion.ExecuteScalar("SELECT ISNULL(C.RUC, 0) AS RUC FROM  CLIENTES C WHERE C.CODCLIENTE = " & TextBox4.Tag & " ")

                    ' ======================================================================================================================================================================================================================
                    Dim DIAEMISION As String
                    DIAEMISION = Fecha1.Text.Substring(0, 2)

                    If Not Val(Principal.funcion.ExecuteScalar("SELECT ISNULL(DIACIERRE,32) FROM CLIENTES WHERE CODCLIENTE = " & TextBox4.Tag & "  ")) > Val(DIAEMISION) Then
                        MsgBox("Este cliente no puede ser Facturado debido a que se encuentra con cierre administrativo", MsgBoxStyle.Information, "Cliente Inactivo")
                        Me.Close()
                        Exit Sub
                    End If

                    'Proceso para solicitar Correo y Telefono
                    If TextBox4.Text <> "001" Then
                        Dim TelefonoCliente As String = ""
                        Dim EmailCliente As String = ""
                        Dim EmailCliente2 As String = ""
                        Dim EmailclienteSet As String = ""

                        Dim ConsultaRuc As New FacturacionElectronica.Ws
                        ConsultaRuc._consultaruc(TextBox4, cmdGrabar, WinPopup1, 0)

                        TelefonoCliente = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(TELEFONO),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)

                        EmailCliente = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAIL),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                        EmailCliente2 = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAIL2),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                        EmailclienteSet = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAILSET),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)

                        If TelefonoCliente = "" Or TelefonoCliente = "0" Or TelefonoCliente.Length < 6 Then
                            MsgBox("El cliente no tiene registrado celular", MsgBoxStyle.Information, "Solicite Teléfono o Celular")
                            CargarCliente()
                            Exit Sub
                        End If

                        If EmailCliente = "" Then
                            If EmailCliente2 = "" And EmailclienteSet = "" Then
                                MsgBox("El cliente no tiene CORREO", MsgBoxStyle.Information, "Solicite Correo Electroncio")
                                CargarCliente()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' ===== VALIDAR CLIENTE BLOQUEADO PARA CREDITO ======================================================================================================================================================================================================================================================================================================================================================
                    If bloqueado = 1 And Label33.Text = "CREDITO" Then
                        MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                        TextBox16.Focus()
                    End If
                    If clientecredito = 0 And Label33.Text = "CREDITO" Then
                        MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                        TextBox16.Focus()
                    End If
                    ' ======================================================================================================================================================================================================================
                    'aca deberia de cargar la ruta y la lista de precio de la tabla cliente 
                    TextBox27.Text = ""
                    Label52.Text = ""
                    TextBox27.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    If TextBox27.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox27.Tag, EmpCodigo)
                        Label52.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo)
                    End If


                    'cargamos la descripcion
                    TextBox17.Tag = listaprecio
                    TextBox17.Text = ""
                    Label34.Text = ""
                    If TextBox17.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox17.Focus()
                    Else
                        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Label34.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    End If
                    saldocliente()
                    TextBox6.Text = "3"
                End If
            Else
                Mensaje("Debe cargar un Cliente")
                TextBox4.Focus()
            End If
        End If
        TxtMoneda32.Text = SaldoCtaCte
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        If cmdGrabar.Enabled = False Or TextBox4.Text = "" Then Exit Sub

        Dim c As New frmMensaje
        c.lblMensaje.Text = "Esta factura sera credito?"
        c.ShowDialog()
        If c.DialogResult = Windows.Forms.DialogResult.Yes Then
            RadioButton2.Checked = True
            If bloqueado = 1 Then
                Dim tipo As MsgBoxResult
                tipo = MsgBox("Este cliente no puede facturar credito, Desea Generar una Solicitud de Credito", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cliente bloqueado, desea Generar Solcitud de Credito")
                If tipo = MsgBoxResult.Yes Then
                    Dim sac As New SolicitudAumentoCredito
                    sac.Tag = 1
                    sac.SolicitudDesbloqueo_txtCliente_tag = TextBox4.Tag
                    sac.SolicitudDesbloqueo_txtCliente_Text = TextBox4.Text
                    sac.SolicitudDesbloqueo_txtFecha_Text = Now.Date
                    sac.SolicitudDesbloqueo_txtVendedor_Tag = TextBox15.Tag
                    sac.SolicitudDesbloqueo_txtVendedor_Text = TextBox15.Text
                    If sac.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                        Mensaje("Solicitud Enviada")
                    End If
                End If

                TextBox4.Focus()
            Else
                If clientecredito = 0 Then
                    MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                    TextBox4.Focus()
                Else
                    TextBox16.Text = "002"
                    TextBox16_Validated(Nothing, Nothing)
                    TextBox15.Focus()
                End If
            End If

        Else
            RadioButton1.Checked = True
            TextBox27.Text = "001"
            TextBox27_Validated(Nothing, Nothing)
            TextBox28.Text = "EFE"
            Label56.Text = "EFECTIVO"
        End If
        c.Dispose()
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label14, "CODPREPARADOR", "PREPARADOR", "DESPREPARADOR", "NUMPREPARADOR", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label15, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


End Class
End Namespace
