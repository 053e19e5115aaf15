Imports WinPopup.WinPopup
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports sentLimiteCredito
Imports Stock.Fecha
Imports SentRangoComprobanteDetalle
Imports SentAjustes
Imports cmdCargar
Imports cmdBorrar
Imports cmdNuevo
Imports cmdGrabar
Imports Funcion
Namespace Stock
Partial Public Class AjusteConsignacion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MakeTable()
        'Add any initialization after the InitializeComponent() call
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

#End Region
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim sentAjustes As New SentAjustes.Ajustes
    Dim CargarDatos As Boolean = True
    Dim codtipocomprobante As String = "19"
    Dim codconcepto As String = "5"
    Dim sentFuncion As New Funcion.Funcion

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftcolor.ColorChanged, BottomRightColor.ColorChanged
        'el evento tiene dos controles asi que cuando cambia uno de los dos se pone a ejecutar ésta instruccion
        Me.Refresh()
        Color1 = TopLeftcolor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush
        Try
            ' get a brush and make a gradient
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftcolor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            '  fill the rectangle
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub AjusteConsignacion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try

            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim I As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim s As String = I.Location
        Dim sPath As String = s
        sPath = System.IO.Path.GetDirectoryName(s)
        Dim f As New FileInfo(sPath + "\ElriVo.xml")
        'carga de xmlDoc para cargar luego
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(f.FullName)
        'recorrido de nodos leidos
        Dim xmlNode As XmlNode
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            'si el XML tiene sólo nodos "add"
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftcolor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub AjusteConsignacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub
    Private Sub AjusteConsignacion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim I As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim s As String = I.Location
        Dim sPath As String = s
        sPath = System.IO.Path.GetDirectoryName(s)
        Dim f As New FileInfo(sPath + "\ElriVo.xml")
        'carga de xmlDoc para cargar luego
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(f.FullName)

        'recorrido de nodos leidos
        Dim xmlNode As XmlNode
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            'si el XML tiene sólo nodos "add"
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(f.FullName)
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Close()
            End If
        End If
    End Sub
    Public Sub Limpiar()
        limpiarDetalle()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label7.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        RadioButton1.Checked = True
        cmdGrabar.Text = ""
        EstadoDetalle = Estado.Limpiar
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        txtNumSucursal.Focus()
    End Sub
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtNumSucursal.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        lblDescripSucursal.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label14.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
    End Sub
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda6.Text = ""
        EstadoDetalle = Estado.Limpiar
        Me.Linea = 0
    End Sub
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Observación"
        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label28.Text = "Concepto*"
        Label15.Text = "Autor"
        RadioButton1.Text = "En mas (+)"
        RadioButton2.Text = "En menos (-)"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'seteo las propiedades del control TextBox
        TxtMoneda19.TxtMonedaDecimales = 5
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Textbox4.ForeColor = Drawing.Color.IndianRed
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Label12.ForeColor = Drawing.Color.IndianRed
        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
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
        txtNumSucursal.Tag = SucCodigo
        txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        TextBox3.Tag = codtipocomprobante
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codtipocomprobante), EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codtipocomprobante), EmpCodigo)
        TextBox7.Tag = codconcepto
        TextBox7.Text = funcion.Descripcion_Tabla("NUMCONCEPTO", "CONCEPTO", "CODCONCEPTO", CStr(codconcepto), EmpCodigo)
        Label29.Text = funcion.Descripcion_Tabla("DESCONCEPTO", "CONCEPTO", "CODCONCEPTO", CStr(codconcepto), EmpCodigo)


        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Label12.Text = UsuDescripcion
        TextBox3.Focus()
    End Sub
    Private Sub Modificar()

    End Sub
    Private Sub Grabar()
        If txtNumSucursal.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Autor", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        If funcion.Validar_Tabla("CODCOMPROBANTE", "DETPC", "CODSUCURSAL = " & CodSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) <= 0 Then
            Mensaje("No puede grabar sin tener el comprobante asignado a la Sucursal y Nº de PC.", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un concepto", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If
        If detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        Dim Signo As Integer
        If RadioButton1.Checked = True Then
            Signo = 1
        Else
            Signo = 0
        End If
        If cmdGrabar.Text = "&Grabar" Then
            'Funcion para grabar

            TextBox1.Text = sentAjustes.Insertar(CodSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), TextBox3.Tag,
                                            Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, Signo,
                                            TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina, TextBox2.Text.Trim, TextBox5.Tag)
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            '-----------------------------------------------------------------------------
            Textbox4.Tag = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
            If Textbox4.Text <> Textbox4.Tag Then
                Textbox4.Text = Textbox4.Tag
                Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        Else
            'modificar
            If sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), TextBox3.Tag,
                                            Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, Signo,
                                            TxtMoneda12.TxtMonedaBase, detAjustes) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
            '-----------------------------------------------------------------------------
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(CLng(TextBox1.Text))
        End If

        ImprimirComprobante()

    End Sub
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub

        If funcion.Validar_Tabla("CODAJUSTE", "MOVIASIENTOMOVI",
        "CODAJUSTE", CStr(Val(TextBox1.Text) & "' --"), EmpCodigo) > 0 Then
            Mensaje("No se puede eliminar, esta Consignacion esta integrada a la Contabilidad...", Nothing)
            Exit Sub
        End If

        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD " &
         "ON PD.CODPRODUCCION = P.CODPRODUCCION",
         "CODAJUSTE", TextBox1.Text, EmpCodigo) > 0 Then
            Mensaje("Este ajuste no se puede eliminar porque forma parte de una Producción de Pollos", WinPopup1)
            Exit Sub
        End If

        Dim Signo As Integer
        If RadioButton1.Checked = True Then
            Signo = 1
        Else
            Signo = 0
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            If sentAjustes.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes,
                   Signo, EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                   TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
End Class
End Namespace
