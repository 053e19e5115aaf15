Imports Stock.sentApoyoSocial
Imports Stock.sentLimiteCreditoVale
Imports Stock.sentDevolucionServicio
Imports Stock.TxtMoneda
Imports Stock.Funcion
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class ApoyoSocialVale
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If (Not (b) Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim miAssembly As Assembly
        miAssembly = Assembly.GetExecutingAssembly
        Dim StrLocation As String = miAssembly.Location
        Dim parentDir As String = StrLocation
        ' Obtiene la ruta de la carpeta contenedora
        parentDir = Path.GetDirectoryName(StrLocation)
        Dim FicheroConfig As New FileInfo(parentDir + "\ElriVo.xml")

        ' Carga el documento de configuración. 
        Dim Doc As New XmlDocument()
        Doc.Load(FicheroConfig.FullName) 'Cargando fichero XML

        ' Atención: la clave de la appSettings es sensible a mayúsculas y minúsculas. 
        Dim nodo2 As XmlNode

        For Each nodo2 In Doc("configuration")("Usuario")
            If nodo2.Name = "add" Then
                If nodo2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo2.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo2.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Me.Nuevo()
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim miAssembly As Assembly
        miAssembly = Assembly.GetExecutingAssembly
        Dim StrLocation As String = miAssembly.Location
        Dim parentDir As String = StrLocation
        ' Obtiene la ruta de la carpeta contenedora
        parentDir = Path.GetDirectoryName(StrLocation)

        Dim FicheroConfig As New FileInfo(parentDir + "\ElriVo.xml")

        ' Carga el documento de configuración. 
        Dim Doc As New XmlDocument()
        Doc.Load(FicheroConfig.FullName) 'Cargando fichero XML

        ' Atención: la clave de la appSettings es sensible a mayúsculas y minúsculas. 
        Dim nodo2 As XmlNode

        For Each nodo2 In Doc("configuration")("Usuario")
            If nodo2.Name = "add" Then
                If nodo2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo2.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo2.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        Doc.Save(FicheroConfig.FullName) 'Guardando el fichero XML
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asci As Short
        asci = Asc(e.KeyChar)
        If asci = 27 Then
            If cmdCancelar.Enabled = True Then
                Me.Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    Public Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo) 'Validar
            Me.txtNumSucursal.Tag = SucCodigo
            txtNumSucursal.Focus()
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, Principal.EmpCodigo) 'Validar
            Me.txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
            TextBox3.Focus()
        End If
        Me.lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo) 'Validar
        txtNumSucursal_Validated(Nothing, Nothing)
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.Textbox4.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox8.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.ResetText()
        Me.TextBox7.Text = ""

        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        detAjustes.Rows.Clear()
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda12.Text = ""

        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Me.Label7.Text = ""
        Me.Label20.Text = ""
        Me.Label29.Text = ""
        Me.Label12.Text = ""
        Me.cmdGrabar.Text = "" 'str
        EstadoDetalle = 0
        limpiarDetalle()
    End Sub
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.txtNumSucursal.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Textbox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.lblDescripSucursal.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label7.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label17.DataBindings.Clear()
    End Sub
    Private Sub LimpiarDatabindsMoneda()

        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()

        Me.TxtMoneda12.DataBindings.Clear()

        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()

    End Sub
    Private Sub limpiarDetalle()
        Me.Volcar1.BringToFront() 'Validar
        Me.Volcar2.SendToBack()

        Me.TextBox9.Text = ""
        Me.TextBox5.Text = ""
        TxtMoneda3.Text = ""
        Me.TextBox10.Text = ""
    End Sub
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label5.Text = "Sucursal*" 'validado str
        Label2.Text = "Comprobante*" 'validado str
        Label3.Text = "Numero" 'validado str
        Label4.Text = "Fecha" 'validado str
        Label6.Text = "Moneda*"
        Label9.Text = "Paciente" 'validado str
        Label8.Text = "Donante*" 'validado str
        Label1.Text = "Venta Afectada" 'validado str
        Label13.Text = "Monto a Donar" 'validado str
        Label14.Text = "Importe Servicio" 'validado str
        Label15.Text = "Observación" 'validado str
        Label16.Text = "Vendedor" 'validado str
        Label18.Text = "Importe a Pagar" 'validado str
        Label28.Text = "Servcio*" 'validado str
        Label1.Text = "Importe Donaciones" 'validado str
        Me.Label19.Text = "Total Ayuda" 'validado str
        Me.Label21.Text = "Total Disponible" 'validado str
        Me.Label22.Text = "Total Asignado" 'validado str
        Me.Label23.Text = "Total Utilizado" 'validado str
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = 5
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        TxtMoneda1.Enabled = False 'Validar(Condicion)
        TxtMoneda5.Enabled = False
        TxtMoneda8.Enabled = False
        TxtMoneda7.Enabled = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda19.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones

    End Sub
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Me.TextBox2.ReadOnly = False

        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub
    Private Sub Nuevo()
        Limpiar()
        Me.txtNumSucursal.Tag = SucCodigo
        Me.txtNumSucursal.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo) 'Validar
        Me.lblDescripSucursal.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo) 'Validar
        Me.Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar" 'str   
        Me.Label12.Text = UsuDescripcion
        Me.TextBox12_Validated(Nothing, Nothing)
        txtFocus.SendToBack()
        TextBox3.Focus()
    End Sub
    Private Sub Modificar()

    End Sub
    Private Sub Grabar()
        Dim monto As Decimal
        Dim MontoUtilizado As Decimal
        If txtNumSucursal.Text = "" Then
            Call Mensaje("Ingrese una Sucursal", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Call Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub 'Validar
        End If
        If Textbox4.Text = "" Then 'validar(?)
            Call Mensaje("Ingrese un Número", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If Me.TextBox7.Tag = 0 Then
            Call Mensaje("Ingrese un cliente", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If Me.TextBox2.Tag = 0 Then 'Validar(codVenta)
            Call Mensaje("Ingrese un servicio", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If Me.TextBox6.Tag = 0 Then 'Validar(?)
            Call Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            TextBox6.Focus() ' Moneda
            Exit Sub
        End If
        If detAjustes.Rows.Count = 0 Then
            Call Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        monto = Principal.funcion.Validar_Tabla_Sin_Empresa("MONTOASIGNADO", "VALESUCURSAL", "CODVALE", Me.TextBox13.Tag)
        MontoUtilizado = Principal.funcion.Validar_Tabla_Sin_Empresa("MONTODISPONIBLE", "VALESUCURSAL", "CODVALE", Me.TextBox13.Tag)
        If Me.cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentApoyoSocial.InsertarApoyoSocialVale(Val(TextBox2.Tag), TextBox7.Tag, TextBox6.Tag, Fecha1.FechaCadena, Val(Me.txtNumSucursal.Tag), UsuCodigo, EmpCodigo, TextBox11.Text, Textbox4.Text, TextBox3.Tag, IpMaquina, TxtMoneda6.TxtMonedaBase, detAjustes, TxtMoneda19.TxtMonedaBase, TextBox13.Tag, TextBox12.Tag, monto, MontoUtilizado)
            If TextBox1.Text = 0 Then
                Call Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Textbox4.Tag = Principal.funcion.Descripcion_Tabla("NUMAPOYO", "APOYOSOCIAL", "CODAPOYO", Me.TextBox1.Text, EmpCodigo) 'Validar
            If Textbox4.Text <> Textbox4.Tag Then
                Me.Textbox4.Text = Textbox4.Tag
                Call Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
            Else
                Call Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)

        End If
        Call ImprimirComprobante()
    End Sub
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Call Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If UsuCodigo <> Label12.Tag Then
            MsgBox("Acceso Denegado... Usted no puede MODIFICAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        If Principal.funcion.Validar_Tabla("P.CODVENTA", "APOYOSOCIAL P", "CODAPOYO", TextBox1.Text, EmpCodigo) > 0 Then
            Call Mensaje("Este movimiento no se puede eliminar porque forma parte de una factura", WinPopup1)
            Exit Sub
        End If
        If TextBox8.Text.Trim.Length > 0 Then
            Call Mensaje("Este movimiento no se puede eliminar porque esta aplicado en Caja", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
            If sentApoyoSocial.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes, EmpCodigo, TextBox3.Tag, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) = True Then
                Call Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Call Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub Buscar()
        Dim cod As Long

        Buscar_Tabla("APOYOSOCIAL A INNER JOIN CLIENTES CL ON A.CODCLIENTE = CL.CODCLIENTE", "CONVERT(VARCHAR(10), A.FECHA, 103)", "A.CODAPOYO", "A.NUMAPOYO", "Donaciones", "A.CODVENDEDOR = " & TextBox12.Tag & " AND A.CODEMPRESA = ", "", "", "CL.NUMCLIENTE", "Codigo", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Beneficiario", "", "", "", "", "")


        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            cod = CLng(Val(Me.TextBox1.Text))
            AsignarDataBindsBuscar(cod)
            CargarDatos = True
        End If
    End Sub
    Public Sub VerificarDatos()

        'Corrige la posición de las filas después de un grabar

        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = sentApoyoSocial.DsRecorrerCodigo(EmpCodigo)
            Else
                txtNumSucursal.ReadOnly = True
            End If
            dtCodigo = sentApoyoSocial.DsRecorrerCodigoVendedor(EmpCodigo, TextBox12.Tag)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
