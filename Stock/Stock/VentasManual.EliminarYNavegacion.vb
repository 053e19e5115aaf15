' Handles deleting a sale, launching an external program with the customer's and the sale's data,
' cleaning up uncovered orders, and moving record by record through the VentasManual form.
' Eliminar runs a chain of database checks and reaches sentVentas.eliminar only when all of them
' pass and the user confirms. On success it sets CargarDatos so that VerificarDatos reloads
' dsRecorrer. The four navigation methods share one order: reset EstadoDetalle, call
' VerificarDatos, move the position on table "Table" of dsRecorrer, then AsignarDataBinds.
' Enviar_por_HMS builds a command line one queried value at a time, passing each through
' ArgumentoLinea, and starts ElriVo_HMS.exe from the running assembly's directory.
Imports BD
Imports Funcion

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub Eliminar()
        ' Only users with level 1 may delete. Any other level gets the permission box and leaves
        ' before the cmdNuevo focus step at the end.
        If UsuNivel = 1 Then
            ' Each nested check asks whether the sale number in TextBox1 appears in a related
            ' table. The first hit shows its reason and ends the chain, so the order only decides
            ' which message is shown. Val turns a non-numeric box into 0.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Else
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
                Else
                    If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                    Else
                        If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                        Else
                            ' From here on the checks go through Validar_Tabla with EmpCodigo
                            ' instead of Maximo, so these lookups also take the company code.
                            If sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", CStr(Val(TextBox1.Text)), EmpCodigo) > 0 Then
                                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
                            Else
                                'verificar venta en devoluciones
                                If sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", CStr(Val(TextBox1.Text)), EmpCodigo) > 0 Then
                                    Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
                                Else
                                    If sentFuncion.Validar_Tabla("F.CODVENTA", "FORMVENTAAJUSTE F", " EXISTS (SELECT CODASIENTO FROM MOVIASIENTOMOVI WHERE CODAJUSTE = F.CODAJUSTE) AND F.CODVENTA", Val(TextBox1.Text) & "' --", EmpCodigo) > 0 Then
                                        Mensaje("Esta venta no se puede eliminar porque el ajuste generado está integrado")
                                    Else
                                        ' This check and the next one cover a cash deposit reached
                                        ' through caja collections, payment forms and credits. The
                                        ' first blocks when that credit already has an accounting
                                        ' entry; the second blocks when the deposit has a
                                        ' reconciliation date. Both return early after focusing
                                        ' TextBox3.
                                        If sentFuncion.Maximo("v.CODVENTA", "VENTAS v " _
                                                              & " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " _
                                                              & " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " _
                                                              & " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " _
                                                              & " and cfc.CODINGRESO = cd.CODINGRESO " _
                                                              & " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " _
                                                              & " where exists (select codasiento from MOVIASIENTOMOVI where CODCREDITO = c.CODCREDITO) " _
                                                              & " AND v.CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                                            Mensaje("Esta venta no se puede anular porque el depósito asociado se encuentra integrado")
                                            TextBox3.Focus()
                                            Exit Sub
                                        End If

                                        If sentFuncion.Maximo("v.CODVENTA", "VENTAS v " _
                                                              & " inner join cajafacturascobradas cf on cf.CODVENTA = v.CODVENTA " _
                                                              & " inner join CAJAFORMACOBRO cfc on cfc.CODINGRESO = cf.CODINGRESO " _
                                                              & " inner join cajadepositos cd on cd.codformacobro = cfc.CODFORMACOBRO " _
                                                              & " and cfc.CODINGRESO = cd.CODINGRESO " _
                                                              & " inner join CREDITOS c on c.CODCREDITO = cd.CODCREDITO " _
                                                              & " where FECHACONCILIACION IS NOT NULL AND v.CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                                            Mensaje("Esta venta no se puede anular porque el depósito asociado se concilió")
                                            TextBox3.Focus()
                                            Exit Sub
                                        End If

                                        ' The sale's current ESTADO is read before the
                                        ' confirmation and passed to sentVentas.eliminar as
                                        ' CONDICION.
                                        Dim CONDICION As Long
                                        CONDICION = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", CStr(Val(TextBox1.Text)), EmpCodigo)
                                        ' The confirmation dialog is created and disposed only on
                                        ' this path. Any answer other than Yes just disposes it
                                        ' and falls through to the cmdNuevo focus.
                                        Dim f4 As New frmMensaje
                                        f4.lblMensaje.Text = "Desea eliminar el Comprobante"
                                        f4.ShowDialog()
                                        If f4.DialogResult = Windows.Forms.DialogResult.Yes Then
                                            ' The Tag values of txtNumSucursal, TextBox3, TextBox6
                                            ' and TextBox2 are converted with CLng, so an empty or
                                            ' non-numeric Tag throws here rather than reaching the
                                            ' deletion.
                                            If sentVentas.eliminar(Val(TextBox1.Text), CLng(txtNumSucursal.Tag), detVentas,
                                                                   detCobranza, UsuCodigo, EmpCodigo,
                                                                   TextBox4.Text, CLng(TextBox3.Tag), CLng(TextBox6.Tag), CLng(TextBox2.Tag), TxtMoneda12.TxtMonedaBase,
                                                                   TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CONDICION, TextBox5.Text) = True Then
                                                Mensaje("Registro eliminado correctamente")
                                                limpiar()
                                                ' Raising CargarDatos before VerificarDatos is what
                                                ' makes it rebuild dsRecorrer, so navigation no
                                                ' longer lands on the deleted sale.
                                                CargarDatos = True
                                                VerificarDatos()
                                                limpiarDetalle()
                                            Else
                                                Mensaje("El registro no se ha eliminado")
                                            End If
                                        End If
                                        f4.Dispose()
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        ' Reached after the permitted path finishes, whether it showed a blocking message, deleted
        ' the record or was cancelled. The two Exit Sub branches skip it.
        cmdNuevo.Focus()
    End Sub

    Public Sub EliminarPedidoNoCubierto()
        Try
            ' The deletion call is skipped when detPedidoNo has no rows. A False result and any
            ' exception are both only reported to the user, never rethrown.
            If detPedidoNo.Rows.Count > 0 Then
                If sentVentasAut.EliminarPedidosCubiertos(detPedidoNo) = False Then
                    MessageBox.Show("Verifique:" & vbNewLine & "No se han eliminados los Pedidos No Cubiertos.", "ATENCIÓN")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub Enviar_por_HMS()
        'Obtener el directorio actual
        ' Obtain the name of the current executing assembly.  
        Dim currentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The exe is looked up next to the running assembly, not in the working directory.
        Dim currentFullLocation = currentAssembly.Location

        Dim directorioActual = currentFullLocation
        directorioActual = IO.Path.GetDirectoryName(currentFullLocation)

        Dim targetFile As New IO.FileInfo(directorioActual & "\ElriVo_HMS.exe")

        Dim codigoCliente, codigoVenta As Integer

        ' Both assignments rely on implicit conversion to Integer. A non-numeric TextBox1 or Tag
        ' throws InvalidCastException before any query runs.
        codigoCliente = TextBox2.Tag
        codigoVenta = Me.TextBox1.Text

        ' Each step appends one argument, trims, then adds a single separating space. Spaces
        ' inside values were already replaced by underscores. As a result, ArgumentoLinea quotes a
        ' value only for tabs, line breaks, double quotes or an empty result; an empty result
        ' becomes "" so the trim cannot drop its slot.
        Dim pathExe As String = ArgumentoLinea(targetFile.FullName)
        pathExe = pathExe.Trim & " "
        'NumCliente
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(rtrim(numcliente),'NULL') as CODIGO from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'NumCedula
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case when isnull(rtrim(numcedula), 'NULL') = ' ' then 'NULL' else isnull(rtrim(numcedula), 'NULL') end as CEDULA from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Nombre
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case when isnull(rtrim(nombre),   'NULL') = ' ' then 'NULL' else isnull(rtrim(nombre),   'NULL') end as NOMBRE   from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Apellido
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case when isnull(rtrim(apellido), 'NULL') = ' ' then 'NULL' else isnull(rtrim(apellido), 'NULL') end as APELLIDO from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Fecha de Nacimiento
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(CONVERT(varchar(11),FECHANACIMIENTO,105),'NULL') as FECHANACIMIENTO from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'M ó F
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(substring(sexo, 1, 1), 'NULL') as SEXO from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Ciudad
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(rtrim(ci.desciudad), 'NULL') as CIUDAD from clientes c left join ciudad ci on ci.codciudad = c.codciudad where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Departamento
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(rtrim(d.desdepartamento), 'NULL') as DEPARTAMENTO from clientes c left join ciudad ci on ci.codciudad = c.codciudad left join departamento d on d.coddepartamento = ci.coddepartamento where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Dirección
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case when isnull(rtrim(direccion),   'NULL') = ' ' then 'NULL' else isnull(rtrim(direccion),   'NULL') end as DIRECCION  from clientes where codcliente = " & codigoCliente).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'Nro. de Ficha: el número de ficha puede estar en la tabla de clientes o de clientes fichas
        If funcion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE = " & codigoCliente & " AND CODSUCURSAL ", Val(CStr(Me.txtNumSucursal.Tag)) & "' --", EmpCodigo) = "0" Then
            pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case  when isnull(rtrim(numficha),    'NULL') = ' ' then 'NULL'  else isnull(rtrim(numficha),    'NULL')  end as NROFICHA   from clientes  where codcliente = " & codigoCliente).Replace(" ", "_"))
        Else
            pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select case " &
            "  when isnull(rtrim(numficha),    'NULL') = ' ' then 'NULL' " &
            "  else isnull(rtrim(numficha),    'NULL') " &
            " end  as NROFICHA " &
            "  from CLIENTESFICHAS " &
            " where codcliente = " & codigoCliente & " " &
            " and codsucursal = " & Val(CStr(Me.txtNumSucursal.Tag))).Replace(" ", "_"))
        End If
        pathExe = pathExe.Trim & " "
        'ID Clinica
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(rtrim(s.numsucursal), 'NULL') as IDCLINICA from ventas v join sucursal s on " &
        "  s.codsucursal = v.codsucursal " &
        "where codventa = " & codigoVenta).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'ID Médico
        pathExe = pathExe & ArgumentoLinea(funcion.ExecuteScalar("select isnull(rtrim(ve.numvendedor), 'NULL') as IDMEDICO from ventas v join vendedor ve on ve.codvendedor = v.codvendedor " &
        "where codventa = " & codigoVenta).Replace(" ", "_"))
        pathExe = pathExe.Trim & " "
        'CONSULTAS, ESTUDIOS, CIRUGIAS, PROCEDIMIENTOS u OTROS
        'el campo rubro siempre debe tener valor
        Dim rubro As String = ""
        rubro = funcion.ExecuteScalar("select isnull(rtrim(r.DESRUBRO), '') from ventas v " &
            " join ventasdetalle vd on vd.CODVENTA = v.codventa " &
            " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO " &
            " join RUBRO r on r.CODRUBRO =  p.CODRUBRO " &
            " where vd.LINEANUMERO = 1 and v.codventa = " & codigoVenta).Replace(" ", "_")
        'el campo producto siempre debe tener valor
        Dim producto As String = ""
        producto = funcion.ExecuteScalar("select isnull(rtrim(p.DESPRODUCTO), '') from ventas v " &
            " join ventasdetalle vd on vd.CODVENTA = v.codventa " &
            " join PRODUCTOS p on p.CODPRODUCTO = vd.CODPRODUCTO " &
            "where vd.LINEANUMERO = 1 and v.codventa = " & codigoVenta).Replace(" ", "_")

        ' Comparison happens after spaces became underscores, so only these four exact single-word
        ' names pass through. Any other category, including an empty one, is sent as OTROS.
        If rubro = "CONSULTAS" Or rubro = "ESTUDIOS" Or rubro = "CIRUGIAS" Or rubro = "PROCEDIMIENTOS" Then
            pathExe = pathExe & rubro
        Else
            pathExe = pathExe & "OTROS"
        End If

        ' The product name goes last. Because of the trim, a trailing empty product still appears
        ' as "" through ArgumentoLinea.
        pathExe = pathExe.Trim & " " & ArgumentoLinea(producto)

        ' Shell starts the process and returns without waiting for it. NormalNoFocus shows its
        ' window without taking focus from the form.
        Shell(pathExe, AppWinStyle.NormalNoFocus)
    End Sub

    ''' <summary>
    ''' Quotes one argument so a Windows command line splits it back into the same text. A value
    ''' with no space, tab, line break or double quote is returned unchanged, and so is null; an
    ''' empty one becomes "", so it keeps its place. Example: a\"b becomes "a\\\"b".
    ''' </summary>
    Private Shared Function ArgumentoLinea(ByVal valor As String) As String
        ' Null returns Nothing unchanged. An empty string fails the valor <> "" test and falls
        ' through to quoting, giving "".
        If valor Is Nothing OrElse valor <> "" AndAlso valor.IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Lf, ControlChars.Cr, ControlChars.VerticalTab, """"c}) < 0 Then
            Return valor
        End If
        Dim sb As New System.Text.StringBuilder("""")
        Dim barras As Integer = 0
        For Each c As Char In valor
            ' Backslashes are only counted here and written later. Their final count depends on
            ' what follows them.
            If c = "\"c Then
                barras += 1
            ElseIf c = """"c Then
                ' A run of n backslashes before a quote becomes 2n+1: n doubled plus one escaping
                ' the quote. Example: a\"b has n=1, so three backslashes go before the quote.
                sb.Append("\"c, barras * 2 + 1)
                sb.Append(c)
                barras = 0
            Else
                ' Before any other character, backslashes stay literal, so the run is written
                ' once, unchanged.
                sb.Append("\"c, barras)
                sb.Append(c)
                barras = 0
            End If
        Next
        ' A trailing run is doubled so it does not escape the closing quote. Example: a b\ becomes
        ' "a b\\".
        sb.Append("\"c, barras * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    Public Sub VerificarPedidosNoCubiertos()
        Try
            ' A False result and exceptions are only shown to the user; the caller continues
            ' either way.
            If sentVentasAut.EliminarPedidosNoCubiertosViejos = False Then
                MessageBox.Show("No se han eliminado pedidos viejos.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub Primero()
        ' Every navigation step resets EstadoDetalle and lets VerificarDatos reload first, so a
        ' pending reload after a deletion happens before the position is moved.
        EstadoDetalle = 0
        VerificarDatos()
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
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' The last position is Count - 1. On an empty table that is -1.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub VerificarDatos()
        ' The dataset is rebuilt only when CargarDatos is set, and the flag is cleared afterwards.
        ' Repeated navigation therefore reuses the loaded rows until something sets it again.
        If CargarDatos = True Then
            dsRecorrer.Clear()
            ' The string "NULL" means no branch is assigned, so sales of all branches are loaded.
            ' Otherwise only the assigned branch's sales load, and the branch number box is
            ' locked.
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
End Class
End Namespace
