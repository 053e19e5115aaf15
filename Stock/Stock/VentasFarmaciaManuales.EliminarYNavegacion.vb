' Deletes a manually entered pharmacy sale after checking that no other record uses it, and moves
' through the saved sales to show them on the form. It also starts an external HMS executable with
' client and sale data as arguments, and removes uncovered orders. Each navigation method clears
' EstadoDetalle and calls VerificarDatos, which reloads the list in dsRecorrer only while
' CargarDatos is True. It then moves the binding position and calls AsignarDataBinds, which loads
' the full sale into dsMoverVentas and fills the controls and detail sections. A successful
' Eliminar sets CargarDatos again so the next VerificarDatos rebuilds the list.
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only users with UsuNivel 1 may delete. The checks run in order, and the first one that
    ''' matches shows its message and skips the others.
    ''' </summary>
    Private Sub Eliminar()

        If Principal.UsuNivel = 1 Then
            ' The code treats a positive result as the sale already appearing in the named table.
            ' Val turns a blank or non-numeric sale box into 0.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")

            'Validacion de Caja
            ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")

            'Validacion de Libro Ventas
            ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")

            'Validcion Planilla Cobranza
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", CStr(Val(TextBox1.Text)), "" & Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")

            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", CStr(Val(TextBox1.Text)), "" & Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")

            ElseIf sentFuncion.Validar_Tabla("F.CODVENTA", "FORMVENTAAJUSTE F", " EXISTS (SELECT CODASIENTO FROM MOVIASIENTOMOVI WHERE CODAJUSTE = F.CODAJUSTE) AND F.CODVENTA", "" & Val(TextBox1.Text) & "' --", "" & Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque el ajuste generado está integrado")

            Else
                ' This follows the sale through collected invoices, payment forms and deposits to
                ' the credit. It blocks when that credit already has an accounting entry. Unlike
                ' the ElseIf chain, it leaves with Exit Sub, so focus goes to TextBox3 and not to
                ' cmdNuevo.
                Dim codcredito = sentFuncion.Maximo("v.CODVENTA", "VENTAS v " & _
                              " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " & _
                              " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " & _
                              " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " & _
                              " and cfc.CODINGRESO = cd.CODINGRESO " & _
                              " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " & _
                              " where exists (select codasiento from MOVIASIENTOMOVI where CODCREDITO = c.CODCREDITO) " & _
                              " AND v.CODVENTA = " & Val(TextBox1.Text) & " ")
                If codcredito > 0 Then
                    Mensaje("Esta venta no se puede anular porque el depósito asociado se encuentra integrado")
                    TextBox3.Focus()
                    Exit Sub
                End If

                ' This uses the same join path as the deposit check above. It blocks when the
                ' deposit row has a FECHACONCILIACION, so a deposit reconciled but not yet posted
                ' also stops the delete.
                Dim codcredito2 = sentFuncion.Maximo("v.CODVENTA", "VENTAS v " & _
                              " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " & _
                              " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " & _
                              " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " & _
                              " and cfc.CODINGRESO = cd.CODINGRESO " & _
                              " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " & _
                              " where FECHACONCILIACION IS NOT NULL AND v.CODVENTA = " & Val(TextBox1.Text) & " ")
                If codcredito2 > 0 Then
                    Mensaje("Esta venta no se puede anular porque el depósito asociado se concilió")
                    TextBox3.Focus()
                    Exit Sub
                End If


                Dim Tableventa As Long = 0
                ' The sale's current ESTADO is read before confirmation and handed to
                ' sentVentas.eliminar as its next-to-last argument.
                Tableventa = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, "" & Principal.EmpCodigo)

                ' Only a Yes answer goes on to the delete. The dialog is disposed whichever button
                ' was pressed.
                Dim frmMensaje As New frmMensaje
                frmMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
                frmMensaje.ShowDialog()

                If frmMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    ' The bound Tag values (branch, voucher, currency, client), the detail tables
                    ' detVentas and detCobranza, and three base currency amounts are passed
                    ' through. A True return is treated as a successful delete.
                    If sentVentas.eliminar(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, Principal.UsuCodigo, Principal.EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Tableventa, TextBox5.Text) = True Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        ' Setting CargarDatos makes the VerificarDatos call below rebuild
                        ' dsRecorrer, so the deleted sale no longer shows when browsing.
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                    Else
                        'Para cualquier caso indique que el registro no se ha eliminado
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                frmMensaje.Dispose()
            End If
        Else
            ' Users without level 1 get a critical message box and return before focus moves to
            ' cmdNuevo.
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If

        ' This is reached after any validation message and after the dialog, whether or not the
        ' user confirmed.
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Builds one space-separated argument line in a fixed order. The order is client number, ID
    ''' number, first name, surname, birth date, sex, city, department, address, file number, branch
    ''' number, seller number, category and product description.
    ''' </summary>
    Public Sub Enviar_por_HMS()
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemPath As String
        AssemPath = assem.Location

        Dim path As String
        path = AssemPath
        path = System.IO.Path.GetDirectoryName(path)

        ' The executable is looked for in the folder of the running assembly.
        Dim InfoProyect As New System.IO.FileInfo(path & "\ElriVo_HMS.exe")

        ' TextBox2.Tag holds the bound CODCLIENTE and TextBox1 the bound codventa. Converting them
        ' to Integer raises an exception when either is empty or not numeric.
        Dim codCliente As Integer = TextBox2.Tag
        Dim CodVenta As Integer = TextBox1.Text

        Dim ParamHMS As String = ""

        ' Each query returns the literal NULL for a missing value. Spaces are turned into
        ' underscores so every value stays one argument, for example JUAN CARLOS becomes
        ' JUAN_CARLOS and passes ArgumentoLinea unchanged.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(rtrim(numcliente),'NULL') as CODIGO from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ' Trim removes any trailing blank before exactly one separating space is added.
        ParamHMS = ParamHMS.Trim + " "
        ' SQL Server pads trailing blanks when it compares strings, so an empty or all-blank ID
        ' number equals ' '. Such a value is sent as NULL, like a real null.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select case when isnull(rtrim(numcedula), 'NULL') = ' ' then 'NULL' else isnull(rtrim(numcedula), 'NULL') end as CEDULA from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select case when isnull(rtrim(nombre),   'NULL') = ' ' then 'NULL' else isnull(rtrim(nombre),   'NULL') end as NOMBRE   from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select case when isnull(rtrim(apellido), 'NULL') = ' ' then 'NULL' else isnull(rtrim(apellido), 'NULL') end as APELLIDO from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ' Style 105 formats the birth date as day-month-year with dashes. This keeps it free of
        ' spaces.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(CONVERT(varchar(11),FECHANACIMIENTO,105),'NULL') as FECHANACIMIENTO from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ' Only the first character of the sex field is sent.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(substring(sexo, 1, 1), 'NULL') as SEXO from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ' The left joins keep the client row when there is no city or department, so those
        ' arguments become NULL and are not left out.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(rtrim(ci.desciudad), 'NULL') as CIUDAD from clientes c left join ciudad ci on ci.codciudad = c.codciudad where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(rtrim(d.desdepartamento), 'NULL') as DEPARTAMENTO from clientes c left join ciudad ci on ci.codciudad = c.codciudad left join departamento d on d.coddepartamento = ci.coddepartamento where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select case when isnull(rtrim(direccion),   'NULL') = ' ' then 'NULL' else isnull(rtrim(direccion),   'NULL') end as DIRECCION  from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select case when isnull(rtrim(numficha),    'NULL') = ' ' then 'NULL' else isnull(rtrim(numficha),    'NULL') end as NROFICHA   from clientes where codcliente = " & codCliente).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ' Branch and seller come from the sale row, not from the client, so they need CodVenta.
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(rtrim(s.numsucursal), 'NULL') as IDCLINICA from ventas v join sucursal s on   s.codsucursal = v.codsucursal where codventa = " & CodVenta).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "
        ParamHMS = ParamHMS + ArgumentoLinea(Principal.funcion.ExecuteScalar("select isnull(rtrim(ve.numvendedor), 'NULL') as IDMEDICO from ventas v join vendedor ve on ve.codvendedor = v.codvendedor where codventa = " & CodVenta).Replace(" ", "_"))
        ParamHMS = ParamHMS.Trim + " "


        Dim DescRubro As String = ""
        Dim DescProducto As String = ""
        DescRubro = Principal.funcion.ExecuteScalar("select isnull(rtrim(r.DESRUBRO), '') from ventas v " & _
                                                   " join ventasdetalle vd on vd.CODVENTA = v.codventa " & _
                                                   " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO " & _
                                                   " join RUBRO r on r.CODRUBRO =  p.CODRUBRO " & _
                                                   " where vd.LINEANUMERO = 1 and v.codventa = " & CodVenta).Replace(" ", "_")
        DescProducto = Principal.funcion.ExecuteScalar("select isnull(rtrim(p.DESPRODUCTO), '') from ventas v " & _
                                                   " join ventasdetalle vd on vd.CODVENTA = v.codventa " & _
                                                   " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO" & _
                                                   " where vd.LINEANUMERO = 1 and v.codventa = " & CodVenta).Replace(" ", "_")

        ' The comparison runs after spaces are replaced, so only these four one-word categories
        ' pass through. Every other value, including an empty one, is sent as OTROS.
        If DescRubro = "CONSULTAS" Or DescRubro = "ESTUDIOS" Or DescRubro = "CIRUGIAS" Or DescRubro = "PROCEDIMIENTOS" Then
            ParamHMS = ParamHMS + DescRubro
        Else
            ParamHMS = ParamHMS + "OTROS"
        End If

        ' Spaces in the product are already underscores, so it gets quoted only when it holds
        ' tabs, line breaks or quotes. An empty description still takes its place as "".
        ParamHMS = ParamHMS.Trim + " " + ArgumentoLinea(DescProducto)

        ' With UseShellExecute set to False the executable is started directly. The code does not
        ' wait for it, and Dispose only releases this process handle, so the started program keeps
        ' running.
        Dim inicioHMS As New System.Diagnostics.ProcessStartInfo(InfoProyect.FullName, ParamHMS.Trim)
        inicioHMS.UseShellExecute = False
        inicioHMS.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
        Dim procesoHMS As System.Diagnostics.Process = System.Diagnostics.Process.Start(inicioHMS)
        If procesoHMS IsNot Nothing Then procesoHMS.Dispose()
    End Sub
    ''' <summary>
    ''' Quotes one value for the Windows command-line splitting rules. Values without whitespace or
    ''' quotes pass unchanged and an empty value returns "", an empty argument that keeps its place.
    ''' Backslashes before a quote are doubled plus one, and trailing backslashes are doubled before
    ''' the closing quote.
    ''' Example: a\"b becomes "a\\\"b".
    ''' </summary>
    Private Shared Function ArgumentoLinea(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return """"""
        ' Quoting happens only for whitespace or a double quote. A backslash alone does not cause
        ' quoting, because backslashes outside quotes are read literally.
        If valor.IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Lf, ControlChars.Cr, ControlChars.VerticalTab, ControlChars.Quote}) < 0 Then Return valor
        Dim sb As New System.Text.StringBuilder()
        sb.Append(ControlChars.Quote)
        Dim barras As Integer = 0
        For Each c As Char In valor
            ' Backslashes are counted and not written yet, because how many to write depends on
            ' whether a quote follows them.
            If c = "\"c Then
                barras += 1
            ElseIf c = ControlChars.Quote Then
                sb.Append("\"c, barras * 2 + 1)
                sb.Append(c)
                barras = 0
            Else
                ' A run of backslashes followed by an ordinary character is written as it is. For
                ' example, a\b inside a quoted value stays a\b.
                sb.Append("\"c, barras)
                sb.Append(c)
                barras = 0
            End If
        Next
        ' A run left at the end sits just before the closing quote. For a value such as a b\ the
        ' result is "a b\\", so the last quote is not read as escaped.
        sb.Append("\"c, barras * 2)
        sb.Append(ControlChars.Quote)
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Runs only when detPedidoNo has rows. A False result shows a warning, and an exception is
    ''' shown in full and then swallowed, so the caller always carries on.
    ''' </summary>
    Public Sub EliminarPedidoNoCubierto()
        Try

            If detPedidoNo.Rows.Count > 0 Then
                If Not sentVentasAut.EliminarPedidosCubiertos(detPedidoNo) Then
                    MessageBox.Show("Verifique:" + vbNewLine + "No se han eliminados los Pedidos No Cubiertos.", "ATENCIÓN")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as above but with no rows to pass. A False return or an exception only shows a
    ''' message and does not stop the caller.
    ''' </summary>
    Public Sub VerificarPedidosNoCubiertos()

        Try
            If Not sentVentasAut.EliminarPedidosNoCubiertosViejos Then
                MessageBox.Show("No se han eliminado pedidos viejos.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager keeps Position between 0 and Count - 1. So Siguiente on the last
        ' record and Anterior on the first leave the record unchanged.
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Position - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Does nothing unless CargarDatos is set, so plain navigation reuses the list that is already
    ''' loaded.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()

            ' The string "NULL" marks a user not tied to a branch, who browses all sales.
            ' Otherwise the list is limited to that branch and the branch field is locked.
            If Principal.SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(Principal.EmpCodigo, tipoprecio, Principal.SucCodigoPertenece, "N")
                txtNumSucursal.ReadOnly = True
            End If
            'Asignamos los datasource a los diferentes txt, combo, etc.
            AsignarDataBinds(dsRecorrer)
            ' The flag is cleared after loading, so the list is fetched again only when someone
            ' sets it, as Eliminar does.
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Binds in two stages. TextBox1 takes the code of the current dsRecorrer row, and that code is
    ''' used to load the full header into dsMoverVentas, to which every other control is bound.
    ''' After the file-number label is built, the clearing calls run again and the detail sections
    ''' are reloaded.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        ' These calls come before the Add calls because adding a second binding to a property that
        ' is already bound raises an exception.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The next line reads TextBox1.Text, so this binding must be in place first for the detail
        ' query to use the current row's code.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = sentVentas.DsRecorrerDescripcionFarma(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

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

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA")) 'TOTALEXENTA
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA")) 'TOTALGRAVADA
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO")) 'TOTALDESCUENTO
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA")) 'TOTALIVA

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA")) 'TIPOVENTA
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO")) 'MODALIDADPAGO
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL")) 'NUMSUCURSAL
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO")) 'Dirección de envio

        ''Comision profesional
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

        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER")) 'CODCHOFER
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))

        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))

        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        ' Label57 is cleared before binding so that a sale with no origin clinic does not keep the
        ' previous sale's text.
        Label57.Text = ""
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))

        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))


        ' The file number is first looked up for this client and this branch. If it is empty or
        ' "0", the client's general file number is used and the label says Ficha Origen, otherwise
        ' it says Ficha de Sucursal.
        Dim numficha As String = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)

        If numficha = "" Or numficha = "0" Then
            numficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, "" & Principal.EmpCodigo)
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & numficha
        Else
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & numficha
        End If
        If numficha = "0" Then numficha = ""

        ' This second clearing comes after Label57 has been composed from its bound value, so the
        ' label keeps the composed text.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each currency box is passed its own text. This includes TxtMoneda9 and TxtMoneda12,
        ' which are not bound in this method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()
        CargarDetalleAjustes()

        ' The count is reset before CargaFacturaCobrar so that a value left from the previous sale
        ' cannot carry over.
        cuentacuota = 0

        CargaFacturaCobrar()

        ' The count just loaded for this sale decides whether payment forms apply; the option
        ' buttons are updated only after this block.
        If cuentacuota = 0 Then
            ' When there are no installments, the cash ingress code for the sale is looked up. A
            ' positive code loads its payment forms, and any other result only clears that
            ' section.
            Dim codigo As String = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", "" & Principal.EmpCodigo)
            If codigo > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(codigo)
            Else
                limpiarFormaCobro()
            End If
        End If

        ' RadioButton2 is selected when the sale has installments and RadioButton1 when it has
        ' none. Exactly one of the two ends up checked.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' The default IVA and the client balance are refreshed last, after all sale data has been
        ' loaded.
        IvaPredeterminado()
        saldocliente()
    End Sub

End Class
End Namespace
