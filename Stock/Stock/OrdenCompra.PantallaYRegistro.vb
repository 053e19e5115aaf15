Imports System.Drawing.Drawing2D

Namespace stock
''' <summary>
''' The purchase order screen (Movimientos > Orden de Compra): a branch, supplier, voucher, date,
''' delivery term, currency with its rates and carrier, and lines of product, quantity and cost,
''' kept through SentOrdenCompra.OrdenCompra. Its handlers follow the replenishment order screen
''' (OrdenCompraReposicion) over this screen's own controls: TextBox5 holds the date and TextBox18
''' the delivery term; CheckBox1 shows an authorized order.
''' </summary>
Partial Public Class OrdenCompra

    Private ReadOnly funcion As New Funcion.Funcion
    Private dtCodigo As New DataTable
    Private codSucursalPertenece As Long

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    ''' <summary>A diagonal gradient between the two colours; an empty client area (minimized) paints nothing.</summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If ClientRectangle.Width = 0 OrElse ClientRectangle.Height = 0 Then Exit Sub
        Using brush As New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        End Using
    End Sub

    Private Sub OrdenCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>The form's colours from ElriVo.xml (OrdenCompraColor1/2), and the same keys written back on closing.</summary>
    Private Sub Configuraciones(ByVal guardar As Boolean)
        Dim archivo As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(archivo)
        For Each nodo As Xml.XmlNode In doc("configuration")("Usuario")
            If nodo.Name <> "add" Then Continue For
            Dim clave As String = nodo.Attributes.GetNamedItem("key").Value
            If clave = Me.Name & "Color1" Then
                If guardar Then nodo.Attributes.GetNamedItem("value").Value = Color1 Else TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value)
            ElseIf clave = Me.Name & "Color2" Then
                If guardar Then nodo.Attributes.GetNamedItem("value").Value = Color2 Else BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value)
            End If
        Next
        If guardar Then doc.Save(archivo)
    End Sub

    Private Sub OrdenCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Configuraciones(False)
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub OrdenCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Color1 <> "" Then Configuraciones(True)
    End Sub

    Private Sub Texto()
        Label1.Text = "Proveedor*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label8.Text = "Producto*"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label12.Text = "Total"
        Label18.Text = "Total"
        Label28.Text = "Transporte*"
        Label30.Text = "Tiempo de Entrega"
        Label32.Text = "Sucursal*"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        CheckBox1.Enabled = False
        For Each oculto As Control In {TextBox1, TextBox8, TextBox11, TextBox13, TextBox14, TextBox15, TextBox16, TxtMoneda15, TxtMoneda18, TxtMoneda19, TxtMonedaTemp, TxtMonedaTemp2, TxtMonedaTemp3}
            oculto.Visible = False
        Next
        MakeTable()
    End Sub

    ''' <summary>Blanks the header; the caption of cmdGrabar is cleared too, so Grabar saves nothing until Nuevo or Modificar sets it.</summary>
    Public Sub limpiar()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox18, TxtMoneda1, TxtMoneda2, TxtMoneda12,
                                     Label19, Label20, Label21, Label29, Label31}
            caja.Text = ""
        Next
        TextBox2.Tag = 0 : TextBox3.Tag = 0 : TextBox6.Tag = 0 : TextBox7.Tag = 0
        CheckBox1.Checked = False
        detOrdenCompra.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        cmdGrabar.Text = ""
        For Each caja As TextBox In {TextBox17, TextBox2, TextBox3, TextBox6}
            caja.ReadOnly = False
        Next
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        EstadoDetalle = 0
    End Sub

    ''' <summary>Volcar1/Volcar2 and Borrar1/Borrar2 overlap: bringing the "1" images to the front restores the add-line state.</summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront() : Volcar2.SendToBack()
        Borrar1.BringToFront() : Borrar2.SendToBack()
        TextBox9.Text = "" : TextBox9.Tag = 0
        TextBox10.Text = ""
        TxtMoneda3.Text = "" : TxtMoneda4.Text = "" : TxtMoneda5.Text = ""
    End Sub

    Public Sub HabilitarBotones()
        Botones(True)
    End Sub

    Public Sub DeshabilitarBotones()
        Botones(False)
    End Sub

    ''' <summary>Browse mode (navegar) turns the navigation and editing commands on and the line images off; edit mode is its inverse.</summary>
    Private Sub Botones(ByVal navegar As Boolean)
        For Each b As Control In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
        For Each imagen As Control In {Nuevo1, Nuevo2, Volcar1, Volcar2, Zoom1, Zoom2, Copiar1, Copiar2, Borrar1, Borrar2}
            imagen.Visible = Not navegar
        Next
    End Sub

    ''' <summary>A new order of this machine's branch, dated today, in the default currency; the voucher is OC.</summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Tag = SucCodigo
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        codSucursalPertenece = SucCodigo
        TextBox5.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox17.Focus()
    End Sub

    ''' <summary>An authorized order (ESTADO 1) cannot change; branch, supplier and voucher stay as stored.</summary>
    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If funcion.Validar_Tabla("ESTADO", "ORDENCOMPRA", "CODORDENCOMPRA", CStr(Val(TextBox1.Text)), CStr(EmpCodigo)) = 1 Then
            Mensaje("Este Comprobante no puede ser modificado por que está autorizado", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea modificar este comprobante?", vbQuestion + vbYesNo, "Orden de Compra") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            TextBox17.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = True
            cmdGrabar.Text = "&Grabar Mod."
            TextBox5.Focus()
        End If
    End Sub

    ''' <summary>The first missing field stops the save with a message and takes the focus.</summary>
    Private Sub Grabar()
        Dim faltante As Control = Nothing
        If TextBox2.Text = "" Or Val(TextBox2.Tag) = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1) : faltante = TextBox2
        ElseIf TextBox3.Text = "" Or Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Comprobante", WinPopup1) : faltante = TextBox3
        ElseIf Not IsDate(TextBox5.Text) Then
            Mensaje("Ingrese una Fecha", WinPopup1) : faltante = TextBox5
        ElseIf TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1) : faltante = TextBox6
        ElseIf TxtMoneda1.Text = "" OrElse CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1) : faltante = TxtMoneda1
        ElseIf TxtMoneda2.Text = "" OrElse CDec(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1) : faltante = TxtMoneda2
        ElseIf detOrdenCompra.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1) : faltante = TextBox9
        End If
        If faltante IsNot Nothing Then
            faltante.Focus()
            Exit Sub
        End If
        ' An empty carrier is carrier 1.
        If TextBox7.Text = "" Then
            TextBox7.Text = 1
            TextBox7.Tag = 1
        End If
        Dim estado As Integer = If(CheckBox1.Checked, 1, 0)
        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentOrdenCompra.insertar(codSucursalPertenece, CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox17.Tag), CLng(TextBox2.Tag), estado,
                                                     CLng(TextBox7.Tag), CInt(TextBox3.Tag), TextBox4.Text, TextBox5.Text, TextBox18.Text, TxtMoneda1.TxtMonedaBase,
                                                     TxtMoneda2.TxtMonedaBase, detOrdenCompra, IpMaquina, TxtMoneda12.TxtMonedaBase)
            If Val(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            ' The stored number can differ from the one shown: it is read back.
            TextBox4.Text = funcion.Descripcion_Tabla("NUMORDENCOMPRA", "ORDENCOMPRA", "CODORDENCOMPRA", TextBox1.Text, EmpCodigo)
            Mensaje("Registro grabado con Numero de Comprobante: " & TextBox4.Text, WinPopup1)
        ElseIf cmdGrabar.Text = "&Grabar Mod." Then
            If Not sentOrdenCompra.Modificar(Val(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CLng(TextBox17.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag),
                                             TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CLng(TextBox7.Tag), estado,
                                             TextBox18.Text, detOrdenCompra, TxtMoneda12.TxtMonedaBase) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente", WinPopup1)
        Else
            Exit Sub
        End If
        Dim codigo As Long = Val(TextBox1.Text)
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Mostrar(codigo)
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
            limpiar()
            limpiarDetalle()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
            If sentOrdenCompra.Eliminar(Val(TextBox1.Text), EmpCodigo, UsuCodigo, CLng(Val(TextBox17.Tag)), CLng(Val(TextBox6.Tag)), TextBox4.Text, TextBox5.Text,
                                        CLng(Val(TextBox3.Tag)), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, TxtMoneda12.TxtMonedaBase) Then
                limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado", WinPopup1)
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = sentOrdenCompra.DsRecorrerCodigo(EmpCodigo).Copy
            CargarDatos = False
            Mover(Integer.MaxValue)
        End If
    End Sub

    ''' <summary>Moves along the company's orders by paso (the position stays within the rows) and shows the order there.</summary>
    Private Sub Mover(ByVal paso As Integer)
        VerificarDatos()
        Dim lista As BindingManagerBase = BindingContext(dtCodigo)
        If lista.Count = 0 Then Exit Sub
        lista.Position = CInt(Math.Max(0, Math.Min(lista.Count - 1, CLng(lista.Position) + paso)))
        Mostrar(CLng(dtCodigo.Rows(lista.Position)("CODORDENCOMPRA")))
    End Sub

    ''' <summary>The header and lines of an order.</summary>
    Private Sub Mostrar(ByVal codigo As Long)
        Dim cabecera As DataTable = sentOrdenCompra.DsRecorrerDescripcion(codigo)
        If cabecera Is Nothing OrElse cabecera.Rows.Count = 0 Then Exit Sub
        Dim f As DataRow = cabecera.Rows(0)
        TextBox1.Text = codigo
        TextBox17.Tag = f("CODSUCURSAL") : TextBox17.Text = f("NUMSUCURSAL") & "" : Label31.Text = f("DESSUCURSAL") & ""
        TextBox2.Tag = f("CODPROVEEDOR") : TextBox2.Text = f("NUMPROVEEDOR") & "" : Label19.Text = f("DESPROVEEDOR") & ""
        TextBox3.Tag = f("CODCOMPROBANTE") : TextBox3.Text = f("NUMTIPOCOMPRO") & "" : Label20.Text = f("DESCOMPROBANTE") & ""
        TextBox4.Text = f("NUMORDENCOMPRA") & ""
        TextBox5.Text = f("FECHAORDEN") & ""
        TextBox18.Text = f("PLAZO") & ""
        TextBox6.Tag = f("CODMONEDA") : TextBox6.Text = f("NUMMONEDA") & "" : Label21.Text = f("DESMONEDA") & ""
        TextBox7.Tag = f("CODTRANSPORTE") : TextBox7.Text = f("NUMTRANSPORTE") & "" : Label29.Text = f("DESTRANSPORTE") & ""
        CheckBox1.Checked = Val(f("ESTADO") & "") = 1
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.TextoSQL(f("COTIZACION1") & "")
        TxtMoneda2.TextoSQL(f("COTIZACION2") & "")
        CargarDetalle()
    End Sub

    Public Sub CargarDetalle()
        detOrdenCompra.Rows.Clear()
        Dim lineas As DataTable = sentOrdenCompra.DsRecorrerDetalle(Val(TextBox1.Text))
        If lineas IsNot Nothing Then
            For Each l As DataRow In lineas.Rows
                TextBox9.Text = l("CODIGOBARRA") & ""
                TextBox9.Tag = l("CODPRODUCTO")
                TextBox10.Text = l("DESPRODUCTO") & ""
                TxtMoneda3.TextoSQL(l("CANTIDAD") & "")
                TxtMoneda4.TextoSQL(l("COSTO") & "")
                TxtMoneda19.TextoSQL(l("PORCENTAJEIVA") & "")
                TxtMoneda5.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))
                EstadoDetalle = 0
                MakeDataSet()
            Next
        End If
        limpiarDetalle()
        MakeDataStyle()
        dgDetalle.DataSource = detOrdenCompra
        MakeTotales()
    End Sub

    ''' <summary>The default currency of the company (the first by PRIORIDAD), its decimals and rates.</summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As DataSet = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Dim f As DataRow = ds.Tables(0).Rows(0)
            TextBox6.Tag = f("CODMONEDA") : TextBox6.Text = f("NUMMONEDA") & "" : Label21.Text = f("DESMONEDA") & ""
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0 : TextBox6.Text = "" : Label21.Text = ""
        End Try
    End Sub

    ''' <summary>The two rates of the order's currency on its date, of purchase or of sale as the buttons choose.</summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As DataSet = funcion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox6.Tag)), TextBox5.Text)
            TxtMoneda1.TextoSQL(ds.Tables(0).Rows(0)(If(rbCotizacion1Compra.Checked, "Cotizacion1Compra", "Cotizacion1Venta")) & "")
            TxtMoneda2.TextoSQL(ds.Tables(0).Rows(0)(If(rbCotizacion2Compra.Checked, "Cotizacion2Compra", "Cotizacion2Venta")) & "")
        Catch ex As Exception
        End Try
        If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una", WinPopup1)
        End If
    End Sub

    ''' <summary>The sale rate of the product's currency on the order's date.</summary>
    Public Sub CotizacionMonedaProducto()
        Try
            Dim ds As DataSet = funcion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox10.Tag)), TextBox5.Text)
            TxtMoneda15.TextoSQL(ds.Tables(0).Rows(0)("Cotizacion1Venta") & "")
        Catch ex As Exception
            TxtMoneda15.TextoSQL("1")
        End Try
    End Sub

    ''' <summary>A currency with no decimals shows whole amounts; any other shows CANDECIMALESIMPORTE places.</summary>
    Public Sub DecimalMoneda()
        decimales = Val(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        canDecimales = If(decimales = 0, 0, CInt(Val(CANDECIMALESIMPORTE)))
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
    End Sub

    Public Sub DecimalCotizacion()
        Dim d As Integer = If(funcion.DecimalPrincipal(EmpCodigo), CInt(Val(CANDECIMALESIMPORTE)), 0)
        TxtMoneda1.TxtMonedaDecimales = d
        TxtMoneda2.TxtMonedaDecimales = d
    End Sub

End Class
End Namespace
