' Handles the delivery of goods against an existing sale: it proposes and validates a
' delivery-note number, saves the pending lines, deletes deliveries, and moves through sales
' records. VerificarDatos reloads dsRecorrer only while CargarDatos is True. The navigation
' methods move the binding position and call AsignarDataBinds, which loads dsMoverVentas for the
' current sale and then CargarDetalle. CargarDetalle rebuilds detEntrega and detEntregaDetVentas,
' and Grabar later reads both by row index. Grabar and Cancelar set CargarDatos back to True so
' the next reload picks up saved changes. Option Compare Text makes the caption checks against
' "&Grabar" ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows.Forms.Form
Imports stock.Funcion.Funcion
Imports TxtMoneda
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports stock.BD.conexion
Imports stock.Funcion


Imports stock.BD

Namespace stock
Partial Public Class PendientesMercaderias
    Inherits System.Windows.Forms.Form
#Region "Metodos"
    ''' <summary>
    ''' Prepares the numbering that Grabar needs and stores it in shared fields. numero and
    ''' iniciovigencia come from the last-number row, Principal.nomImpresora from the same rows, and
    ''' nroserie from DETPC for electronic vouchers. A numbering failure cancels the whole form. A
    ''' missing series only clears the voucher-type fields and returns focus to them.
    ''' </summary>
    Private Sub ValidarComprobante()


        ' Nothing is checked while saving is disabled. A TextBox29.Tag of 0 means no voucher type
        ' was chosen and leads to the "no type" message plus Cancelar.
        If Me.cmdGrabar.Enabled Then
            'solo pc


            If Not (TextBox29.Tag = 0) Then

                ' Cleared first so that a type with no numbering row does not keep the previous
                ' type's printer.
                Principal.nomImpresora = ""

                Try
                    ' The last used number is looked up by voucher type, this machine's IP,
                    ' company and branch, so each workstation has its own numbering.
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read

                            ' A new number is proposed only in save mode, and outside it just the
                            ' printer is read. Example: ultimo = 150 gives numero = 151, and
                            ' VENTASENTREGA is then checked for remission 151 in this branch and
                            ' company. If that check returns True, the form is cancelled.
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                iniciovigencia = dr("FECHAVALIDEZINICIO")
                                If (sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = " & numero & " AND CODSUCURSAL = " & Principal.SucCodigo & "  AND CODEMPRESA = ", Principal.EmpCodigo) = True) Then
                                    Mensaje("El número de Remisión generado ya existe")
                                    Cancelar()
                                    Exit Sub
                                Else
                                    TextBox29.Text = numero

                                End If

                            End If

                            ' This runs for every row read, so when several rows come back the
                            ' last row's printer is kept.
                            Principal.nomImpresora = dr("impresora")
                        End While

                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        ' The reader is closed in Finally, so it is released even when a field
                        ' read throws inside the loop.
                        dr.Close()

                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try

                ' This is empty when no numbering row came back or the read threw, since errors in
                ' the block above are shown and then end here.
                If RTrim(TextBox29.Text) = "" Then
                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Cancelar()
                    Exit Sub
                End If

                'Control de Nro de Serie
                If Principal.PCElectronico = True Then

                    ' The series is looked up for the sale's branch (TextBox17.Tag), the second IP
                    ' value and the chosen type in TextBox35.Tag. Grabar passes the result
                    ' unchanged to insertar.
                    nroserie = sentFuncion.Descripcion_Tabla("SERIE", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " And IP = '" & Principal.IpMaquina2 & "' AND CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True)
                    If nroserie = "" Then
                        Mensaje("Verificar Nro de Serie")
                        TextBox35.Text = ""
                        TextBox35.Tag = 0
                        Label57.Text = ""
                        TextBox35.Focus()
                    End If
                End If


            Else
                Mensaje("No existe tipo de comprobante")
                Cancelar()

            End If
        End If
    End Sub

    ''' <summary>
    ''' A sale with any row in FACTURAAFECTADA (maximum CODVENTA above 0) is refused. Otherwise,
    ''' once the user confirms, the detail entry fields are locked and the caption is set to
    ''' "&amp;Grabar". That caption is what switches ValidarComprobante and Grabar into their save
    ''' paths.
    ''' </summary>
    Private Sub EntregaParcial()
        Dim codigo As Long
        ' The text is converted implicitly to Long, so an empty or non-numeric sale code raises a
        ' conversion error here.
        codigo = TextBox1.Text
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        Else
            Dim mens2 As New frmMensaje
            mens2.lblMensaje.Text = "Desea modificar el Comprobante"
            mens2.ShowDialog()

            If mens2.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                TextBox9.ReadOnly = True
                TextBox10.ReadOnly = True
                TxtMoneda3.ReadOnly = True
                TextBox8.ReadOnly = True
                Me.cmdGrabar.Text = "&Grabar"
            End If
            ' The dialog is disposed whichever answer was given.
            mens2.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Checks the detail, vehicle and driver, then rewrites each detEntrega line into the form
    ''' insertar receives. That means the quantity still pending and a branch code instead of a
    ''' branch number. On failure the lines are restored; on success the voucher is printed and the
    ''' delivery-note fields are cleared. When the caption is not "&amp;Grabar", nothing is
    ''' inserted, but buttons are re-enabled and EntregaTotal still runs.
    ''' </summary>
    Private Sub Grabar()


        Dim i As Integer
        Dim cantidadEntrega, totalVentas As Decimal
        Dim suc As String

        Dim cantdev, totaldev As Decimal
        Dim monto As New TxtMoneda.TxtMoneda


        Dim numero As String

        ' An empty detail stops here, before any row is modified, and the sale number from
        ' TextBox4 is shown in the message.
        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub

        End If


        If RTrim(TextBox32.Text) = "" Then
            Mensaje("Ingrese un Vehiculo")
            TextBox32.Focus()
            Exit Sub
        End If

        If RTrim(TextBox33.Text) = "" Then
            Mensaje("Ingrese un Chofer")
            TextBox33.Focus()
            Exit Sub
        End If

        ' A snapshot is taken because the loop overwrites quantities and branch values in place,
        ' and a failed insert must put them back.
        Dim detOriginal As DataTable = detEntrega.Copy()
        For i = 0 To detEntrega.Rows.Count - 1
            'Calcular el monto activo en cada línea de detalle 
            cantidadEntrega = detEntrega.Rows(i).Item("CantidadEntregada")
            ' detEntregaDetVentas is read with the same index i, so it needs at least as many rows
            ' as detEntrega, in the same order.
            totalVentas = detEntregaDetVentas.Rows(i).Item("TotalEntrega")

            suc = (detEntrega.Rows(i).Item("Sucursal"))


            ' Example: CantidadEntregada 10 with TotalEntrega 4 writes 6 back into the line.
            cantidadEntrega = cantidadEntrega - totalVentas

            detEntrega.Rows(i).Item("CantidadEntregada") = cantidadEntrega

            ' The branch number shown to the user is replaced by the CODSUCURSAL found in SUCURSAL
            ' under NUMSUCURSAL for this company.
            detEntrega.Rows(i).Item("Sucursal") = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", suc, Principal.EmpCodigo, True)

        Next i

        '***** SE AGREGAR CODIGO DE TABLA
        Dim TabladeComprobanteCodigo As Long
        ' The voucher-type code is resolved from the number typed in TextBox35.
        TabladeComprobanteCodigo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo, True)
        If Me.cmdGrabar.Text = "&Grabar" Then 'Grabar
            ' A return of 0 is treated as failure. The remission number proposed by
            ' ValidarComprobante, the vehicle and driver codes held in the Tags, nroserie and
            ' iniciovigencia are all passed through here.
            If Me.sentEntregaMercaderia.insertar(TextBox1.Text, Principal.EmpCodigo, Principal.SucCodigo, TextBox29.Tag, Principal.UsuCodigo, TextBox30.Text, detEntrega, Principal.IpMaquina, Nuevo,
                                      Val(TextBox29.Text), TextBox31.Text, Val(TextBox32.Tag), Val(TextBox33.Tag), RTrim(TextBox6.Text), TabladeComprobanteCodigo, "0", "", 0, 0, 0, 0, 0, "", Principal.NroVersion, nroserie, iniciovigencia, Principal.SucursalTimbrado, Principal.PuntoExpedicion, 1, 1, 1, 1) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                ' The rows are restored through ItemArray so that a retry starts from the original
                ' quantities. Without this, 10 − 4 = 6 would become 6 − 4 = 2 on the second
                ' attempt.
                For i = 0 To detOriginal.Rows.Count - 1
                    detEntrega.Rows(i).ItemArray = detOriginal.Rows(i).ItemArray
                Next i
                Exit Sub
            Else
                ' Setting this makes the next VerificarDatos reload dsRecorrer so the new delivery
                ' is visible.
                CargarDatos = True
                Mensaje("Registro grabado correctamente")
                ' Clearing the caption keeps ValidarComprobante and Grabar out of save mode until
                ' EntregaParcial sets it again.
                Me.cmdGrabar.Text = ""
                ' Printing runs while the number, vehicle and driver fields still hold the saved
                ' values; they are cleared only afterwards.
                ImprimirComprobante()

                'Limpiar
                TextBox29.Text = ""
                TextBox30.Text = ""
                TextBox31.Text = ""
                TextBox32.Text = ""
                TextBox33.Text = ""
                Label53.Text = ""
                Label54.Text = ""
                Me.Label48.Visible = False
                Me.Label49.Visible = False
                Me.Label50.Visible = False
                Me.Label51.Visible = False
                Me.Label52.Visible = False
                Me.TextBox29.Visible = False
                Me.TextBox30.Visible = False
                Me.TextBox31.Visible = False
                Me.TextBox32.Visible = False
                Me.TextBox33.Visible = False
            End If
        End If

        ' This is reached after a successful save, or when the caption was not "&Grabar".
        HabilitarBotones()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        EntregaTotal()

        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Empties detEntrega and every entry field, then hides the delivery-note and voucher-type
    ''' controls. It finishes by forcing a reload, so the form goes back to browsing the current
    ''' list of sales.
    ''' </summary>
    Private Sub Cancelar()

        detEntrega.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        Label53.Text = ""
        Label54.Text = ""
        Me.Label48.Visible = False
        Me.Label49.Visible = False
        Me.Label50.Visible = False
        Me.Label51.Visible = False
        Me.Label52.Visible = False
        Me.Label56.Visible = False
        Me.Label57.Visible = False


        Me.TextBox35.Visible = False
        Me.TextBox29.Visible = False
        Me.TextBox30.Visible = False
        Me.TextBox31.Visible = False
        Me.TextBox32.Visible = False
        Me.TextBox33.Visible = False
        ' The flag is set just before VerificarDatos, so the reload and rebinding happen
        ' immediately. EstadoDetalle is set to 1 here, while navigation sets it to 0.
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Runs only while RadioButton1 is checked and the user confirms. If preparation orders are
    ''' linked, a second question decides whether they are deleted too. All three success paths
    ''' clear the form, reload and redraw the detail. Any failure unchecks RadioButton1.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        ' GroupBox3 is shown at the start and hidden again only after a successful deletion.
        GroupBox3.Visible = True
        Dim i As Integer
        If Me.RadioButton1.Checked = True Then
            Dim mens2 As New frmMensaje
            mens2.lblMensaje.Text = "Desea eliminar las entregas de este comprobante,se borrará todo el historial"
            mens2.ShowDialog()

            If mens2.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                Dim codOrdenes As String = ""
                ' An empty string means the sale has no linked preparation orders, and the
                ' single-question path is taken.
                codOrdenes = Me.sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))

                If codOrdenes <> "" Then
                    ' The same dialog is reused: its text is replaced and it is shown a second
                    ' time.
                    mens2.lblMensaje.Text = "Desea eliminar las ordenes," & vbCrLf & codOrdenes & " ," & vbCrLf & "asociadas de este comprobante,se borrará todo el historial"
                    mens2.ShowDialog()
                    If mens2.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                        ' The fifth argument is 1 only when the user agreed to delete the linked
                        ' orders. The other two calls pass 0.
                        If Me.sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 1, Principal.UsuCodigo, 0, "", "") = True Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()
                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            Me.RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    Else
                        If Me.sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()
                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            Me.RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    End If
                Else
                    If Me.sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                        GroupBox3.Visible = False
                        Panel2.Visible = True
                        CargarDetalle()
                    Else
                        Me.RadioButton1.Checked = False
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End If
            ' The dialog exists only inside the checked branch, so it is disposed there.
            mens2.Dispose()
        End If
    End Sub

    ''MOVER
    Public Sub Primero()

        ' VerificarDatos runs before the move so that a pending reload happens before the position
        ' is set.
        EstadoDetalle = 0
        VerificarDatos()

        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()

        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager clamps Position to the list bounds, so pressing next on the last record
        ' stays on it and only rebinds.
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
    ''' dsRecorrer is rebuilt only when CargarDatos is set, and the flag is then cleared. Later
    ''' moves reuse the same data until a save or cancel sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()

            dsRecorrer = Me.sentEntregaMercaderia.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 is bound first because its text, the current codventa, is the key for
    ''' DsRecorrerDescripcion and later for CargarDetalle. Header controls are then bound to the
    ''' reloaded dsMoverVentas.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        '' Mover
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val of a trimmed empty text gives 0, which is the key used when no sale is positioned.
        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))

        DecimalMoneda()

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        ' LimpiarDatabinds runs again after the header controls are filled and before
        ' CargarDetalle reads TextBox1.
        LimpiarDatabinds()
        'mover detalle

        CargarDetalle()




    End Sub

    ''' <summary>
    ''' Does the same header loading as AsignarDataBinds, except that TextBox1 is not bound to
    ''' dsRecorrer. The sale code is taken from whatever TextBox1 already holds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))

        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        DecimalMoneda()

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        LimpiarDatabinds()

        CargarDetalle()

    End Sub


    ''' <summary>
    ''' Reads the detail lines of the sale in TextBox1 and keeps only those with quantity still to
    ''' deliver. Each kept line is written into the entry controls and enriched with the product
    ''' code, the quantity already delivered and the branch. MakeDataSet then appends it, and the
    ''' controls are cleared for the next line. Example: sold 10, delivered 10 is skipped; sold 10,
    ''' delivered 7 is kept.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()

        ' A fresh DataSet is created on every call, and MakeTable and MakeTableDetVenta rebuild
        ' both tables before any row is added.
        myDataSet = New DataSet()
        dr = Me.sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))

        Dim cantidadpedida, cantEntregada, cantDevuelta As Decimal

        MakeTable()
        MakeTableDetVenta()
        Try
            While dr.Read
                If dr("CANTIDADVENTA") - dr("CANTIDADENTREGADA") > 0 Then
                    'Carga en la tabla detEntrega todos los productos con
                    TextBox9.Text = dr("CODIGOBARRA")
                    TextBox10.Text = dr("DESPRODUCTO")
                    TextBox12.Text = dr("CODENTREGA")

                    Dim cod As String
                    cod = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)


                    TxtMoneda2.Text = Me.sentEntregaMercaderia.Entrega_Ventas(cod, TextBox1.Text)
                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)

                    TextBox8.Text = Me.sentEntregaMercaderia.Entrega_Suc(cod, TextBox1.Text)

                    ' The comparison is against a single space. When Entrega_Suc returns that, the
                    ' sale's own branch number in TextBox17 is used.
                    If TextBox8.Text = " " Then
                        TextBox8.Text = TextBox17.Text
                    End If

                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                    MakeDataSet()
                    limpiarDetalle()
                End If
            End While
        Finally
            dr.Close()
            ' Grid styles are rebuilt in Finally, so they are applied even when reading the detail
            ' fails partway.
            MakeDataStyle()
            MakeDataStyleDetVentas()

            Try
                ' An empty table leaves the grid unbound with its styles cleared, instead of
                ' showing an empty table.
                If detEntrega.Rows.Count = 0 Then
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                Else
                    dgDetalle.DataSource = myDataSet.tables("detEntrega")
                End If
                If detEntregaDetVentas.Rows.Count = 0 Then
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                Else
                    dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                End If

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Lists the deliveries already made for the sale in TextBox1, also filtered by TextBox25.Tag.
    ''' Each row passes through the entry controls before MakeDataSetDetVenta appends it to
    ''' DetEntregaVentas.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet()
        dr = Me.sentEntregaMercaderia.drTotalVentas(Principal.EmpCodigo, TextBox1.Text, TextBox25.Tag)

        Dim par1, par2 As String

        MakeTableDetEntregas()
        Dim renglon As Integer
        Try
            While dr.Read
                TextBox28.Text = dr("CODENTREGA")
                TextBox27.Text = dr("DESSUCURSAL")
                TextBox27.Tag = dr("CODSUCURSAL")
                TextBox26.Text = dr("FECHAENTREGA")
                TextBox34.Text = dr("NUMREMISION")


                par2 = dr("CANTIDAD")
                ' The quantity is turned into text, and every dot becomes a comma before it
                ' reaches TxtMoneda9. Example: "12.5" becomes "12,5".
                TxtMoneda9.Text = par2.Replace(".", ",")


                TextBox36.Text = dr("NUMREPARTO")
                MakeDataSetDetVenta()

                limpiarDetalleEntrega()

            End While
        Finally
            dr.Close()
            MakeDataStyleDetEntrega()

            Try
                If DetEntregaVentas.Rows.Count = 0 Then
                    dgDetEntregas.TableStyles.Clear()
                    dgDetEntregas.DataSource = Nothing

                Else
                    dgDetEntregas.DataSource = myDataSet.tables("DetEntregaVentas")
                End If

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Try
    End Sub


    ''' <summary>
    ''' This handler is wired to cmdNuevo. After EntregaTotal, it preselects the voucher type of the
    ''' sale with the highest CODVENTA in VENTASENTREGA, filling in its number and description.
    ''' </summary>
    Private Sub cmdTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        EntregaTotal()
        Dim ultimo As Long = sentFuncion.Maximo("CODVENTA", "VENTASENTREGA")
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", ultimo, Principal.EmpCodigo, True)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
        TextBox3.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Only hides Panel2 and unchecks RadioButton1. Eliminar does nothing until RadioButton1 is
    ''' checked again.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Panel2.Visible = False
        Me.RadioButton1.Checked = False
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Writes the marker "linea" into txtFocus before giving it focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' MoverLinea receives True when a detail field gains focus and False when it loses it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, False)
    End Sub
#End Region

End Class
End Namespace
