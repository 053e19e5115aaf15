' Keeps the list of invoice installments that a customer payment is applied to. The list lives in
' the detFactura table of myDataSet2 and is shown in dgFacturas. The entry boxes feed
' AgregarFactura, which checks them and has MakeDatasetFacturas convert the amount between
' currencies and then either append a row or overwrite the row being edited. LineaFactu (the
' 1-based Lin of the picked row, 0 for none) and EstadoFactura (2 while editing) are shared state:
' a grid click sets LineaFactu, CargarLineaFactura loads that row and turns on edit mode, and the
' next save or delete clears both. Lin must stay equal to row position plus one, which deletion
' keeps by renumbering.
Imports Funcion

Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal places of the main currency, used to round the amounts converted into it in
    ''' MakeDatasetFacturas.
    ''' </summary>
    Dim candecimalMonedaPrincipal As Integer
    ''' <summary>
    ''' 1-based Lin of the grid row picked with the mouse, or 0 when none is picked. Rows are
    ''' reached as LineaFactu - 1.
    ''' </summary>
    Dim LineaFactu As Integer '''''''VARIABLE DE LINEA DE FACTURA
    ''' <summary>
    ''' 2 while a loaded row is being edited, 0 otherwise. It decides whether MakeDatasetFacturas
    ''' overwrites or appends, and whether TotalFacturas leaves out the amount being edited.
    ''' </summary>
    Dim EstadoFactura As Integer

    ''' <summary>
    ''' Builds the empty detFactura table. Columns are added in a different order than declared, but
    ''' every later access goes by column name, and the grid shows them through the style from
    ''' MakeStyleFacturas.
    ''' </summary>
    Private Sub MakeTableFacturas()

        ''''creamos la tabla
        detFactura = New DataTable("detFactura")


        '''Definimos columnas
        Dim c1 As New DataColumn("Lin", GetType(System.Int64))
        Dim c2 As New DataColumn("TipoCompro", GetType(System.String))
        Dim c3 As New DataColumn("NumVenta", GetType(System.String))
        ' Saldo is a string column, so the decimal balance written to it is stored as text.
        Dim c4 As New DataColumn("Saldo", GetType(System.String))
        Dim c5 As New DataColumn("Moneda", GetType(System.String))
        Dim c6 As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim c7 As New DataColumn("CodVenta", GetType(System.Int64))
        Dim c8 As New DataColumn("Importe", GetType(System.Decimal))
        Dim c9 As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim c10 As New DataColumn("CotizacionDebito", GetType(System.Decimal))
        Dim c11 As New DataColumn("CotizacionDia", GetType(System.Decimal))
        Dim c12 As New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim c13 As New DataColumn("SaldoCuota", GetType(System.Decimal))
        Dim c14 As New DataColumn("SaldoMonedaPrincipal", GetType(System.Decimal))
        Dim c15 As New DataColumn("ImpAfectarMonedaPrincipal", GetType(System.Decimal))
        Dim c16 As New DataColumn("Cuota", GetType(System.Int64))
        Dim c17 As New DataColumn("FecVcto", GetType(System.String))
        Dim c18 As New DataColumn("CodPagare", GetType(System.String))
        ''agregamos columnas
        detFactura.Columns.Add(c1)
        detFactura.Columns.Add(c2)
        detFactura.Columns.Add(c3)
        detFactura.Columns.Add(c4)
        detFactura.Columns.Add(c5)
        detFactura.Columns.Add(c6)
        detFactura.Columns.Add(c7)
        detFactura.Columns.Add(c8)
        detFactura.Columns.Add(c9)
        detFactura.Columns.Add(c10)
        detFactura.Columns.Add(c11)
        detFactura.Columns.Add(c12)
        detFactura.Columns.Add(c16)
        detFactura.Columns.Add(c17)
        detFactura.Columns.Add(c14)
        detFactura.Columns.Add(c15)
        detFactura.Columns.Add(c18)
        detFactura.Columns.Add(c13)
    End Sub

    ''' <summary>
    ''' Turns the entry boxes into one row of detFactura, converting the received amount into the
    ''' invoice currency and into the main currency.
    ''' </summary>
    Private Sub MakeDatasetFacturas()

        ' Locks the customer box once a line exists. EliminarFactura unlocks it when the table
        ' becomes empty again.
        TextBox3.Enabled = False
        Dim ImporteFactura As Decimal
        Dim ImporteRecibo As Decimal
        Dim Cotizacion As Decimal
        Dim saldocuota As Decimal
        Dim cantdecimalMoneda As Integer
        Dim CotizacionDebito As Decimal
        Dim CotizacionDia As Decimal
        Dim SaldoMonedaPrincipal As Decimal
        Dim ImpAfectarMonedaPrincipal As Decimal


        ''''''''''''valida que los textos no esten nulos

        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.Text = 0
        If TxtMoneda11.Text.Length = 0 Then TxtMoneda11.Text = 0

        If TextBox9.Text.Length = 0 Then TextBox9.Text = ""
        If TxtMoneda14.Text.Length = 0 Then  ''''Saldo cuota
            TxtMoneda14.Text = 0
        End If
        ImporteFactura = TxtMoneda14.Text 'saldo cuota
        CotizacionDebito = TxtMoneda11.Text
        CotizacionDia = TxtMoneda25.Text
        cantdecimalMoneda = DecimalMoneda(TextBox20.Tag)
        saldocuota = Math.Round(saldocuota, cantdecimalMoneda)
        ' Balance converted to the main currency at the debit rate, e.g. a balance of 100 at rate
        ' 7000 gives 700000.
        SaldoMonedaPrincipal = Math.Round(ImporteFactura * CotizacionDebito, candecimalMonedaPrincipal)
        ImporteRecibo = TxtMoneda9.Text  ''''importe recibo
        saldocuota = TxtMoneda9.Text
        ''''''''''''''''''''si la moneda es distinta a la de recibo se modifica la cotizacion''''''''''''''''
        If TextBox6.Tag <> TextBox20.Tag Then
            saldocuota = Math.Round((ImporteRecibo * CotizacionDia) / CotizacionDebito, cantdecimalMoneda)
        End If

        '''''''''''''importe a afectar a la moneda principal
        ImpAfectarMonedaPrincipal = Math.Round(ImporteRecibo * TxtMoneda25.Text, candecimalMonedaPrincipal)

        ' The balance expressed in the receipt currency at the same rates. It is only used to
        ' detect a receipt that pays exactly the whole balance. A zero day rate throws here.
        Cotizacion = Math.Round((ImporteFactura * CotizacionDebito) / CotizacionDia, cantdecimalRecibo)

        ' The applied amount never exceeds the balance, and a shortfall caused only by rounding is
        ' set to the full balance. Example: a balance of 33.33 at debit rate 3 and day rate 7
        ' converts to 14.28. Paying 14.28 converts back to 33.32, so 33.33 is used.
        If saldocuota > ImporteFactura Then
            saldocuota = ImporteFactura
        ElseIf saldocuota < ImporteFactura Then
            'COMPARAR CUANDO IMPORTE SEA MAYOR A SALDOCUOTA
            If ImporteRecibo = Cotizacion Then
                saldocuota = ImporteFactura
            End If
        End If
        ' The table joins the dataset only once, because DataSet.Tables.Add throws for a table
        ' that already belongs to a dataset.
        If (myDataSet2.Tables.Contains("detFactura") = False) Then
            myDataSet2.Tables.Add(detFactura)
        End If

        ' Edit mode overwrites the loaded row in place and keeps its Lin. Names such as Codventa
        ' still match their columns because DataTable column lookup ignores case.
        If EstadoFactura = 2 Then
            detFactura.Rows(LineaFactu - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFactu - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(LineaFactu - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(LineaFactu - 1)("Saldo") = ImporteFactura ''indica el cash para la devolucion de excedentes
            detFactura.Rows(LineaFactu - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFactu - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(LineaFactu - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(LineaFactu - 1)("Importe") = saldocuota
            detFactura.Rows(LineaFactu - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFactu - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(LineaFactu - 1)("ImpRecibo") = ImporteRecibo
            detFactura.Rows(LineaFactu - 1)("CantidadDecimales") = cantdecimalMoneda
            detFactura.Rows(LineaFactu - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFactu - 1)("saldoMonedaPrincipal") = SaldoMonedaPrincipal
            detFactura.Rows(LineaFactu - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFactu - 1)("SaldoCuota") = TxtMoneda14.Text
            detFactura.Rows(LineaFactu - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMonedaPrincipal ''''importe multiplicado por la cotizacion
            ' Clearing both returns the form to append mode for the next line.
            LineaFactu = 0
            EstadoFactura = 0
        Else
            Dim fila As DataRow
            Dim vlinea As Integer
            ' The new Lin is count + 1, and the row is then reached by index Lin - 1. This holds
            ' because deletions renumber Lin.
            vlinea = detFactura.Rows.Count + 1
            fila = detFactura.NewRow()
            fila("Lin") = vlinea
            detFactura.Rows.Add(fila)
            detFactura.Rows(vlinea - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(vlinea - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(vlinea - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(vlinea - 1)("Saldo") = ImporteFactura ''indica el cash para la devolucion de excedentes
            detFactura.Rows(vlinea - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(vlinea - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(vlinea - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(vlinea - 1)("Importe") = saldocuota
            detFactura.Rows(vlinea - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(vlinea - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(vlinea - 1)("ImpRecibo") = ImporteRecibo
            detFactura.Rows(vlinea - 1)("CantidadDecimales") = cantdecimalMoneda
            detFactura.Rows(vlinea - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(vlinea - 1)("saldoMonedaPrincipal") = SaldoMonedaPrincipal
            detFactura.Rows(vlinea - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMonedaPrincipal ''''importe multiplicado por la cotizacion
            detFactura.Rows(vlinea - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(vlinea - 1)("SaldoCuota") = TxtMoneda14.Text
        End If
    End Sub

    ''' <summary>
    ''' Shows 10 of the table's columns in dgFacturas, and the style's MappingName must match the
    ''' table name. Lin is the first style column, which dgFacturas_MouseUp reads as column 0.
    ''' Clearing the old styles first keeps repeated calls from stacking them.
    ''' </summary>
    Private Sub MakeStyleFacturas()
        Dim TableStyle1 As DataGridTableStyle = New DataGridTableStyle
        TableStyle1.MappingName = "detFactura"
        TableStyle1.AlternatingBackColor = Color.LightGray
        Dim TextCol As DataGridTextBoxColumn = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Lin"
        TextCol.Width = 30
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "TipoCompro"
        TextCol.HeaderText = "Comprobante"
        TextCol.Width = 110
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Numventa"
        TextCol.HeaderText = "Numero"
        ' The number column takes the width left over by the fixed columns, so it grows with the
        ' form.
        TextCol.Width = Width - 688
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cuota"
        TextCol.HeaderText = "Cuota"
        TextCol.Width = 90
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        ' The grid's Importe column shows the amount received, while Importe Factura shows the
        ' amount applied to the installment in the invoice currency.
        TextCol.MappingName = "ImpRecibo"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 110
        TextCol.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Moneda"
        TextCol.HeaderText = "Moneda"
        TextCol.Width = 70
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CotizacionDebito"
        TextCol.HeaderText = "Cotización"
        TextCol.Width = 70
        TextCol.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Importe"
        TextCol.HeaderText = "Importe Factura "
        TextCol.Alignment = HorizontalAlignment.Right
        TextCol.Width = 100
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "FecVcto"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 90
        TableStyle1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "SaldoCuota"
        TextCol.HeaderText = "Saldo Cuota"
        TextCol.Alignment = HorizontalAlignment.Right
        TextCol.Width = 90
        TableStyle1.GridColumnStyles.Add(TextCol)
        TableStyle1.SelectionBackColor = Color.PaleGreen
        dgFacturas.ReadOnly = True
        dgFacturas.TableStyles.Clear()
        dgFacturas.TableStyles.Add(TableStyle1)
    End Sub

    ''' <summary>
    ''' Clears the entry boxes to start a new line. EstadoFactura and LineaFactu keep their values.
    ''' </summary>
    Public Sub AgregarNuevaFactura()
        limpiarFactura()
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Copies the picked row (LineaFactu, which must be at least 1) back into the entry boxes and
    ''' turns on edit mode, so the next AgregarFactura rewrites this row. TotalFacturas then leaves
    ''' this row's amount out of the total.
    ''' </summary>
    Public Sub CargarLineaFactura()
        TextBox17.Text = detFactura.Rows(LineaFactu - 1)("TipoCompro")
        TextBox18.Text = detFactura.Rows(LineaFactu - 1)("Numventa")
        TextBox18.Tag = detFactura.Rows(LineaFactu - 1)("Codventa")
        TextBox19.Text = detFactura.Rows(LineaFactu - 1)("Cuota")
        TextBox19.Tag = detFactura.Rows(LineaFactu - 1)("CodPagare")
        TxtMoneda9.Text = detFactura.Rows(LineaFactu - 1)("ImpRecibo")
        TextBox20.Text = detFactura.Rows(LineaFactu - 1)("Moneda")
        TextBox20.Tag = detFactura.Rows(LineaFactu - 1)("CodMoneda")
        TxtMoneda11.Text = detFactura.Rows(LineaFactu - 1)("CotizacionDebito")
        TxtMoneda25.Text = detFactura.Rows(LineaFactu - 1)("CotizacionDia")
        TxtMoneda14.Text = detFactura.Rows(LineaFactu - 1)("SaldoCuota")
        TextBox21.Text = detFactura.Rows(LineaFactu - 1)("FecVcto")
        TextBox17.Focus()
        EstadoFactura = 2
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Checks the entry boxes in order and stops at the first empty one, showing a message and
    ''' focusing it. Otherwise it saves the line and rebinds the grid.
    ''' </summary>
    Public Sub AgregarFactura()

        If TextBox17.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox17.Focus()
        ElseIf TextBox18.Text.Length = 0 Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox18.Focus()
        ElseIf TextBox19.Text.Length = 0 Then
            Mensaje("Ingrese el Número de Cuota")
            TextBox19.Focus()
        ElseIf TxtMoneda9.Text.Length = 0 Then
            Mensaje("Ingrese Monto a Cobrar")
            TxtMoneda9.Focus()
        Else
            MakeDatasetFacturas()
            MakeStyleFacturas()
            dgFacturas.DataSource = myDataSet2.tables("detFactura")
            ' While saving is enabled, CheckedListBox1 stays locked as long as any line exists.
            If cmdGrabar.Enabled Then
                If detFactura.Rows.Count > 0 Then
                    CheckedListBox1.Enabled = False
                Else
                    CheckedListBox1.Enabled = True
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Tags go back to 0 rather than empty, matching the numeric Tag checks elsewhere. The day rate
    ''' in TxtMoneda25 is kept for the next line.
    ''' </summary>
    Private Sub limpiarFactura()
        TextBox17.Text = ""
        TextBox23.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TextBox20.Text = ""
        TextBox20.Tag = 0
        TxtMoneda13.Text = ""
        TxtMoneda13.Tag = 0
        TxtMoneda14.Text = ""  '''''''''''''''''''limpia el saldo
        TxtMoneda9.Text = ""
        TxtMoneda11.Text = ""
        TextBox21.Text = ""
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing unless a row has been picked. On Yes, it removes that row and renumbers the
    ''' rest.
    ''' </summary>
    Private Sub EliminarFactura()
        If LineaFactu <> 0 Then
            Dim resp As frmMensaje
            Dim n, i As Integer
            resp = New frmMensaje
            resp.lblMensaje.Text = "Desea eliminar el comprobante"
            ' resp is disposed afterwards, because a form shown with ShowDialog is hidden, not
            ' disposed, when it closes.
            resp.ShowDialog()
            If resp.DialogResult = Windows.Forms.DialogResult.Yes Then


                Dim vpresupuesto As New DataSet
                n = LineaFactu - 1
                detFactura.Rows(n).Delete()
                For i = 0 To detFactura.Rows.Count - 1
                    detFactura.Rows(i)("Lin") = i + 1
                Next
                MakeStyleFacturas()
                dgFacturas.DataSource = myDataSet2.tables("detFactura")
                limpiarFactura()
                EstadoFactura = 0 '''0=nulo  1 = Agregar  2= Editar
                LineaFactu = 0
                If detFactura.Rows.Count = 0 Then
                    TextBox3.Enabled = True
                End If
            End If
            resp.Dispose()
        End If
        ' Runs even when nothing was deleted, to keep the list's lock in step with the row count.
        If cmdGrabar.Enabled Then
            If detFactura.Rows.Count > 0 Then
                CheckedListBox1.Enabled = False
            Else
                CheckedListBox1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums ImpRecibo over all rows into TxtMoneda12, and writes TxtMoneda1 minus that sum into
    ''' TxtMoneda15.
    ''' </summary>
    Private Sub TotalFacturas()
        Dim totalFac As Decimal
        Dim saldoCta As Decimal

        totalFac = 0
        Dim i As Integer
        'Totalizar Facturas
        For i = 1 To detFactura.Rows.Count
            totalFac = totalFac + detFactura.Rows(i - 1)("ImpRecibo")
        Next

        ' During an edit, the box still holds the loaded row's amount, so it is taken back out.
        ' Example: with 500 to apply and rows of 200 and 150, editing the 150 row gives a total of
        ' 200 and a remainder of 300.
        If EstadoFactura = 2 Then
            totalFac = totalFac - TxtMoneda9.Text
        End If
        saldoCta = TxtMoneda1.Text - totalFac
        TxtMoneda12.TextoText(totalFac)
        TxtMoneda15.TextoText(saldoCta)

    End Sub

    ''' <summary>
    ''' Enter moves to the number box, or to the save button when the type is blank. The * key opens
    ''' the invoice search.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            If TextBox17.Text.Trim = "" Then
                cmdGrabar.Focus()
            Else
                TextBox18.Focus()
            End If

        End If
        If Tecla = 42 Then
            ' With an associate code, the search covers this customer, the associate and customers
            ' linked to that associate. Without one, it covers this customer and the customers
            ' linked to it. Only installments with a non-zero balance are listed.
            If codAsociado > 0 Then
                MdBuscador.Buscar_Tabla("FACTURACOBRAR F INNER JOIN VENTAS V ON V.CODVENTA = F.CODVENTA INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE", "CONVERT(VARCHAR(10), F.FECHAVCTO, 103)", "F.CODVENTA", "CAST(V.NUMVENTA AS VARCHAR)", "Tipo Comprobante", "F.SALDOCUOTA <> 0 AND (V.CODCLIENTE = " & TextBox3.Tag & " OR C.CODCLIENTEASOCIADO=" & codAsociado & " OR V.CODCLIENTE=" & codAsociado & ") AND F.CODEMPRESA = ", "", "", "T.NUMTIPOCOMPRO", "Tipo Comprobante", "CAST(F.CODNUMEROCUOTA AS VARCHAR)", "Cuota", "LTRIM(STR(SALDOCUOTA,20,2))", "Saldo", "", "", "", "", 0, "100")
            Else
                MdBuscador.Buscar_Tabla("FACTURACOBRAR F INNER JOIN VENTAS V ON V.CODVENTA = F.CODVENTA INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE", "CONVERT(VARCHAR(10), F.FECHAVCTO, 103)", "F.CODVENTA", "CAST(V.NUMVENTA AS VARCHAR)", "Tipo Comprobante", "F.SALDOCUOTA <> 0 AND (V.CODCLIENTE = " & TextBox3.Tag & " OR C.CODCLIENTEASOCIADO=" & TextBox3.Tag & ")  AND F.CODEMPRESA = ", "", "", "T.NUMTIPOCOMPRO", "Tipo Comprobante", "CAST(F.CODNUMEROCUOTA AS VARCHAR)", "Cuota", "LTRIM(STR(SALDOCUOTA,20,2))", "Saldo", "", "", "", "", 0, "100")
            End If
            ' A non-zero key means a sale was chosen, so its voucher type code, type description
            ' and sale number are filled in.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, Principal.EmpCodigo)
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, Principal.EmpCodigo)
                TextBox18.Text = MdBuscador.Campo_numero_tablas
                TextBox18.Focus()
            End If
            ' Marking the key as handled keeps * out of the text, and the same is done for NUL
            ' below.
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the Lin of the clicked row from grid column 0 and loads that row for editing. A click
    ''' outside the rows makes the Item lookup throw, and the empty Catch ignores it, leaving the
    ''' state unchanged.
    ''' </summary>
    Private Sub dgFacturas_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgFacturas.MouseUp
        Dim ColA As DataGrid

        Try
            ColA = sender
            Dim hti As DataGrid.HitTestInfo = ColA.HitTest(e.X, e.Y)
            LineaFactu = dgFacturas.Item(hti.Row, 0)
            dgFacturas.Select(hti.Row)
            CargarLineaFactura()
        Catch
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' After a confirmed deletion, edit mode is off, so the recomputed total covers every remaining
    ''' row.
    ''' </summary>
    Private Sub CmdBorrar1_Click(sender As System.Object, e As System.EventArgs) Handles CmdBorrar1.Click
        EliminarFactura()
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Requires a customer first. It then resolves the typed voucher type to its code, where 0
    ''' means unknown, and shows its description, blanking a returned "0".
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As System.EventArgs) Handles TextBox17.Validated
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese Codigo del Cliente")
            TextBox3.Focus()
        ElseIf Me.TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, Principal.EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Tipo de comprobante no esta definido")
                TextBox17.Focus()
            Else
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, Principal.EmpCodigo)
                If Me.TextBox23.Text = "0" Then
                    Me.TextBox23.Text = ""
                End If
            End If
        Else
            TextBox23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the installment box. The * key and NUL are swallowed, since this box has no
    ''' search.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox19.Focus()
        End If
        If Tecla = 42 Then
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
