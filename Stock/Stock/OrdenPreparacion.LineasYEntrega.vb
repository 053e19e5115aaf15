' Runs the preparation-order form's detail work: styling the delivery grid, loading a chosen row
' from one of three DataTables into the edit fields, validating and rebinding the detail grid, and
' opening a new order with its voucher number. Rows are picked through the 1-based fields Linea,
' Linea_1 and Linea_2, so each loader subtracts one before indexing. EntregaTotal must run before
' ValidarComprobante, because it sets the voucher type in TextBox29.Tag and the date in TextBox30
' that the number check uses. The Principal fields are shared across the application and some are
' overwritten here.
Option Compare Text

Imports FuncionesfechaSQL

Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one style for the delivery grid. MappingName must equal the name of the DataTable
    ''' bound to dgDetEntregas, or the grid ignores the style and shows default columns.
    ''' </summary>
    Private Sub MakeDataStyleDetEntrega()
        Dim myTableStyle As New DataGridTableStyle
        Dim myColumnStyle As DataGridTextBoxColumn
        With myTableStyle
            .MappingName = "DetEntregaVentas"
            .AlternatingBackColor = Color.LightGray
            ' Columns appear in the order they are added. The first one is a narrow column with no
            ' header for the "Lin" value.
            myColumnStyle = New DataGridTextBoxColumn

            myColumnStyle.MappingName = "Lin"
            myColumnStyle.HeaderText = ""
            myColumnStyle.Width = 20

            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "Deposito"
            myColumnStyle.HeaderText = "Deposito"
            myColumnStyle.Width = 127
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "NumOrPreparacion"
            myColumnStyle.HeaderText = "NroOrden"
            myColumnStyle.Width = 80
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "FechaPreparacion"
            myColumnStyle.HeaderText = "FechaPreparacion"
            myColumnStyle.Width = 97
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "CantidadVendida"
            myColumnStyle.HeaderText = "Cant.Venta"
            myColumnStyle.Width = 74
            myColumnStyle.Alignment = HorizontalAlignment.Right
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "CantidadPreparada"
            myColumnStyle.HeaderText = "Cant.Preparada"
            myColumnStyle.Width = 75
            myColumnStyle.Alignment = HorizontalAlignment.Right
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            myColumnStyle = New DataGridTextBoxColumn
            myColumnStyle.MappingName = "CantidadApreparar"
            myColumnStyle.HeaderText = "Cant.A.Preparar"
            myColumnStyle.Width = 72
            myColumnStyle.Alignment = HorizontalAlignment.Right
            myTableStyle.GridColumnStyles.Add(myColumnStyle)

            .SelectionBackColor = Color.PaleGreen
        End With

        dgDetEntregas.ReadOnly = True
        ' Clearing first keeps styles from piling up when this runs more than once, because a grid
        ' allows only one style per MappingName.
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.TableStyles.Add(myTableStyle)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda2.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea of detPreparar for editing. If the row was loaded by another user
    ''' (Codusuario &gt; 0 and not the current user) and autorizarMod is 0, editing needs another
    ''' user's approval.
    ''' </summary>
    Private Sub CargarLinea()
        Dim caux As Decimal
        Dim caux2 As Decimal
        Dim caaux As String

        ' "And" here is not short-circuit, so both comparisons are always evaluated. A row with
        ' Codusuario 0 skips the approval step even when the codes differ.
        If (Principal.UsuCodigo <> detPreparar.Rows(Linea - 1)("Codusuario") And autorizarMod = 0) Then
            If detPreparar.Rows(Linea - 1)("Codusuario") > 0 Then

                MsgBox("Necesita Autorizacion para modificar", MsgBoxStyle.Critical, "Modificar Preparación")
                Dim f As New frmMensaje

                f.lblMensaje.Text = "Desea modificar esta linea con AUTORIZACION ESPECIAL?"
                f.ShowDialog()
                Dim respuesta As System.Windows.Forms.DialogResult = f.DialogResult
                f.Dispose()

                If respuesta = System.Windows.Forms.DialogResult.Yes Then
                    Dim Acceso As New AccesoAutorizado
                    Acceso.ShowDialog()
                    Dim usuAutorizado As Object = Acceso.TextBox1.Tag
                    Acceso.Dispose()
                    Principal.ModuloCodigo = "ModificarCargaOrdenPreparacion"
                    ' The approving user's profile is checked against the module
                    ' "ModificarCargaOrdenPreparacion". A result of 0 means no access, and the row
                    ' stays unloaded.
                    Dim CodPerfUsuario As Long = sentFuncion.Entrar_OpciondeMenu(usuAutorizado, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
                    If CodPerfUsuario = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede MODIFICAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    End If
                    ' From here on the approving user replaces the current user in the shared
                    ' Principal.UsuCodigo. The value stays set after this method returns.
                    Principal.UsuCodigo = usuAutorizado
                Else
                    Exit Sub
                End If
            End If
        End If

        TextBox9.Text = detPreparar.Rows(Linea - 1)("Codigo")
        ' The product key is looked up from the barcode text, not read from the row. CargarLinea1
        ' reads its key straight from the row instead.
        TextBox9.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

        TxtMoneda1.Text = sentOrdenPreparacion.Producto_TotalEnt(TextBox4.Tag, TextBox9.Tag, Principal.EmpCodigo)
        TextBox10.Text = detPreparar.Rows(Linea - 1)("Descripcion")

        ULCANTIDAD = detPreparar.Rows(Linea - 1)("ULCantidad")


        ' Each quantity passes through a Decimal before going into a text box, so it is shown in
        ' the current culture's number format.
        caux = detPreparar.Rows(Linea - 1)("CantidadVendida")
        TxtMoneda3.Text = caux

        caux = detPreparar.Rows(Linea - 1)("CantidadPreparada")
        TxtMoneda11.Text = caux
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        caux = detPreparar.Rows(Linea - 1)("PendientePreparar")
        TxtMoneda12.Text = caux
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        caux2 = detPreparar.Rows(Linea - 1)("CantidadEntregada")
        TxtMoneda2.Text = caux2
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        caux2 = detPreparar.Rows(Linea - 1)("PendienteEntregar")
        TxtMoneda4.Text = caux2
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        caux = detPreparar.Rows(Linea - 1)("CantidadApreparar")
        TxtMoneda13.Text = caux
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

        ' Unlike the other quantities, this total arrives as a string. Its periods are swapped for
        ' commas by hand before TextoSQL gets it.
        caaux = sentOrdenPreparacion.Producto_TotalOrden(TextBox1.Text, TextBox9.Tag, Principal.EmpCodigo)
        TxtMoneda19.Text = caaux.Replace(".", ",")
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)

        ' aux4 keeps a copy of the pending-to-deliver quantity as it was when the row was loaded.
        aux4.Text = TxtMoneda4.Text
        TxtMoneda13.Focus()

        ' EstadoDetalle 2 marks the detail area as editing an existing row.
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Loads row Linea_1 of detPrepararDetVentas into the second set of fields. It then calls
    ''' CargarDetalleVenta, so that method sees these fields already filled.
    ''' </summary>
    Private Sub CargarLinea1()

        TextBox25.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Codigo")
        TextBox25.Tag = detPrepararDetVentas.Rows(Linea_1 - 1)("CodProducto")
        TextBox24.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Descripcion")


        TxtMoneda8.Text = sentOrdenPreparacion.Producto_TotalEnt(TextBox4.Tag, TextBox25.Tag, Principal.EmpCodigo)
        TxtMoneda7.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadVendida")
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda5.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadPreparada")
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("PendientePreparar")
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)


        TxtMoneda14.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadEntregada")
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        TxtMoneda15.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("PendienteEntregar")
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

        TxtMoneda16.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadApreparar")
        TxtMoneda16.TextoSQL(TxtMoneda16.Text)

        TextBox23.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Deposito")


        CargarDetalleVenta()

        TxtMoneda16.Focus()

    End Sub
    ''' <summary>
    ''' Fills the delivery fields from row Linea_2 of DetEntregaVentas. The column names are written
    ''' in upper case, and DataRow lookup still finds mixed-case columns because it falls back to a
    ''' case-insensitive match.
    ''' </summary>
    Private Sub CargarLinea2()
        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CODPREPARADA")
        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CODDEPOSITO")
        TextBox27.Text = DetEntregaVentas.Rows(Linea_2 - 1)("DEPOSITO")
        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NUMORPREPARACION")
        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FECHAPREPARACION")
        TxtMoneda9.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADVENDIDA")
        TxtMoneda17.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADPREPARADA")
        TxtMoneda18.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADAPREPARAR")
    End Sub
    ''' <summary>
    ''' The three checks run in order and stop at the first empty field, moving focus to it. The
    ''' grid is only rebuilt once all three are filled.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda13.Text = "" Then
            Mensaje("Ingrese la cantidad a Preparar.")
            TxtMoneda13.Focus()
            Exit Sub
        End If

        If TextBox32.Text = "" Then
            Mensaje("Debe ingresar el Punto de Preparación")
            TextBox32.Focus()
            Exit Sub
        End If

        Call MakeDataSet()
        Call MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detPreparar")


        ' With no rows, the grid is unbound and its styles removed, so no empty column headers are
        ' left showing.
        If detPreparar.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()

    End Sub

    ''' <summary>
    ''' Draws six thin controls as an outline around objeto, with a tab that rises 25 pixels above
    ''' it. objeto is late-bound and must expose Location, Width and Height. For example, at
    ''' (100,50) with size 80x20: Linea1 sits at (98,25) 3x45, Linea2 at (98,69) 84x3, Linea3 at
    ''' (179,48) 3x22, Linea4 at (164,48) 15x3, Linea5 at (162,25) 3x25, and Linea6 at (98,25) 64x3.
    ''' </summary>
    Public Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)

        ' The lines are brought to the front first so they draw over the control they outline.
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

        Linea1.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objeto.Location.X - 2, objeto.Location.Y + 19, objeto.Width + 4, 3)
        Linea3.SetBounds(objeto.Location.X + objeto.Width - 1, objeto.Location.Y - 2, 3, objeto.Height + 2)
        Linea4.SetBounds(objeto.Location.X + objeto.Width - 16, objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objeto.Location.X + objeto.Width - 18, objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, (objeto.Width - 16), 3)

    End Sub
    ''' <summary>
    ''' Resets the form into new-order mode, then requires the voucher type "OPR" for the company.
    ''' If that type is missing, the operation is cancelled and the voucher fields are cleared.
    ''' </summary>
    Private Sub EntregaTotal()

        limpiar()
        limpiarDetalle()

        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        TextBox11.Text = 0
        TextBox13.Text = 0
        Dim ultId As String = TextBox3.Text

        Nuevo = True
        Principal.nomImpresora = ""
        Call DeshabilitarBotones()
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        ' The "&Grabar" caption matters: ValidarComprobante only generates a new number when the
        ' button shows this text.
        Me.cmdGrabar.Text = "&Grabar"
        TextBox3.Enabled = True
        CheckBox1.Enabled = True

        Dim c1 As String = "NUMTIPOCOMPRO"
        Dim t1 As String = "TIPOCOMPROBANTE"
        Dim cc1 As String = "NUMTIPOCOMPRO"
        Dim d1 As String = "OPR"
        If sentFuncion.Validar_Tabla_cod_string(c1, t1, cc1, d1, Principal.EmpCodigo) = True Then
            TextBox35.Text = "OPR"
            TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "OPR", Principal.EmpCodigo, True)
        Else
            Call Cancelar()
            Mensaje("No existe el tipo de comprobante OPR (Orden de Preparción) previsto para este movimiento!")
            TextBox29.Tag = 0
            TextBox29.Text = ""
            Exit Sub
        End If

        Label48.Visible = True
        Label49.Visible = True
        Label51.Visible = True
        Label56.Visible = True
        Label57.Visible = True

        TextBox29.Visible = True
        TextBox35.Visible = True
        TextBox30.Visible = True
        TextBox32.Visible = True


        ' The date must be set before ValidarComprobante runs, because its duplicate check filters
        ' on TextBox30.
        TextBox30.Text = funFecha()
        ValidarComprobante()
        TextBox6.Enabled = True

    End Sub
    ''' <summary>
    ''' Does nothing unless cmdGrabar is enabled. A zero TextBox29.Tag means no voucher type was
    ''' resolved, and the operation is cancelled.
    ''' </summary>
    Private Sub ValidarComprobante()
        If Me.cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                Principal.nomImpresora = ""
                Try
                    ' Reads the last number used for this voucher type, machine, company and
                    ' branch.
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                ' The next number is the last plus one, so a last value of 41
                                ' gives 42. That number is rejected if an order with the same
                                ' number, date, branch and company already exists.
                                numero = dr("ultimo") + 1
                                ' Single quotes in the date text are doubled so it stays a valid
                                ' SQL literal.
                                If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = " & numero & "  AND FECHAORPREPARACION = '" & TextBox30.Text.Replace("'", "''") & "' AND CODSUCURSAL = " & Principal.SucCodigo & "  AND CODEMPRESA = ", Principal.EmpCodigo) = True Then
                                    Mensaje("El número generado ya existe." & vbCrLf & _
                                           "Verifique rango de comprobante.")
                                    Call Cancelar()
                                    Exit Sub
                                Else
                                    TextBox29.Text = numero
                                End If
                            End If
                            ' Every row read overwrites the printer name, so with several rows the
                            ' last one wins.
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch EX As Exception
                        Mensaje(EX.Message)
                        Call Cancelar()
                        Exit Sub
                    Finally
                        ' The reader is closed in Finally, so it is released on success, on an
                        ' early exit and on a read error alike.
                        dr.Close()
                    End Try
                Catch EX As Exception
                    Mensaje(EX.Message)
                    Call Cancelar()
                    Exit Sub
                End Try
                ' Read errors above are reported and cancel the operation; an empty number here
                ' means none was assigned, and it also cancels the operation.
                If RTrim(TextBox29.Text) = "" Then
                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Call Cancelar()
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                Call Cancelar()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Blocks editing of a sale once any record for it exists in FACTURAAFECTADA, that is, once
    ''' payments are applied. TextBox1 must hold a numeric sale code for the conversion to Long.
    ''' </summary>
    Private Sub EntregaParcial()

        Dim codventa As Long = TextBox1.Text
        Dim g As Long = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ")

        If g > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea modificar el Comprobante"
            f.ShowDialog()

            ' On Yes, the product code, description and sold quantity become read-only, so only
            ' the remaining fields can be changed. The "&Grabar" caption puts saving into the same
            ' mode ValidarComprobante checks.
            If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Call DeshabilitarBotones()
                TextBox9.ReadOnly = True
                TextBox10.ReadOnly = True
                TxtMoneda3.ReadOnly = True

                Me.cmdGrabar.Text = "&Grabar"


            End If
            ' The dialog is disposed only after its result has been read, on both the Yes and the
            ' No path.
            f.Dispose()
        End If

    End Sub

End Class

End Namespace
