' Code for a purchase form: it totals the purchase lines, splits the payable total into dated
' instalments, and prints the purchase report. MakeTotales sums the detail table into the total
' boxes, and TxtMoneda12 holds the payable total. GeneraCuotas and agregarNuevaCuota both read
' TxtMoneda12 when they build or check instalments. Instalment rows live in detPaganza, which
' MakeTableFpago must create before any other instalment method runs. MakeDataSetPaganza adds that
' table to myDataSet2 once and then inserts or updates rows. EstadoDetalle2 and Linea_2 carry edit
' state between the row loaders and the save step.
Imports Reportes.Funcio
Imports Reportes.impresion
Imports System.Drawing.printing
Imports Reportes.impfactura
Imports System.Data.OleDb
Imports Reportes.impCydaVex


Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals every row of detCompra and fills the total boxes: TxtMoneda10 shows discount,
    ''' TxtMoneda9 exempt plus taxed, TxtMoneda7 exempt, TxtMoneda8 taxed, TxtMoneda26 quantity,
    ''' TxtMoneda11 IVA, and TxtMoneda12 exempt plus taxed minus discount. With no rows, every total
    ''' is zero.
    ''' </summary>
    Private Sub MakeTotales()
        Dim TotExenta As Decimal
        Dim TotGravada As Decimal
        Dim TotIva As Decimal
        Dim Sumador As Integer
        Dim SuCantidad As Decimal
        Dim resultado As Decimal
        Dim cantcaja As Decimal
        Dim TotDescuento As Decimal
        Dim TotIvaString As String
        Dim TotalNetoResultString As String
        Dim valora As Decimal
        Dim SumaDetalle As Integer

        SumaDetalle = detCompra.Rows.Count
        ' Rows are addressed by Sumador - 1 because the counter runs from 1 to the row count. Each
        ' cell is converted implicitly to Decimal.
        For Sumador = 1 To SumaDetalle
            valora = detCompra.Rows(Sumador - 1).Item("Exenta")
            TotExenta += valora
            valora = detCompra.Rows(Sumador - 1).Item("Gravada")
            TotGravada += valora

            valora = detCompra.Rows(Sumador - 1).Item("Iva")
            TotIva += valora
            valora = detCompra.Rows(Sumador - 1).Item("Descuento")
            TotDescuento += valora
            valora = detCompra.Rows(Sumador - 1).Item("cantidad")
            SuCantidad += valora
            valora = 0
        Next Sumador

        TxtMoneda10.Text = TotDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)


        valora = TotExenta + TotGravada
        TxtMoneda9.Text = valora
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = TotExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = TotGravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = SuCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)


        TxtMoneda11.Text = 0
        cantcaja = 0
        TxtMoneda11.Text = cantcaja
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' IVA is rounded to candecimales places and then turned into text. Removing "." and
        ' swapping "," for "." turns culture formatted text such as 1.234,56 into 1234.56. That
        ' text goes into both the Tag and the Text of TxtMoneda11.
        TotIva = Math.Round(TotIva, candecimales)
        TotIvaString = TotIva

        TotIvaString = TotIvaString.Replace(".", "")
        TotIvaString = TotIvaString.Replace(",", ".")

        TxtMoneda11.Tag = TotIvaString

        TxtMoneda11.Text = TotIvaString

        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' The net taxed amount is taxed minus IVA; for example, 1100 taxed with 100 IVA gives
        ' 1000. It is kept only in TxtMoneda8.Tag, while the box keeps showing the gross taxed
        ' total.
        resultado = TotGravada - TotIva

        resultado = Math.Round(resultado, candecimales)

        TotalNetoResultString = resultado

        TotalNetoResultString = TotalNetoResultString.Replace(".", "")
        TotalNetoResultString = TotalNetoResultString.Replace(",", ".")

        TxtMoneda8.Tag = TotalNetoResultString

        valora = TotExenta + TotGravada

        ' TxtMoneda12 becomes the amount to pay. GeneraCuotas splits it, and MakeTotalesPaganzas
        ' checks the instalment sum against it.
        valora = valora - TotDescuento

        TxtMoneda12.Text = valora
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)


    End Sub

    ''' <summary>
    ''' Clears only the three instalment input boxes and keeps the table rows. GeneraCuotas calls it
    ''' after saving each generated row.
    ''' </summary>
    Private Sub limpiaFormaPago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' Fully resets instalments: it clears the input boxes, deletes every detPaganza row and
    ''' unbinds DgCuotas with its styles.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

        detPaganza.Rows.Clear()

        DgCuotas.TableStyles.Clear()

        DgCuotas.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Runs a two-step sequence keyed on the text of textfocus2. The text "linea" means the inputs
    ''' should be saved as an instalment. After a successful save, the text changes to
    ''' "agregarcuotas()", so the second check in this same call also runs. That step clears the
    ''' inputs and returns focus to TxtMoneda16 for the next instalment. A failed validation leaves
    ''' the text as "linea".
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then

            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If

        If textfocus2.Text = "agregarcuotas()" Then

            agregarcuotas()

            TxtMoneda16.Focus()


        End If

    End Sub


    ''' <summary>
    ''' Creates a new, empty detPaganza table. Lin and Cuota are Long columns, while Importe and
    ''' Vencimiento are stored as text. Because the table is created anew, it must be built before
    ''' MakeDataSetPaganza, and any earlier rows are dropped with the old table.
    ''' </summary>
    Private Function MakeTableFpago()

        Dim Linea As DataColumn
        Dim Cuota As DataColumn
        Dim Importe As DataColumn
        Dim Vencimiento As DataColumn

        ' tabla detalle
        detPaganza = New DataTable("detPaganza")

        Linea = New DataColumn("Lin", GetType(Long))
        Cuota = New DataColumn("Cuota", GetType(Long))
        Importe = New DataColumn("Importe", GetType(String))
        Vencimiento = New DataColumn("Vencimiento", GetType(String))

        detPaganza.Columns.Add(Linea)
        detPaganza.Columns.Add(Cuota)
        detPaganza.Columns.Add(Importe)
        detPaganza.Columns.Add(Vencimiento)


    End Function


    ''' <summary>
    ''' Adds detPaganza to myDataSet2 only once, so repeated saves do not add it twice.
    ''' </summary>
    Private Function MakeDataSetPaganza()

        If Not myDataSet2.Tables.Contains("detPaganza") Then
            myDataSet2.Tables.Add(detPaganza)
        End If

        ' EstadoDetalle2 = 2 means a row loaded by cargardetalle2 or CargarLinea2 is being edited.
        ' That row, at Linea_2, is overwritten and the edit state is reset to 0. When Cuota is
        ' left blank it falls back to the line number.
        If EstadoDetalle2 = 2 Then
            detPaganza.Rows(Linea_2 - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", Linea_2, TxtMoneda16.Text)
            detPaganza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else

            Dim Fila As DataRow
            Dim cantidad As Integer
            ' The new row gets Lin = row count + 1, so lines are numbered from 1 in insertion
            ' order. For example, with two rows present the new row is Lin 3, and it is filled
            ' through index 2.
            cantidad = detPaganza.Rows.Count + 1
            Fila = detPaganza.NewRow
            Fila.Item("Lin") = cantidad
            detPaganza.Rows.Add(Fila)
            detPaganza.Rows(cantidad - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", cantidad, TxtMoneda16.Text)
            detPaganza.Rows(cantidad - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(cantidad - 1).Item("Vencimiento") = TextBox25.Text
        End If

    End Function


    ''' <summary>
    ''' Builds the DataGrid style for DgCuotas. MappingName must equal the table name "detPaganza",
    ''' or the grid ignores the style. The Lin column has width 0, which keeps it bound but hidden.
    ''' The grid is made read-only, so edits go through the input boxes.
    ''' </summary>
    Private Function MakeDataStylePaganza()

        Dim TableStyleddgds As New DataGridTableStyle


        TableStyleddgds.MappingName = "detPaganza"
        TableStyleddgds.AlternatingBackColor = Color.LightGray

        Dim txtLinea As New DataGridTextBoxColumn
        txtLinea.MappingName = "Lin"
        txtLinea.HeaderText = ""
        txtLinea.Width = 0
        TableStyleddgds.GridColumnStyles.Add(txtLinea)


        Dim txtCodigo As New DataGridTextBoxColumn
        txtCodigo.MappingName = "Cuota"
        txtCodigo.HeaderText = "Cuota"
        txtCodigo.Width = 50
        TableStyleddgds.GridColumnStyles.Add(txtCodigo)

        Dim txtCantidad As New DataGridTextBoxColumn
        txtCantidad.MappingName = "Importe"
        txtCantidad.HeaderText = "Importe"
        txtCantidad.Width = 100
        TableStyleddgds.GridColumnStyles.Add(txtCantidad)


        Dim txtDescri As New DataGridTextBoxColumn
        txtDescri.MappingName = "Vencimiento"
        txtDescri.HeaderText = "Vencimiento"
        txtDescri.Width = 100
        TableStyleddgds.GridColumnStyles.Add(txtDescri)


        TableStyleddgds.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyleddgds)

    End Function
    ''' <summary>
    ''' Clears the input boxes and focuses the instalment number box so a new instalment can be
    ''' typed.
    ''' </summary>
    Private Function agregarcuotas()

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

        TxtMoneda16.Focus()


    End Function


    ''' <summary>
    ''' Loads row Linea_2, which is 1-based, into the input boxes and switches to edit mode. The
    ''' next MakeDataSetPaganza call then updates this row instead of appending one. It differs from
    ''' CargarLinea2 only in where focus goes.
    ''' </summary>
    Private Function cargardetalle2()

        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Function

    ''' <summary>
    ''' Returns False and focuses the missing field when the amount or due date is empty, and writes
    ''' nothing. Otherwise it saves the row, restyles and rebinds the grid, and compares the sum
    ''' with the invoice total.
    ''' </summary>
    Private Function agregarNuevaCuota()

        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            TxtMoneda16.Focus()
            Return False
        End If

        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Return False
        End If

        MakeDataSetPaganza()
        MakeDataStylePaganza()

        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")

        MakeTotalesPaganzas()
        Return True

    End Function


    ''' <summary>
    ''' Replaces all instalments with cantidadcuota rows taken from NumericUpDown1. Each row carries
    ''' the total divided by the count, rounded to candecimales places. The first due date is
    ''' Fecha2, and each later one falls 30 days after the previous. cuentacuota records how many
    ''' instalments were made.
    ''' </summary>
    Private Function GeneraCuotas()

        Dim contador As Integer
        limpiardetallepago()



        Dim cantidadcuota As Integer
        Dim fechat As Date
        Dim importetotalcuota As Decimal
        Dim importecuota As Decimal
        Dim totalmonto As Decimal
        Dim totalcadena As String

        cantidadcuota = CInt((NumericUpDown1.Value))

        fechat = Fecha2.FechaCadena

        ' A count of zero is treated as a single instalment for the full total. In that case the
        ' loop from 0 to 0 runs once, with instalment number 0.
        If cantidadcuota = 0 Then
            importecuota = CDec(TxtMoneda12.Text)
        Else
            totalcadena = TxtMoneda12.Text
            totalmonto = CDec(totalcadena)
            importecuota = Math.Round(totalmonto / cantidadcuota, candecimales)


        End If

        If cantidadcuota = 0 Then

            For contador = 0 To cantidadcuota

                TxtMoneda16.Text = contador
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechat
                fechat = fechat.AddDays(30)
                importetotalcuota = importetotalcuota + importecuota
                MakeDataSetPaganza()
                limpiaFormaPago()

            Next
            cuentacuota = 1
        Else

            For contador = 1 To cantidadcuota

                TxtMoneda16.Text = contador
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechat
                fechat = fechat.AddDays(30)
                importetotalcuota = importetotalcuota + importecuota
                MakeDataSetPaganza()
                limpiaFormaPago()
            Next
            cuentacuota = cantidadcuota
        End If

        ' Rounding can make the instalments add up to more or less than the total, so the
        ' difference is moved onto one row. For example, 200 in 3 instalments with 0 decimals
        ' gives 67 each, which sums to 201. The last instalment then drops to 66. If the sum falls
        ' short, the first instalment absorbs the missing amount instead.
        If importetotalcuota > 0 Then
            Dim total As Decimal

            total = CDec(TxtMoneda12.Text)

            If importetotalcuota <> total Then


                If importetotalcuota > total Then
                    Dim impcuota As Decimal
                    Dim restat As Decimal
                    impcuota = detPaganza.Rows(cantidadcuota - 1).Item("Importe")
                    restat = importetotalcuota - total
                    TxtMoneda13.Text = impcuota - restat
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(cantidadcuota - 1).Item("Importe") = TxtMoneda13.Text

                Else
                    Dim impcuota As Decimal
                    Dim restat As Decimal
                    impcuota = detPaganza.Rows(0).Item("Importe")
                    restat = total - importetotalcuota
                    TxtMoneda13.Text = impcuota + restat

                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If

                ' The instalments are summed again after the adjustment, so TxtMoneda14 shows the
                ' corrected total.
                Dim control As Integer
                importetotalcuota = 0
                For control = 1 To cantidadcuota
                    importecuota = detPaganza.Rows(control - 1).Item("Importe")
                    importetotalcuota = importetotalcuota + importecuota
                Next
            End If


        End If


        MakeDataStylePaganza()

        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")

        TxtMoneda14.Text = importetotalcuota
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the inputs for editing, with focus on the amount, and sets
    ''' EstadoDetalle2 = 2 so the next save overwrites this row.
    ''' </summary>
    Private Sub CargarLinea2()

        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")

        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Sums every Importe in detPaganza into TxtMoneda14. If that sum differs from the purchase
    ''' total in TxtMoneda12, a message is shown and focus moves to the instalment count so the user
    ''' can regenerate. No row is changed.
    ''' </summary>
    Private Sub MakeTotalesPaganzas()

        Dim TotImporte As Decimal
        Dim Sumador As Integer
        Dim valora As Decimal
        Dim sumatoria As Decimal
        Dim montofactura As Decimal

        Dim SumaDetalle As Integer

        SumaDetalle = detPaganza.Rows.Count
        For Sumador = 1 To SumaDetalle
            valora = detPaganza.Rows(Sumador - 1).Item("Importe")
            TotImporte += valora

        Next Sumador

        TxtMoneda14.Text = TotImporte

        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        sumatoria = CDec(TxtMoneda14.Text)
        montofactura = CDec(TxtMoneda12.Text)

        If montofactura <> sumatoria Then

            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
            Exit Sub
        End If

    End Sub




    ''' <summary>
    ''' Disables the header, detail and action controls. HabilitarPaneles re-enables the same list,
    ''' so any control added to one list needs to be added to the other.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        GroupBox4.Enabled = False
        Panel2.Enabled = False
        TextBox11.Enabled = False
        TextBox12.Enabled = False
        TextBox8.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox24.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda23.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda10.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False
        cmdCargarOrdenesCompra.Enabled = False
        cmdCargarPorcentajePrecio.Enabled = False
        cmdCargarGastosCompras.Enabled = False
        cmdFormaPago.Enabled = False
        dgDetalle.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox4.Enabled = True
        Panel2.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True
        TextBox8.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        Fecha1.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox24.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda23.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda10.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
        cmdCargarOrdenesCompra.Enabled = True
        cmdCargarPorcentajePrecio.Enabled = True
        cmdCargarGastosCompras.Enabled = True
        cmdFormaPago.Enabled = True
        dgDetalle.Enabled = True
    End Sub
    ''' <summary>
    ''' Opens the shared search over purchases joined with document type and supplier, limited to
    ''' rows whose ESTADO is null. It shows columns for supplier name, purchase date and payment
    ''' order. The chosen CODCOMPRA comes back in Campo_clave_tablas, where 0 means nothing was
    ''' picked. Otherwise the key goes into TextBox1 and the form is rebound to that purchase.
    ''' </summary>
    Sub BuscarXNumero()
        Buscar_Tabla("TIPOCOMPROBANTE TC, COMPRAS C, PROVEEDOR P", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA)", "C.CODCOMPRA", "RTRIM(C.NUMCOMPRA)", "Buscar Compras", "TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND C.CODPROVEEDOR = P.CODPROVEEDOR AND  C.ESTADO IS NULL AND  C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "Proveedor", "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", "RTRIM(ISNULL(C.NROORDEN,0))", "Orden Pago", "", "", "")
        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox1.Text = Val(Campo_clave_tablas)
        AsignarDataBindsBuscar(Val(Campo_clave_tablas))
    End Sub
    ''' <summary>
    ''' Asks for confirmation and then makes sure nomImpresora holds a printer name that
    ''' PrinterSettings.IsValid accepts. While the name is empty, the user may press OK to look the
    ''' printer up in the IMPRESORA table by branch, document type and this machine's IP, or press
    ''' Cancel to leave the loop. A name that fails validation is cleared, so the loop asks again.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frm As New frmMensaje()

        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()

        If frm.DialogResult = DialogResult.Yes Then


            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim printdocument As New PrintDocument
                    printdocument.PrinterSettings.PrinterName = nomImpresora
                    If Not printdocument.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    printdocument.Dispose()
                Else
                    Exit While
                End If

            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo Comprobante", WinPopup1)
                PrintReport(nomImpresora)
            End If
        Else
            Mensaje("Comprobante no impreso", WinPopup1)
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the report to the given printer, with a 350 margin on all four sides. The margins are
    ''' read, changed and written back through ApplyPageMargins. PrintToPrinter(1, False, 0, 0)
    ''' sends one uncollated copy of every page. The report is then closed and disposed.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        reporte = New Reportes.impCompraCosto


        Dim marginesHojarepor As CrystalDecisions.Shared.PageMargins
        marginesHojarepor = reporte.PrintOptions.PageMargins
        marginesHojarepor.bottomMargin = 350
        marginesHojarepor.leftMargin = 350
        marginesHojarepor.rightMargin = 350
        marginesHojarepor.topMargin = 350

        reporte.PrintOptions.ApplyPageMargins(marginesHojarepor)

        reporte.SetDataSource(Impfactura()) ' le paso los datos 
        reporte.PrintOptions.PrinterName = printerName

        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the report data for the purchase whose key is in TextBox1, passing the decimal count
    ''' and the TARJETAS, ESN, SIMCARD and CARGAEXPRES values. TextBox1 must hold a number, because
    ''' CLng cannot convert empty text.
    ''' </summary>
    Function Impfactura() As DataSet
        Ver = New VerInformes()
        Return informe.ImpCompra(CLng(TextBox1.Text), candecimales, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function

 


#Region "FUNCION PARA MOSTRAR DATAGRID"
    ''' <summary>
    ''' The tipo argument picks one grid: 0 for instalments, 1 for purchase orders, 2 for expenses
    ''' and 3 for price percentages. Each grid is unbound, then rebound to its table in myDataSet2
    ''' with the current cell set to the last row's first column. An empty table clears the grid's
    ''' styles and source instead. Exceptions are caught and ignored, so the caller never sees one.
    ''' </summary>
    Private Sub MostrarDataGrid(Optional ByVal tipo As Integer = 0)
        Try
            If tipo = 0 Then
                DgCuotas.DataSource = Nothing
                If detPaganza.Rows.Count <> 0 Then

                    DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
                    Dim LastRow As Integer = detPaganza.Rows.Count - 1
                    Dim bookDataGridCell As New DataGridCell(LastRow, 0)

                    DgCuotas.CurrentCell = bookDataGridCell

                Else
                    DgCuotas.TableStyles.Clear()
                    DgCuotas.DataSource = Nothing
                End If
            End If

            If tipo = 1 Then
                dgOrdenCompra.DataSource = Nothing
                If detOrdenCompra.Rows.Count <> 0 Then

                    dgOrdenCompra.DataSource = myDataSet2.Tables("detOrdenCompra")
                    Dim LastRow As Integer = detOrdenCompra.Rows.Count - 1
                    Dim bookDataGridCell As New DataGridCell(LastRow, 0)

                    dgOrdenCompra.CurrentCell = bookDataGridCell

                Else
                    dgOrdenCompra.TableStyles.Clear()
                    dgOrdenCompra.DataSource = Nothing
                End If
            End If

            If tipo = 2 Then
                dgGastoCompra.DataSource = Nothing
                If detGastoCompra.Rows.Count <> 0 Then

                    dgGastoCompra.DataSource = myDataSet2.Tables("detGastoCompra")
                    Dim LastRow As Integer = detGastoCompra.Rows.Count - 1
                    Dim bookDataGridCell As New DataGridCell(LastRow, 0)

                    dgGastoCompra.CurrentCell = bookDataGridCell

                Else
                    dgGastoCompra.TableStyles.Clear()
                    dgGastoCompra.DataSource = Nothing
                End If
            End If

            If tipo = 3 Then
                dgPorcentajePrecio.DataSource = Nothing
                If detPorcentajePrecio.Rows.Count <> 0 Then

                    dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
                    Dim LastRow As Integer = detPorcentajePrecio.Rows.Count - 1
                    Dim bookDataGridCell As New DataGridCell(LastRow, 0)

                    dgPorcentajePrecio.CurrentCell = bookDataGridCell

                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If
            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Empties the purchase order inputs and rows and unbinds dgOrdenCompra. The table object stays
    ''' in place, so it can be refilled.
    ''' </summary>
    Private Sub LimpiarOrdenCompra()
        TextBox14.Text = ""
        TextBox15.Text = ""
        detOrdenCompra.Rows.Clear()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Empties the expense inputs, labels, amounts and rows, and unbinds dgGastoCompra.
    ''' </summary>
    Private Sub LimpiarGastoCompra()
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""
        detGastoCompra.Rows.Clear()
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Empties the price percentage input, label, amount and rows, and unbinds dgPorcentajePrecio.
    ''' </summary>
    Private Sub LimpiarPorcentajePrecio()
        TextBox18.Text = ""
        Label48.Text = ""
        TxtMoneda22.Text = ""
        detPorcentajePrecio.Rows.Clear()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing
    End Sub




End Class
End Namespace
