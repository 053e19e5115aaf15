' Drives the goods-delivery form: starting a new delivery, numbering it from the voucher type's
' last used number, saving it after an authorization check, deleting deliveries and paging through
' saved records. EntregaTotal resets the form and fixes the voucher type, then ValidarComprobante
' proposes the next delivery number; Grabar takes that number and the detail table detEntrega and
' passes them to sentEntregaMercaderia. The caption "&Grabar" on cmdGrabar works as a mode flag:
' it decides whether a number is written into TextBox29 and whether Grabar inserts at all. Setting
' CargarDatos defers the reload of the navigation DataSet dsRecorrer until VerificarDatos runs,
' and AsignarDataBinds rebinds the header controls to the sale of the current record.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In this code TextBox35 holds the movement's voucher type (code in Tag), TextBox29 the
    ''' proposed delivery number and TextBox30 the delivery date passed to the insert.
    ''' </summary>
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label57 As Label
    Friend WithEvents TextBox35 As TextBox
    Friend WithEvents TextBox29 As TextBox
    Friend WithEvents TextBox30 As TextBox

    ''' <summary>
    ''' Set to 0 by each navigation method and to 1 by Cancelar.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Draws a tab-shaped outline around control a with six line controls; a is late-bound, so it
    ''' must expose Location, Width and Height. For a control at (100,50), 80 wide: Linea6 runs
    ''' along y=25 from x=98 to 162, Linea5 drops from there to y=50, Linea4 steps right to x=179 at
    ''' y=48, Linea3 runs down the right edge, Linea1 is the left side from y=25 and Linea2 the
    ''' bottom at y=69.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brought to front first so the lines are drawn over the control they surround rather than
        ' hidden behind it.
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
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form to start a new delivery; on success it ends by calling ValidarComprobante,
    ''' which fills in the proposed delivery number.
    ''' </summary>
    Private Sub EntregaTotal()
        limpiar()
        limpiarDetalle()

        Dim a As String
        Dim NuevoCodigo As Long
        NuevoCodigo = sentFuncion.Maximo("CODVENTA", "VentasEntrega")
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", NuevoCodigo, EmpCodigo)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        TextBox4.Focus()
        TextBox4.Select()
        TextBox4.Select()
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        If TextBox30.Text = "" Then
            TextBox30.Text = funFecha()
        End If

        ' TextBox11 and TextBox13 start at zero.
        TextBox11.Text = 0
        TextBox13.Text = 0
        a = TextBox3.Text
        Nuevo = True

        nomImpresora = ""
        DeshabilitarBotones()
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        ' Entering "&Grabar" mode lets ValidarComprobante write the number and lets Grabar insert.
        cmdGrabar.Text = "&Grabar"

        TextBox3.Enabled = True
        ' The lookup tests the value TextBox35 already holds; only when it is found is the type
        ' set to "EM" and locked, with its code kept in Tag and its description shown in Label57.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo) = True Then
            TextBox35.Text = "EM"
            TextBox35.Enabled = False
            TextBox35.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)
            Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)
        Else
            ' When the type cannot be resolved the form is cancelled and the method returns before
            ' ValidarComprobante, so no number is proposed.
            Cancelar()
            Mensaje("No existe el tipo de comprobante para este movimiento!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Exit Sub
        End If

        ValidarComprobante()
        CheckBox1.Focus()
    End Sub

    Private Sub ValidarComprobanteoriginal()
        If cmdGrabar.Enabled = True Then
            If Not (TextBox35.Tag = 0) Then
                nomImpresora = ""
                Dim CodigoTipo As Long

                Try
                    ' Reads the last used number and the printer for the voucher type, this
                    ' machine, company and branch.
                    dr = sentdetpc.Ultimo(Val(TextBox35.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    CodigoTipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)

                    Try
                        While dr.Read()
                            If cmdGrabar.Text = "&Grabar" Then
                                ' The next number is last used plus one, e.g. 41 becomes 42; it is
                                ' checked for an existing delivery in this branch and company
                                ' before being shown.
                                numero = dr("ultimo") + 1
                                If sentFuncion.Validar_NumCodigo("NUMENTREGA", "VENTASENTREGA", "RTRIM(NUMENTREGA) = '" & numero & "'  AND CODSUCURSAL = " & SucCodigo & "  AND CODEMPRESA = ", EmpCodigo) = True Then
                                    Mensaje("El número de entrega ya existe")
                                    Cancelar()
                                    Exit Sub
                                End If
                                TextBox29.Text = numero
                            End If
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception

                    Finally

                        ' The Finally block closes the shared reader whether or not reading
                        ' throws.
                        dr.Close()

                    End Try

                Catch ex As Exception

                    MsgBox(ex.ToString)
                End Try


                ' An empty TextBox29 after the read means no number row came back for this type.
                If RTrim(TextBox29.Text) = "" Then

                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Cancelar()

                End If
            Else
                Mensaje("No existe el tipo de comprobante")
                Cancelar()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Proposes the next delivery number for the voucher type in TextBox35 and checks it is not yet
    ''' used. The code is re-resolved from the text, so the initial value taken from Tag is
    ''' replaced.
    ''' </summary>
    Private Sub ValidarComprobante()
        Dim CodigoTipo As Long
        CodigoTipo = Val(TextBox35.Tag)
        Dim NumTipoCompro As String
        NumTipoCompro = TextBox35.Text
        CodigoTipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", NumTipoCompro, EmpCodigo)
        dr = sentdetpc.Ultimo(CodigoTipo, IpMaquina, EmpCodigo, SucCodigo)

        Try

            ' Each row overwrites numero and nomImpresora, so the last row read wins; if no row
            ' comes back, numero keeps its previous value.
            While dr.Read()
                numero = dr("ultimo") + 1
                nomImpresora = dr("impresora")

                ' Outside "&Grabar" mode the number is computed but not shown.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    TextBox29.Text = numero
                End If
            End While

        Catch ex As Exception

        Finally
            ' Closing here releases dr for the next command that reuses the field.
            dr.Close()

        End Try

        ' A blank number means the type has no number range, so the form is cancelled.
        If RTrim(TextBox29.Text) = "" Then

            Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
            TextBox29.Tag = 0
            TextBox29.Text = ""
            Cancelar()

        End If

        ' The duplicate test matches NUMENTREGA after RTRIM against numero, within the current
        ' branch and company, and cancels on a hit.
        If sentFuncion.Validar_NumCodigo("NUMENTREGA", "VENTASENTREGA", "RTRIM(NUMENTREGA) = '" & numero & "'  AND CODSUCURSAL = " & SucCodigo & "  AND CODEMPRESA = ", EmpCodigo) = True Then
            Mensaje("El número de entrega ya existe")
            Cancelar()
            Exit Sub
        Else

        End If

    End Sub

    ''' <summary>
    ''' Allows editing a sale only when the lookup on FACTURAAFECTADA for this sale returns zero;
    ''' any positive result blocks it.
    ''' </summary>
    Private Sub EntregaParcial()
        Dim NumeroVenta As Long
        Dim CantidadCobrosAplicados As Long
        ' TextBox1 holds the sale code bound from dsRecorrer.
        NumeroVenta = TextBox1.Text
        CantidadCobrosAplicados = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & NumeroVenta & " ")
        If CantidadCobrosAplicados > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim i As New frmMensaje
        i.lblMensaje.Text = "Desea modificar el Comprobante"
        i.ShowDialog()
        ' On Yes the amount fields are locked and the form enters "&Grabar" mode; the dialog is
        ' disposed on either answer.
        If i.DialogResult = DialogResult.Yes Then

            DeshabilitarBotones()
            TextBox9.ReadOnly = True
            TextBox10.ReadOnly = True
            TxtMoneda3.ReadOnly = True
            TextBox8.ReadOnly = True

            cmdGrabar.Text = "&Grabar"

        End If
        i.Dispose()

    End Sub

    ''' <summary>
    ''' Shared reader used by the validation methods; each closes it in a Finally block.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' The loop in Grabar declares a local of the same name, so that loop never touches this field.
    ''' </summary>
    Dim CantidadEntregada As Integer
    ''' <summary>
    ''' Saves the delivery: requires detail rows, an authorized user with the Entrega Mercaderia
    ''' permission and a nonzero total, then inserts and starts a new delivery.
    ''' </summary>
    Private Sub Grabar()

        Dim SumaCant1 As Decimal
        Dim i As Integer
        Dim MonTemporal As New TxtMoneda.TxtMoneda
        Dim Aux As Decimal
        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        Dim ob As New AccesoAutorizado
        ob.ShowDialog()
        Dim acceso As Long
        ' The dialog signals accepted credentials through its Tag; the user code from its
        ' TextBox1.Tag is checked for the menu option, where 0 denies, and is later passed to the
        ' insert as acceso.
        If ob.Tag = True Then
            ModuloCodigo = "Entrega Mercaderia"

            If sentFuncion.Entrar_OpciondeMenu(ob.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If
            acceso = ob.TextBox1.Tag
        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        Dim dblCantidad As Decimal
        Dim dblTotal As Decimal = 0
        Dim TipoFactura As String


        ' Rows of detEntrega and detEntregaDetVentas are matched by index, so both tables must
        ' list the same items in the same order.
        For i = 0 To detEntrega.Rows.Count - 1
            Dim CantidadEntregada As Decimal
            Dim SumaEntrega As Decimal
            Dim Sucursal As String

            CantidadEntregada = Convert.ToDecimal(detEntrega.Rows(i)("CantidadEntregada"))
            SumaEntrega = Convert.ToDecimal(detEntregaDetVentas.Rows(i)("TotalEntrega"))
            Sucursal = Convert.ToString(detEntrega.Rows(i)("Sucursal"))
            If Sucursal = "Suc. varias" Then
            End If
            ' Stores only the amount beyond what was already delivered, e.g. 10 entered with a
            ' TotalEntrega of 4 leaves 6 in the row.
            dblCantidad = CantidadEntregada - SumaEntrega
            detEntrega.Rows(i)("CantidadEntregada") = dblCantidad
            ' The branch column is rewritten from its number to its code before the insert.
            detEntrega.Rows(i)("Sucursal") = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Sucursal, EmpCodigo)

            dblTotal = dblTotal + dblCantidad
        Next i

        ' A zero total means nothing new was delivered; by this point the rows already hold the
        ' differences and branch codes.
        If dblTotal = 0 Then
            Mensaje("No indicó la cantidad entregada, Verifique!!")
            Exit Sub
        End If

        Dim Hora As String

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Inserts only in "&Grabar" mode; a failed insert cancels the whole form.
            If sentEntregaMercaderia.insertar2(TextBox1.Text, EmpCodigo, TextBox35.Tag, acceso, TextBox30.Text, detEntrega, IpMaquina, Nuevo, TextBox29.Text.Trim, Hora, Hora, Hora, "") = False Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")

                Cancelar()
                Exit Sub
            End If
            ' Setting CargarDatos makes the next VerificarDatos reload dsRecorrer so the new
            ' delivery appears in navigation.
            CargarDatos = True

            Mensaje("Registro grabado correctamente")
            ' Clearing the caption leaves "&Grabar" mode until EntregaTotal sets it again.
            cmdGrabar.Text = ""
        End If

        HabilitarBotones()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        ' A ticket is printed only when the branch code is 18.
        If SucCodigo = 18 Then
            ImprimirTicket()
        End If
        ' The form is reset straight away for the next delivery.
        EntregaTotal()
        TextBox4.Focus()
    End Sub

    Private Sub GenerarTransferenciaInterna()
        ' The outer loop stops after the first row whose branch differs from TextBox17.Tag, once
        ' the inner scan has run.
        For i = 0 To detEntrega.Rows.Count - 1
            If detEntrega.Rows(i)("Sucursal") <> (TextBox17.Tag) Then
                For j = 0 To detEntrega.Rows.Count - 1
                    If detEntrega.Rows(j)("Sucursal") = 16 Or detEntrega.Rows(j)("Sucursal") = 17 Or detEntrega.Rows(j)("Sucursal") = 19 Or detEntrega.Rows(j)("Sucursal") = 20 Then

                        Dim gs As Integer = 0
                        If gs = 0 Then
                        Else
                            MessageBox.Show("Se ha generado una transferencia interna." & vbNewLine & "Nº: " & TextBox4.Text.Substring(8) & "")
                            Exit For
                        End If
                    End If
                Next j
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Discards the detail rows and field values, restores the buttons and read-only state, and
    ''' forces the navigation data to reload at once.
    ''' </summary>
    Private Sub Cancelar()
        detEntrega.Clear()

        limpiar()
        limpiarDetalle()

        HabilitarBotones()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Deletes every delivery of the current sale, after confirmation, only when RadioButton1 is
    ''' checked.
    ''' </summary>
    Private Sub Eliminar()

        limpiarDetalle()
        limpiarDetalleEnt()
        GroupBox3.Visible = True

        If Me.RadioButton1.Checked = True Then
            Dim i As New frmMensaje
            i.lblMensaje.Text = "Desea eliminar las entregas de este comprobante,se borrará todo el historial"
            i.ShowDialog()
            If i.DialogResult = DialogResult.Yes Then

                ' TextBox4.Tag carries the sale code bound in AsignarDataBinds.
                If Me.sentEntregaMercaderia.EliminarNuevaEntrega(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    ' After a deletion the navigation set is reloaded and the detail is reloaded
                    ' with type 0.
                    VerificarDatos()
                    limpiarDetalle()
                    GroupBox3.Visible = False
                    Panel2.Visible = True


                    CargarDetalle(0)
                Else
                    ' On failure the option is unchecked so a second attempt requires choosing it
                    ' again.
                    RadioButton1.Checked = False
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            i.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Each navigation method first runs VerificarDatos so a pending reload happens before the
    ''' position changes, then rebinds because the header data are queried per sale.
    ''' </summary>
    Public Sub Primero()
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
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Reloads dsRecorrer only when CargarDatos is set, then clears the flag so later moves reuse
    ''' the loaded data.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = Me.sentEntregaMercaderia.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Next delivery number as text, set by ValidarComprobante and used in its duplicate check.
    ''' </summary>
    Dim numero As String
    ''' <summary>
    ''' Rebinds the header controls to the current record. TIPO is passed to CargarDetalle and is 0
    ''' when omitted.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet, Optional ByVal TIPO As Long = Nothing)

        ' Existing bindings are removed first, since a control property may hold only one binding.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 must be bound before the next query, because its text supplies the sale code;
        ' an empty text gives Val 0.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' dsMoverVentas is replaced by the data of the single sale whose code is in TextBox1.
        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion2(Val(TextBox1.Text.Trim), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))

        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        DecimalMoneda()
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        ' LimpiarDatabinds runs again after the header controls have been bound to the sale.
        LimpiarDatabinds()
        CargarDetalle(TIPO)

    End Sub

End Class
End Namespace
