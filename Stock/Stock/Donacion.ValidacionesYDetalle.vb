' Validation handlers and the detail grid for the donation form. Leaving the comprobante box looks
' up the printer and the next comprobante number in the DETPC table for this branch and this
' machine's IP. The number box then rejects a number that a donation already uses. Each detail
' line holds a branch, a product, amounts and validity dates. It is edited in single controls and
' copied into the in-memory table detAjustes by MakeDataSet, which appends a row or, when
' EstadoDetalle is 2, overwrites row Linea. CargarLinea turns that edit state on, agregarDetalle
' checks totals and duplicates before it commits, and CargarDetalle sends stored lines through the
' same path; dgDetalle is then re-styled and rebound.
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class Donacion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Dim ss As String

        ' The validation result is always passed to Mensaje. Everything after this runs only when
        ' saving is enabled, the box is editable and the form is not in modification mode; only
        ' then is a printer and number lookup done.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            ' A Tag of 0 means no comprobante was resolved, so the printer and the proposed number
            ' are cleared instead of looked up.
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    ' Every DETPC lookup here filters by branch (codSucursalPertenece),
                    ' comprobante code (TextBox3.Tag) and this machine's IP.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo) Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    ' The proposed number is the last used number plus one, and it must not pass
                    ' RANGO2. Example: ULTIMO 150 and RANGO2 200 give 151, while ULTIMO 200 gives
                    ' 201, which exceeds 200, so the box is cleared.
                    If Not Textbox4.Text = "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If

                    End If

                Catch
                    ss = "A ocurrido un error con el nombre de impresora y el último número de comprobante"
                    Mensaje(ss, WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If Textbox4.Text = "" Then
                        ss = "Este comprobante no tiene un rango de número asignado"
                        Mensaje(ss, WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            ss = "Esta maquina no tiene definida una impresora válida"
                            Mensaje(ss, WinPopup1)
                        Else
                            ' A PrintDocument is created only to ask whether the configured
                            ' printer name exists on this machine. It is disposed right after.
                            Dim pr As New PrintDocument()
                            pr.PrinterSettings.PrinterName = nomImpresora

                            If Not pr.PrinterSettings.IsValid Then
                                ss = "La impresora especificada no es válida"
                                Mensaje(ss, WinPopup1)
                                ' An invalid printer name is dropped, so nomImpresora is left
                                ' empty for later use.
                                nomImpresora = ""
                            End If
                            pr.Dispose()
                        End If
                    End If

                End Try
            Else
                nomImpresora = ""
                Textbox4.Text = ""
            End If

        End If

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled Then

            ' A positive result from the DONACION lookup by NUMDONACION is treated as an existing
            ' donation with this number. The number is then cleared and focus is kept on the box.
            If funcion.Validar_Tabla("CODDONACION", "DONACION", "NUMDONACION", Textbox4.Text, EmpCodigo) > 0 Then
                Dim ss As String = "Número de comprobante ya existe"
                Mensaje(ss, WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Dim ss As String

        ' The client description shown in Label29 is the trimmed surname and first name joined
        ' with a space.
        ss = funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "NUMCLIENTE", EmpCodigo)
        Mensaje(ss, WinPopup1)

    End Sub
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        Dim MontoTotalDon, MontoAsignado, DispoNuevoNew, Util As Decimal
        Dim ss As String
        ' TxtMoneda19 holds the donation total and TxtMoneda3 the amount for this branch line.
        ' Both are converted before the mode check.
        MontoTotalDon = CDec(TxtMoneda19.Text)
        MontoAsignado = CDec(TxtMoneda3.Text)

        If cmdGrabar.Enabled Then
            ' In new-record mode a line starts with everything available: available equals the
            ' amount, and used and assigned are zero.
            If cmdGrabar.Text = "&Grabar" Then
                TxtMoneda8.Text = TxtMoneda3.Text
                TxtMoneda9.Text = 0
                TxtMoneda10.Text = 0
            Else
                ' In edit mode the amount may not drop below the used amount (TxtMoneda9), and
                ' available is recomputed as amount minus assigned (TxtMoneda10). Example: amount
                ' 1000 with assigned 300 gives available 700, and an amount of 150 with used 200
                ' is rejected.
                If TxtMoneda9.Text = "" Then
                    TxtMoneda9.Text = "0"
                End If
                Util = CDec(TxtMoneda9.Text)
                If MontoAsignado < Util Then
                    ss = "El MONTO no debe ser menor al Asignado a la Sucursal"
                    Mensaje(ss, WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                DispoNuevoNew = MontoAsignado - CDec(TxtMoneda10.Text)
                TxtMoneda8.Text = DispoNuevoNew
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            End If
            ' In both modes the line amount may not exceed the donation total. For a total of
            ' 5000, an amount of 6000 is cleared.
            If MontoAsignado > MontoTotalDon Then
                ss = "El monto asignado a la Sucursal no puede superar al total de Donación"
                Mensaje(ss, WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
            Else

            End If

        End If
    End Sub
    Private Sub TxtMoneda19_Validated(sender As Object, e As EventArgs) Handles TxtMoneda19.Validated
    End Sub
    Public Sub CargarDetalle()
        Dim fila As Integer
        ' Rows are cleared on detAjustes, so the table must already exist (MakeTable builds it).
        detAjustes.Rows.Clear()
        Dim ds As DataTable
        ' The stored lines are fetched using the donation code held in TextBox1.Tag.
        ds = sentApoyoSocial.DsRecorrerDetalleDon(Val(TextBox1.Tag))

        limpiarDetalle()

        Try
            ' Each stored line is loaded into the same detail controls a user would fill, then
            ' committed with MakeDataSet and cleared. Loaded lines therefore go through the same
            ' row-building path as manual entry.
            For fila = 0 To ds.Rows.Count - 1
                txtNumSucursal.Tag = ds.Rows(fila).Item("CODSUCURSAL")
                txtNumSucursal.Text = ds.Rows(fila).Item("NUMSUCURSAL")
                TextBox10.Text = ds.Rows(fila).Item("DESSUCURSAL")

                Me.TextBox2.Tag = ds.Rows(fila).Item("CODPRODUCTO")
                Me.TextBox2.Text = ds.Rows(fila).Item("CODIGOBARRA")
                Me.Label7.Text = ds.Rows(fila).Item("DESPRODUCTO")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                Fecha3.Text = ds.Rows(fila).Item("INICIOVALIDEZ")
                Fecha4.Text = ds.Rows(fila).Item("FINVALIDEZ")
                ' Amounts are rounded to whole units before they are shown. All four are loaded as
                ' stored, without the checks that TxtMoneda3_Validated applies.
                TxtMoneda3.Text = Math.Round(CDec(ds.Rows(fila).Item("MONTO")), 0)
                TxtMoneda9.Text = Math.Round(CDec(ds.Rows(fila).Item("MONTOUTILIZADO")), 0)
                TxtMoneda8.Text = Math.Round(CDec(ds.Rows(fila).Item("MONTODISPONIBLE")), 0)
                TxtMoneda10.Text = Math.Round(CDec(ds.Rows(fila).Item("MONTOASIGNADO")), 0)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                MakeDataSet()
                limpiarDetalle()

            Next fila
        Finally

            MakeDataStyle()
            Me.dgDetalle.DataSource = detAjustes
            If Not detAjustes.Rows.Count = 0 Then
                Dim lastRow As Integer
                lastRow = detAjustes.Rows.Count - 1
                Dim dg As New DataGridCell(lastRow, 0)
                dgDetalle.CurrentCell = dg
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Builds the empty detAjustes table. The column name strings are what the other methods use;
    ''' the local variable names do not match them, for example dCantidad holds "Descripcion".
    ''' Amounts and dates are stored as strings.
    ''' </summary>
    Private Sub MakeTable()

        ' Crear el DataTable de Presentacion del control detalle 
        detAjustes = New DataTable("detAjustes")

        ' Crear las columnas del DataTable
        Dim dL As DataColumn
        Dim dF As DataColumn
        Dim dE As DataColumn
        Dim dCantidad As DataColumn
        Dim dPrecio As DataColumn
        Dim dvalor As DataColumn
        Dim MontoAsig As DataColumn
        Dim MontoUtil As DataColumn
        Dim Inicio As DataColumn
        Dim Fin As DataColumn
        Dim dCodProducto As DataColumn
        Dim dNumProducto As DataColumn
        Dim dDesProducto As DataColumn

        'Crear columnas del Detalle
        dL = New DataColumn("Lin", GetType(Long))
        ' Each detail row keeps both the visible code or number and the internal code
        ' (CodSucursal, CodProducto), so CargarLinea can restore the control Tags.
        dF = New DataColumn("Codigo", GetType(String))
        dE = New DataColumn("CodSucursal", GetType(Long))
        dCantidad = New DataColumn("Descripcion", GetType(String))
        dPrecio = New DataColumn("Monto", GetType(String))
        dvalor = New DataColumn("MontoDisp", GetType(String))
        MontoAsig = New DataColumn("MontoAsig", GetType(String))
        MontoUtil = New DataColumn("MontoUtil", GetType(String))
        Inicio = New DataColumn("InicioVal", GetType(String))
        Fin = New DataColumn("FinVal", GetType(String))
        dCodProducto = New DataColumn("CodProducto", GetType(String))
        dNumProducto = New DataColumn("NumProducto", GetType(String))
        dDesProducto = New DataColumn("DesProducto", GetType(String))

        ' Agregar las columnas a la tabla Detalle
        detAjustes.Columns.Add(dL)
        detAjustes.Columns.Add(dF)
        detAjustes.Columns.Add(dCantidad)
        detAjustes.Columns.Add(dE)
        detAjustes.Columns.Add(dPrecio)
        detAjustes.Columns.Add(dvalor)
        detAjustes.Columns.Add(MontoAsig)
        detAjustes.Columns.Add(MontoUtil)
        detAjustes.Columns.Add(Inicio)
        detAjustes.Columns.Add(Fin)
        detAjustes.Columns.Add(dCodProducto)
        detAjustes.Columns.Add(dNumProducto)
        detAjustes.Columns.Add(dDesProducto)


    End Sub
    ''' <summary>
    ''' Commits the detail controls into detAjustes. When EstadoDetalle is 2, the edited row Linea
    ''' (1-based) is overwritten; in any other state a new row is appended.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then

            detAjustes.Rows(Linea - 1).Item("Codigo") = txtNumSucursal.Text
            detAjustes.Rows(Linea - 1).Item("CodSucursal") = txtNumSucursal.Tag
            detAjustes.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text

            detAjustes.Rows(Linea - 1).Item("Monto") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("MontoDisp") = TxtMoneda8.Text
            detAjustes.Rows(Linea - 1).Item("MontoUtil") = TxtMoneda9.Text
            detAjustes.Rows(Linea - 1).Item("MontoAsig") = TxtMoneda10.Text
            detAjustes.Rows(Linea - 1).Item("InicioVal") = Fecha3.Text
            detAjustes.Rows(Linea - 1).Item("FinVal") = Fecha4.Text
            ' "codProducto" still reaches the CodProducto column, because DataTable column lookup
            ' by name falls back to a case-insensitive match.
            detAjustes.Rows(Linea - 1).Item("codProducto") = TextBox2.Tag
            detAjustes.Rows(Linea - 1).Item("NumProducto") = TextBox2.Text
            detAjustes.Rows(Linea - 1).Item("DesProducto") = Label7.Text

            ' Resetting Linea and EstadoDetalle ends edit mode, so the next commit appends again.
            Linea = 0
            EstadoDetalle = 0
            GoTo Total
        End If

        Dim dRow As DataRow
        Dim larow As Integer

        ' Lin is the new row's 1-based position. With 3 existing rows, the new row gets Lin 4 and
        ' index 3.
        larow = detAjustes.Rows.Count + 1
        'NuevaFila
        dRow = detAjustes.NewRow
        dRow.Item("Lin") = larow
        detAjustes.Rows.Add(dRow)
        detAjustes.Rows(larow - 1).Item("Codigo") = txtNumSucursal.Text
        detAjustes.Rows(larow - 1).Item("CodSucursal") = txtNumSucursal.Tag
        detAjustes.Rows(larow - 1).Item("Descripcion") = TextBox10.Text
        detAjustes.Rows(larow - 1).Item("Monto") = TxtMoneda3.Text
        detAjustes.Rows(larow - 1).Item("MontoDisp") = TxtMoneda8.Text
        detAjustes.Rows(larow - 1).Item("MontoUtil") = TxtMoneda9.Text
        detAjustes.Rows(larow - 1).Item("MontoAsig") = TxtMoneda10.Text
        detAjustes.Rows(larow - 1).Item("InicioVal") = Fecha3.Text
        detAjustes.Rows(larow - 1).Item("FinVal") = Fecha4.Text
        detAjustes.Rows(larow - 1).Item("CodProducto") = TextBox2.Tag
        detAjustes.Rows(larow - 1).Item("NumProducto") = TextBox2.Text
        detAjustes.Rows(larow - 1).Item("DesProducto") = Label7.Text

' Both the append path and the edit path end here, so totals are recomputed after every commit.
Total:  'LLamada al procedimiento de Calculo de Totales 

        MakeTotales()

    End Sub
    ''' <summary>
    ''' Builds the grid style for detAjustes. Its MappingName must equal the DataTable name for the
    ''' style to apply. Only the columns listed get a style, so CodSucursal and CodProducto stay
    ''' hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim ts1 As New DataGridTableStyle()
        ts1.MappingName = "detAjustes"
        ts1.AlternatingBackColor = Color.LightGray

        ts1.AllowSorting = False

        'Adicionar columnas al Gridview  
        Dim cs As DataGridTextBoxColumn

        'Numero   0 
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "Lin"
        cs.HeaderText = "Nº"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        'Codigo 1
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "Codigo"
        cs.HeaderText = "Clinica"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        'Descripcion 2
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "Descripcion"
        cs.HeaderText = ""
        cs.Width = 400
        ts1.GridColumnStyles.Add(cs)

        'Servicio 3
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "NumProducto"
        cs.HeaderText = "Servicio"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        'Descripcion del servicio 4
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "DesProducto"
        cs.HeaderText = ""
        cs.Width = 400
        ts1.GridColumnStyles.Add(cs)

        'Monto 5
        cs = New DataGridTextBoxColumn()
        cs.MappingName = "Monto"
        cs.HeaderText = "Monto"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn()
        cs.MappingName = "MontoDisp"
        cs.HeaderText = "Disponible"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn()
        cs.MappingName = "MontoAsig"
        cs.HeaderText = "Asignado"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn()
        cs.MappingName = "MontoUtil"
        cs.HeaderText = "Utilizado"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn()
        cs.MappingName = "InicioVal"
        cs.HeaderText = "InicioValidez"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn()
        cs.MappingName = "FinVal"
        cs.HeaderText = "FinValidez"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs)

        ' Seleccion de filas
        ts1.SelectionBackColor = Color.PaleGreen

        ' Deshabilita la capacidad del usuario de cambiar los valores.
        dgDetalle.ReadOnly = True

        ' Reset the DataGrid and add the TableStyle that you just created.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(ts1)


    End Sub
    ''' <summary>
    ''' Starts a fresh line: clears the detail controls and moves focus to TextBox9.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        Me.TextBox9.Focus()


    End Sub
    ''' <summary>
    ''' Loads row Linea (1-based, chosen by the caller) back into the detail controls, with amounts
    ''' rounded to whole units. It then sets EstadoDetalle to 2, so the next MakeDataSet overwrites
    ''' this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        txtNumSucursal.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        txtNumSucursal.Tag = detAjustes.Rows(Linea - 1).Item("CodSucursal")
        TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        Fecha3.Text = detAjustes.Rows(Linea - 1).Item("InicioVal")
        Fecha4.Text = detAjustes.Rows(Linea - 1).Item("FinVal")
        Label7.Text = detAjustes.Rows(Linea - 1).Item("DesProducto")
        TextBox2.Text = detAjustes.Rows(Linea - 1).Item("NumProducto")
        TextBox2.Tag = detAjustes.Rows(Linea - 1).Item("CodProducto")

        TxtMoneda3.TextoSQL(Math.Round(CDec(detAjustes.Rows(Linea - 1).Item("Monto")), 0))
        TxtMoneda8.TextoSQL(Math.Round(CDec(detAjustes.Rows(Linea - 1).Item("MontoDisp")), 0))
        TxtMoneda9.TextoSQL(Math.Round(CDec(detAjustes.Rows(Linea - 1).Item("MontoUtil")), 0))
        TxtMoneda10.TextoSQL(Math.Round(CDec(detAjustes.Rows(Linea - 1).Item("MontoAsig")), 0))

        txtNumSucursal.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks a detail line before committing it. It checks the sum of line amounts against the
    ''' total in TxtMoneda5, then that the amount is positive and numeric, then that the code is
    ''' unique. After that it commits, restyles and rebinds the grid.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim CantT, suma As Decimal
        Dim can As Long
        Dim ss As String
        suma = 0
        CantT = CDec(TxtMoneda5.Text)
        can = detAjustes.Rows.Count

        ' In add mode, each step checks the running sum plus the entered amount. Example: total
        ' 1000 and rows of 300 and 400 with 400 entered give 700, then 1100, which is rejected.
        ' With no rows, nothing is checked here and only the test further down applies.
        For k As Long = 1 To can
            suma = suma + detAjustes.Rows(k - 1).Item("monto")
            If EstadoDetalle = 0 Then
                If suma + If(IsNumeric(TxtMoneda3.Text), CDec(TxtMoneda3.Text), 0) > CantT Then
                    ss = "Monto superior al Total de Donación"
                    Mensaje(ss, WinPopup1)
                    txtNumSucursal.Focus()
                    Exit Sub
                End If
            Else
                ' In edit mode the stored amount of the edited line is replaced by the entered
                ' amount in the running sum.
                If k = Linea Then
                    suma = suma - detAjustes.Rows(k - 1).Item("monto") + If(IsNumeric(TxtMoneda3.Text), CDec(TxtMoneda3.Text), 0)
                End If
                If suma > CantT Then
                    ss = "Monto superior al Total de Donación"
                    Mensaje(ss, WinPopup1)
                    txtNumSucursal.Focus()
                    Exit Sub
                End If
            End If

        Next

        If Not IsNumeric(TxtMoneda3.Text) Then
            ss = "Ingrese la cantidad"
            Mensaje(ss, WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda3.Text) = 0 Then
            ss = "Ingrese la cantidad"
            Mensaje(ss, WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' This is the only total check when the table is empty. Here two messages are shown in a
        ' row.
        If CDec(TxtMoneda3.Text) > CantT Then
            ss = "Ingrese la cantidad"
            Mensaje(ss, WinPopup1)
            ss = "Monto superior al Total de Donación"
            Mensaje(ss, WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        can = detAjustes.Rows.Count

        ' Duplicate check on the "codigo" column against TextBox9. In edit mode the edited line
        ' itself is skipped; in any state other than 0 or 2, no row is checked.
        For k As Long = 1 To can
            If EstadoDetalle = 2 And Not k = Linea Then
                If detAjustes.Rows(k - 1).Item("codigo") = TextBox9.Text Then
                    ss = "Ya existe este codigo en el detalle"
                    Mensaje(ss, WinPopup1)
                    txtNumSucursal.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(k - 1).Item("codigo") = TextBox9.Text Then
                        ss = "Ya existe este codigo en el detalle"
                        Mensaje(ss, WinPopup1)
                        txtNumSucursal.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next k

        ' The order matters: MakeDataSet uses the still-filled controls and the current edit
        ' state, and only then are the controls cleared.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        ' Like CargarDetalle, the grid is unbound when there are no rows, and otherwise bound with
        ' the last row selected.
        If Not detAjustes.Rows.Count > 0 Then
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        Else
            Me.dgDetalle.DataSource = detAjustes
            Dim lastRow As Integer
            lastRow = detAjustes.Rows.Count - 1
            Dim dg As New DataGridCell(lastRow, 0)
            dgDetalle.CurrentCell = dg

        End If

    End Sub
End Class
End Namespace
