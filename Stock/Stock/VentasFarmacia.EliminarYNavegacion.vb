Imports MetroFramework
Imports System.Math
Imports System.Xml.XPath
Imports WinPopupControl

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

#Region "Variables Sentencia VENTAS"
#End Region

#Region "Eliminar"
    Private Sub Eliminar()
        If UsuNivel = 1 Then
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", CStr(Val(TextBox1.Text)), EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", CStr(Val(TextBox1.Text)), EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
            ElseIf sentFuncion.Validar_Tabla("F.CODVENTA",
                                             "FORMVENTAAJUSTE F",
                                             " EXISTS (SELECT CODASIENTO FROM MOVIASIENTOMOVI WHERE CODAJUSTE = F.CODAJUSTE) AND F.CODVENTA",
                                             Val(TextBox1.Text) & "' --", EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque el ajuste generado está integrado")

            ElseIf sentFuncion.Maximo("v.CODVENTA", "VENTAS v " &
                                " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " &
                                " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " &
                                " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " &
                                " and cfc.CODINGRESO = cd.CODINGRESO " &
                                " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " &
                                " where exists (select codasiento from MOVIASIENTOMOVI " &
                                "where CODCREDITO = c.CODCREDITO)  " &
                                "AND v.CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque el depósito asociado se encuentra integrado")
                TextBox3.Focus()
                Exit Sub
            ElseIf sentFuncion.Maximo("v.CODVENTA", "VENTAS v " &
                           " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " &
                           " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " &
                           " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " &
                           " and cfc.CODINGRESO = cd.CODINGRESO " &
                           " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " &
                           " where FECHACONCILIACION IS NOT NULL " &
                           "AND v.CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque el depósito asociado se concilió")
                TextBox3.Focus()
                Exit Sub
            Else
                Dim t As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                Dim f As New frmMensaje
                f.lblMensaje.Text = "Desea eliminar el Comprobante"
                f.ShowDialog()
                If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentVentas.eliminar(CLng(Val(TextBox1.Text)), CType(txtNumSucursal.Tag, Long), detVentas, detCobranza, UsuCodigo, EmpCodigo, TextBox4.Text, CType(TextBox3.Tag, Long), CType(TextBox6.Tag, Long), CType(TextBox2.Tag, Long), TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, t, TextBox5.Text) = True Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                f.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", vbCritical, "Error de Permiso")
            Exit Sub
        End If
        cmdNuevo.Focus()
    End Sub
    Public Sub Enviar_por_HMS()
        Dim thisProg As System.Reflection.Assembly
        Dim strPath As String
        Dim file As System.IO.FileInfo
        thisProg = System.Reflection.Assembly.GetExecutingAssembly()
        strPath = thisProg.Location
        Dim ultPath As String
        ultPath = strPath
        ultPath = System.IO.Path.GetDirectoryName(strPath)
        file = New System.IO.FileInfo(ultPath & "\ElriVo_HMS.exe")
        Dim CodCliente As Integer = CInt(TextBox2.Tag)
        Dim NumFactura As Integer = CInt(TextBox1.Text)
        Dim por_consola As String = """" & file.FullName & """"
        por_consola = por_consola.Trim & " "
        'codigo de cliente
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(rtrim(numcliente),'NULL') as CODIGO from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        '--de identidad del cliente
        por_consola = por_consola & funcion.ExecuteScalar("select case when isnull(rtrim(numcedula), 'NULL') = ' ' then 'NULL' else isnull(rtrim(numcedula), 'NULL') end as CEDULA from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select case when isnull(rtrim(nombre),   'NULL') = ' ' then 'NULL' else isnull(rtrim(nombre),   'NULL') end as NOMBRE   from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select case when isnull(rtrim(apellido), 'NULL') = ' ' then 'NULL' else isnull(rtrim(apellido), 'NULL') end as APELLIDO from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(CONVERT(varchar(11),FECHANACIMIENTO,105),'NULL') as FECHANACIMIENTO from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(substring(sexo, 1, 1), 'NULL') as SEXO from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(rtrim(ci.desciudad), 'NULL') as CIUDAD from clientes c " &
                                           "left join ciudad ci on ci.codciudad = c.codciudad " &
                                           "where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(rtrim(d.desdepartamento), 'NULL') as DEPARTAMENTO " &
                                           "from clientes c " &
                                           "left join ciudad ci on ci.codciudad = c.codciudad " &
                                           "left join departamento d on d.coddepartamento = ci.coddepartamento " &
                                           "where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select case when isnull(rtrim(direccion),   'NULL') = ' ' then 'NULL' else isnull(rtrim(direccion),   'NULL') end as DIRECCION  from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select case when isnull(rtrim(numficha),    'NULL') = ' ' then 'NULL' else isnull(rtrim(numficha),    'NULL') end as NROFICHA   from clientes where codcliente = " & CodCliente).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(rtrim(s.numsucursal), 'NULL') as IDCLINICA " &
                                           "from ventas v " &
                                           "join sucursal s on   s.codsucursal = v.codsucursal " &
                                           "where codventa = " & NumFactura).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        por_consola = por_consola & funcion.ExecuteScalar("select isnull(rtrim(ve.numvendedor), 'NULL') as IDMEDICO " &
                                           "from ventas v " &
                                           "join vendedor ve on ve.codvendedor = v.codvendedor " &
                                           "where codventa = " & NumFactura).Replace(" ", "_")
        por_consola = por_consola.Trim & " "
        Dim CodRubro As String = ""
        CodRubro = funcion.ExecuteScalar("select isnull(rtrim(r.DESRUBRO), '') from ventas v " &
                                            " join ventasdetalle vd on vd.CODVENTA = v.codventa " &
                                            " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO " &
                                            " join RUBRO r on r.CODRUBRO =  p.CODRUBRO " &
                                            "where vd.LINEANUMERO = 1 and v.codventa = " & NumFactura).Replace(" ", "_")
        Dim CodProducto As String = ""
        CodProducto = funcion.ExecuteScalar("select isnull(rtrim(p.DESPRODUCTO), '') from ventas v " &
                                             " join ventasdetalle vd on vd.CODVENTA = v.codventa " &
                                             " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO " &
                                             "where vd.LINEANUMERO = 1 and v.codventa = " & NumFactura).Replace(" ", "_")
        If CodRubro = "CONSULTAS" Or CodRubro = "ESTUDIOS" Or CodRubro = "CIRUGIAS" Or CodRubro = "PROCEDIMIENTOS" Then
            por_consola = por_consola & CodRubro
        Else
            por_consola = por_consola & "OTROS"
        End If
        por_consola = por_consola.Trim & " " & CodProducto
        Shell(por_consola, AppWinStyle.NormalFocus, False, -1)
    End Sub
    Public Sub EliminarPedidoNoCubierto()
        Try
            If detPedidoNo.Rows.Count > 0 Then
                Dim pedido As Boolean = sentVentasAut.EliminarPedidosCubiertos(detPedidoNo)
                If Not pedido Then
                    MessageBox.Show("Verifique:" & vbCrLf & "No se han eliminados los Pedidos No Cubiertos.", "ATENCIÓN")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub VerificarPedidosNoCubiertos()
        Try
            Dim pedido As Boolean = sentVentasAut.EliminarPedidosNoCubiertosViejos()
            If Not pedido Then
                MessageBox.Show("No se han eliminado pedidos viejos.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub Primero()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            If SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, tipoprecio, SucCodigoPertenece, "N")
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
#End Region

#Region "DATABIND"
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcionFarma(CLng(Val(TextBox1.Text.Trim())), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        Label57.Text = ""
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))
        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))

        Dim fichaSursal As String = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)

        If fichaSursal = "" Or fichaSursal = "0" Then
            fichaSursal = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & fichaSursal
        Else
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & fichaSursal
        End If

        If fichaSursal = "0" Then fichaSursal = ""

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CType(TxtMoneda1, TextBox).Text)
        TxtMoneda2.TextoSQL(CType(TxtMoneda2, TextBox).Text)
        TxtMoneda7.TextoSQL(CType(TxtMoneda7, TextBox).Text)
        TxtMoneda8.TextoSQL(CType(TxtMoneda8, TextBox).Text)
        TxtMoneda9.TextoSQL(CType(TxtMoneda9, TextBox).Text)
        TxtMoneda10.TextoSQL(CType(TxtMoneda10, TextBox).Text)
        TxtMoneda11.TextoSQL(CType(TxtMoneda11, TextBox).Text)
        TxtMoneda12.TextoSQL(CType(TxtMoneda12, TextBox).Text)
        CargarDetalle()
        CargarDetalleAjustes()

        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            Dim CodIngreso As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            If CodIngreso > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(CodIngreso)
            Else
                limpiarFormaCobro()
            End If
        End If

        IvaPredeterminado()
        saldocliente()
    End Sub
#End Region

End Class
End Namespace
