' Loads the per-line edit panels of a goods-delivery form from two delivery tables, checks and
' appends detail rows to the detail grid, draws a frame of six lines around a chosen control, and
' prepares the form for a total or a partial delivery. For a total delivery, EntregaTotal resets
' the form, finds the remission voucher type set up for this machine's IP, and then relies on
' ValidarComprobante to build the next remission number and pick the printer. EntregaParcial
' refuses sales that already have collections and asks for confirmation before unlocking editing.
' CargarLinea1 and CargarLinea2 treat Linea_1 and Linea_2 as 1-based row positions, so each must
' lie between 1 and the row count of its table. Option Compare Text makes every string comparison
' here case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads row Linea_1 - 1, so Linea_1 = 3 loads the third row. The product code is found from
    ''' the row's barcode and kept in TextBox25.Tag, and that tag plus TextBox4.Tag are used to
    ''' fetch the total already delivered.
    ''' </summary>
    Private Sub CargarLinea1()

        TextBox25.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Codigo")
        TextBox25.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox25.Text, EmpCodigo, True)

        TxtMoneda8.Text = sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox25.Tag, EmpCodigo)

        TextBox24.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Descripcion")
        ' The quantities pass through Decimal before they reach the text boxes, so a column value
        ' that is not numeric throws here.
        Dim c1 As Decimal = detEntregaDetVentas.Rows(Linea_1 - 1)("CantidadVentas")
        TxtMoneda7.Text = c1
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        c1 = detEntregaDetVentas.Rows(Linea_1 - 1)("Pendientes")
        TxtMoneda6.Text = c1
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        Dim c As Decimal = detEntregaDetVentas.Rows(Linea_1 - 1)("CantidadEntregada")
        TxtMoneda5.Text = c
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TextBox23.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Sucursal")
        c1 = detEntregaDetVentas.Rows(Linea_1 - 1)("TotalEntrega")
        ' All fields and EntTotal are set before CargarDetalleVenta runs, and then focus moves to
        ' the pending quantity.
        EntTotal = c1

        CargarDetalleVenta()
        TxtMoneda6.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same 1-based indexing into DetEntregaVentas. The branch code goes in TextBox27.Tag
    ''' and its description in TextBox27.Text.
    ''' </summary>
    Private Sub CargarLinea2()

        'Cargar valores 
        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CodEntrega")

        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CodSucursal")
        TextBox27.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox27.Tag, EmpCodigo, True)

        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FechaEntrega")

        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumRemision")
        TextBox36.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumReparto")

        Dim c As Decimal = DetEntregaVentas.Rows(Linea_2 - 1)("CantidadEntregada")
        TxtMoneda9.Text = c

    End Sub

#Region "Metodos"

    ''' <summary>
    ''' Checks run in order: branch, then product, then delivered quantity. The first failure shows
    ''' a message, focuses the field and stops before any row is added.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox8.Text = "" Then
            Mensaje("Debe ingresar la Sucursal")
            TextBox8.Focus()
            Exit Sub
        End If

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese la candidad entregada")
            txtFocus.Text = "nolimpia"
            TxtMoneda13.Focus()
            Exit Sub
        End If

        ' If pending is blank, all three amounts are reset to zero together so the row is
        ' never added with a partial set.
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
            TxtMoneda2.Text = 0
            TxtMoneda3.Text = 0
        End If


        ' The dataset and grid style are rebuilt before the grid is bound again to the detEntrega
        ' table.
        MakeDataSet()
        MakeDataStyle()

        dgDetalle.DataSource = myDataSet.tables("detEntrega")

        If detEntrega.Rows.Count < 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()
        ' Moves the grid cursor to the first column of the last row, where the new detail sits.
        Dim pos As Integer = detEntrega.Rows.Count - 1
        Dim newCell As DataGridCell = New DataGridCell(pos, 0)
        dgDetalle.CurrentCell = newCell
    End Sub

    ''' <summary>
    ''' ctrl is late-bound and must expose Location, Width and Height. Example: ctrl at (100,50), 80
    ''' wide and 20 high. Linea1 is the left edge at x=98 from y=25 with height 45, Linea2 is the
    ''' bottom at y=69 and 84 wide, and Linea3 is the right edge at x=179. Linea6 (top, 64 wide),
    ''' Linea5 (x=162) and Linea4 (x=164, y=48) leave a tab-shaped notch at the top right.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctrl As Object, ByVal Mostrar As Boolean)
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

        Linea1.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y + 19, (ctrl.Width + 4), 3)
        Linea3.SetBounds(ctrl.Location.X + ctrl.Width - 1, ctrl.Location.Y - 2, 3, ctrl.Height + 2)

        Linea4.SetBounds(ctrl.Location.X + ctrl.Width - 16, ctrl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctrl.Location.X + ctrl.Width - 18, ctrl.Location.Y - 25, 3, 25)

        Linea6.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, ctrl.Width - 16, 3)
    End Sub

#End Region

    ''' <summary>
    ''' Clears the form, defaults the date, switches to new-record mode and then resolves the
    ''' remission voucher type for this IP.
    ''' </summary>
    Private Sub EntregaTotal()

        limpiar()
        limpiarDetalle()
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        TextBox11.Text = 0
        TextBox13.Text = 0

        Dim Suc As String = TextBox3.Text
        Nuevo = True
        nomImpresora = ""
        DeshabilitarBotones()
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        TextBox3.Enabled = True

        'Obtengo el numero de movimiento(interno)
        TextBox35.Text = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 ")


        ' A result of "0" or blank means no remission voucher type is set up for this machine, so
        ' the form is cancelled and the voucher fields are cleared.
        If TextBox35.Text <> "0" And TextBox35.Text.Trim.Length <> 0 Then
            TextBox29.Enabled = False
            ' The voucher code for the found number is stored in TextBox29.Tag, which
            ' ValidarComprobante reads.
            TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
        Else
            Cancelar()
            Mensaje("No existe el tipo de comprobante (Remisión) previsto para este movimiento!")
            TextBox29.Tag = 0
            TextBox29.Text = ""
            Exit Sub
        End If

        Label48.Visible = True
        Label49.Visible = True
        Label50.Visible = True
        Label51.Visible = True
        Label56.Visible = True
        Label57.Visible = True
        Label52.Visible = True
        Label59.Visible = True
        Label60.Visible = True
        Label61.Visible = True
        Label62.Visible = True

        TextBox29.Visible = True
        TextBox35.Visible = True
        TextBox30.Visible = True
        TextBox31.Visible = True
        TextBox32.Visible = True
        TextBox33.Visible = True
        TextBox37.Visible = True
        TextBox38.Visible = True

        Label64.Visible = True
        Label65.Visible = True
        Label66.Visible = True
        Label67.Visible = True

        TextBox39.Visible = True
        TextBox40.Visible = True
        TextBox41.Visible = True
        TextBox42.Visible = True

        ' Both dates are set to today before the number is validated, and the Validated handler is
        ' then called directly with Nothing arguments.
        TextBox30.Text = funFecha()
        TextBox31.Text = funFecha()

        ValidarComprobante()

        TextBox6.Enabled = True
        TextBox30_Validated(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Does nothing unless cmdGrabar is enabled. A TextBox29.Tag of 0 means no voucher type was
    ''' resolved.
    ''' </summary>
    Private Sub ValidarComprobante()


        If cmdGrabar.Enabled Then
            If Not TextBox29.Tag = 0 Then
                nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina2, EmpCodigo, SucCodigo)
                    Dim codigo As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                    nrotimb = sentVentas.recuperarTimbrado(SucCodigo, codigo, IpMaquina2, EmpCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then

                                ' The next number is the last used plus one. For example, 41
                                ' becomes 42 and is shown as the branch and expedition-point
                                ' prefixes followed by 0000042.
                                numero = dr("ultimo") + 1
                                ' Rejects a number already used with the same stamp number, branch
                                ' and company. The delivery-date condition sits inside an SQL
                                ' comment, so it plays no part in the check.
                                Dim qry3 As String = sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "RTRIM(NUMREMISION) = '" & Replace(numero, "'", "''") & "'  AND /*FECHAENTREGA = '" & Replace(TextBox30.Text, "*/", "") & "'*/ RTRIM(NROTIMBRADO) = '" & Replace(nrotimb, "'", "''") & "' AND CODSUCURSAL = " & SucCodigo & "  AND CODEMPRESA = ", EmpCodigo)
                                If qry3 Then
                                    Mensaje("El número de Remisión generado ya existe")
                                    Cancelar()
                                    Exit Sub
                                End If
                                TextBox29.Text = SucursalTimbrado & PuntoExpedicion & numero.PadLeft(7, "0")
                            End If
                            ' When several rows are read, the printer from the last row is the one
                            ' kept.
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                ' Errors during the lookup are caught without a message, so an empty number is the
                ' only sign that it failed.
                If RTrim(TextBox29.Text) = "" Then
                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Cancelar()
                End If
            Else
                Mensaje("No existe tipo de comprobante")

                Cancelar()
            End If
        End If


    End Sub

    ''' <summary>
    ''' TextBox1 must hold a numeric sale code. Any row for the sale in FACTURAAFECTADA blocks
    ''' changes.
    ''' </summary>
    Private Sub EntregaParcial()
        Dim codigo As Long = TextBox1.Text
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim fr As New frmMensaje
        fr.lblMensaje.Text = "Desea modificar el Comprobante"
        fr.ShowDialog()
        If (fr.DialogResult = DialogResult.Yes) Then

            DeshabilitarBotones()
            TextBox9.ReadOnly = True
            TextBox10.ReadOnly = True
            TxtMoneda3.ReadOnly = True
            TextBox8.ReadOnly = True
            cmdGrabar.Text = "&Grabar"
        End If
        ' The dialog is disposed whatever the user answered.
        fr.Dispose()
    End Sub


End Class
End Namespace
