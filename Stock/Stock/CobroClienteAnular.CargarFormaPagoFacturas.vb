' Loads an existing customer collection into the form for display. AsignarDataBindsBuscar binds
' the header controls to a data set fetched by collection code, then fills a payment-form grid and
' an affected-invoice grid from two data readers keyed on the number in TextBox1. Both loaders use
' the form's entry controls as a staging area: each reader row is written into them, appended
' through MakeDatasetFormaCobro or MakeDatasetFacturas, and the controls are reset with limpiarFP
' or limpiarFactura before the next row. The receipt currency's decimal count, cantdecimalRecibo,
' comes from the header and must be set before the invoice loader runs, because invoice amounts in
' another currency are rounded with it. Totals and the collection-type selection are set last.
Imports System.Data.SqlClient
Imports System.Math
Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holder for the invoice data set; because it is typed Object, calls such as
    ''' tables("detFactura") are resolved at run time.
    ''' </summary>
    Dim myDataSet2 As Object

    ''' <summary>
    ''' Passed to CargarBilletes with each payment row; the loaders below read it but never assign
    ''' it.
    ''' </summary>
    Dim LineaCobro As Long

    ''' <summary>
    ''' Set only by DEP payment rows, from CODCREDITO; other payment forms leave the previous value
    ''' in place.
    ''' </summary>
    Dim credito As String

    ''' <summary>
    ''' TextBox32 and TextBox33 show the cash register of the current payment row, with NUMCAJA kept
    ''' in TextBox32.Tag; TxtMoneda4 to TxtMoneda6 hold its amount and two rates, and dgformas
    ''' displays the finished payment table.
    ''' </summary>
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents dgformas As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Bindings are cleared first because adding a second binding for the same property of a
    ''' control throws, so repeated searches would fail without it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal CodCobranza As Long)

        'DataSet Recorrer
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()

        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        ' The previous data set is emptied before the field is pointed at the one returned by
        ' DsRecorrerDescripcion.
        myDataSet.Dispose()
        myDataSet.Clear()

        'DataSet Recorrer
        myDataSet = ZalroRex.DsRecorrerDescripcion(CodCobranza, Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))

        'cargo la carecteristica moneda 
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        txtMonedaDecimal(cantdecimalRecibo)

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))

        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        ' Removes surrounding spaces from the values just bound, for display.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox30.Text = TextBox30.Text.Trim
        TextBox10.Text = TextBox10.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        Label16.Text = Label16.Text.Trim

        ' Clearing the amount bindings leaves each control holding its loaded value but detached
        ' from the data set, so the TextoSQL calls below act on plain text no longer tied to the
        ' bound row.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' Both loaders read the collection number from TextBox1, not from CodCobranza, so TextBox1
        ' must already hold it; TotalFP and TotalFacturas run only after both tables are filled.
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()

        ' A TIPCOBRO of "1" selects the first entry; any other value, empty included, selects the
        ' second.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Replaces myDataSet with a fresh set for the payment table; the header bindings made earlier
    ''' keep the data set object they were given.
    ''' </summary>
    Private Sub CargarFormadePago()
        myDataSet = New DataSet

        ' CLng throws on non-numeric text in TextBox1, before any table is built.
        Dim dr As SqlDataReader = ZalroRex.Cobranzas_FormaCobro_Caja(CLng(TextBox1.Text), Principal.EmpCodigo)

        crearTablaFormaCobro()
        MakeTableBilletes()
        dtBilletes.Rows.Clear()

        ' Clears the staging controls so no leftover values reach the first row.
        limpiarFP()
        Try
            While dr.Read()

                TextBox51.Text = dr("NUMFORCOBRO")
                TextBox51.Tag = dr("CODFORCOBRO")
                TextBox24.Text = dr("DESFORCOBRO")

                TextBox50.Text = dr("NUMMONEDA")
                TextBox50.Tag = dr("CODMONEDA")
                TextBox25.Text = dr("DESMONEDA")
                TxtMoneda5.Text = dr("COTIZACION1")
                TxtMoneda6.Text = dr("COTIZACION2")
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)

                TextBox32.Tag = dr("NUMCAJA")
                TextBox32.Text = dr("NUMEROCAJA")
                TextBox33.Text = dr("DESCRIPCIONCAJA")

                Dim cantdecimales As Integer
                ' A currency whose DECIMALES is 0 rounds to whole units, so 1234.56 becomes 1235;
                ' any other value uses the company-wide CANDECIMALESIMPORTE.
                If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(CLng(dr("CODMONEDA"))), Principal.EmpCodigo) = 0 Then
                    cantdecimales = 0
                Else
                    cantdecimales = Principal.CANDECIMALESIMPORTE
                End If
                ' The trimmed payment-form code chooses which amount column and detail fields the
                ' row carries; unknown codes fall to IMPORTEDEF with OBS.
                Select Case TextBox51.Text.Trim
                    Case "CHE"
                        TxtMoneda4.Text = Round(dr("IMPORTECHEQUE"), cantdecimales)
                        ' The bank code stays in the Tag, while its number and description are
                        ' looked up separately in BANCO.
                        TextBox7.Tag = dr("CODBANCO")
                        TextBox7.Text = Principal.funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", CStr(TextBox7.Tag), Principal.EmpCodigo)
                        TextBox8.Text = Principal.funcion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", CStr(TextBox7.Tag), Principal.EmpCodigo)
                        TextBox11.Text = dr("NUMCHEQUE")
                        TextBox13.Text = dr("FECHAVTO")
                        TextBox14.Text = dr("LIBRADOR")
                    Case "DEP"
                        TxtMoneda4.Text = Round(dr("IMPORTEDEPOSITO"), cantdecimales)
                        TextBox7.Tag = dr("BANCODEP")
                        TextBox7.Text = Principal.funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", CStr(TextBox7.Tag), Principal.EmpCodigo)
                        TextBox8.Text = Principal.funcion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", CStr(TextBox7.Tag), Principal.EmpCodigo)
                        TextBox11.Text = dr("DEPOSITO")
                        TextBox31.Text = dr("CTADEP")
                        TextBox13.Text = dr("FECHAEMISION")
                        TextBox14.Text = dr("DEPOSITANTE")
                        credito = dr("CODCREDITO")
                    Case "NC"
                        TxtMoneda4.Text = Round(dr("IMPORTENOTA"), cantdecimales)
                        TextBox28.Text = dr("NUMNOTACREDITO")
                        TextBox26.Tag = dr("TIPONC")
                        TextBox26.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox26.Tag), Principal.EmpCodigo)

                    Case "TAR"
                        TxtMoneda4.Text = Round(dr("IMPORTETARJETA"), cantdecimales)
                        TextBox16.Text = dr("NUMTARJETA")
                        TextBox15.Tag = dr("TIPOTARJETA")
                        TextBox15.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", CStr(TextBox15.Tag), Principal.EmpCodigo)
                    Case "EFE"
                        TxtMoneda4.Text = Round(dr("IMPORTECOBRO"), cantdecimales)
                    Case Else
                        TxtMoneda4.Text = Round(dr("IMPORTEDEF"), cantdecimales)
                        TextBox29.Text = dr("OBS")
                End Select
                TxtMoneda4.TextoText(TxtMoneda4.Text)
                ' The staged row is appended, its banknote lines are loaded for the same
                ' collection, currency and payment form, then the controls are reset for the next
                ' row.
                MakeDatasetFormaCobro()
                CargarBilletes(Val(TextBox1.Text), Val(TextBox50.Tag), Val(TextBox51.Tag), LineaCobro)
                limpiarFP()
            End While
        Finally
            ' Runs even if reading fails, so the grid is still styled and bound to whatever rows
            ' were appended.
            dr.Close()
            MakeStyleFormaCobro()
            dgformas.DataSource = myDataSet.tables("detFormaCobro")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the invoice table in a new myDataSet2 and stages each affected invoice through the
    ''' same controls-then-row pattern as the payment loader.
    ''' </summary>
    Private Sub CargarFacturaAfectada()
        myDataSet2 = New DataSet

        MakeTableFacturas()

        ' Val yields 0 for non-numeric text where the CLng in the payment loader would throw.
        Dim dr As SqlDataReader = ZalroRex.Cobranzas_FacturaAfectada(Val(TextBox1.Text), Principal.EmpCodigo)
        limpiarFactura()

        Try
            While dr.Read()
                TextBox17.Text = dr("NUMTIPOCOMPRO")
                TextBox23.Text = dr("DESCOMPROBANTE")
                TextBox18.Text = dr("NUMVENTA")
                TextBox18.Tag = dr("CODVENTA")
                TextBox20.Text = dr("NUMMONEDADEB")
                TextBox20.Tag = dr("CODMONEDADEBITO")
                TextBox19.Text = dr("CODNUMEROCUOTA")
                ' The installment box's Tag is fixed at 0 for every row loaded here.
                TextBox19.Tag = 0
                TxtMoneda13.Text = dr("IMPORTEDEBITO")
                TxtMoneda11.Text = dr("COTIZACION1DEBITO")

                ' Defaults the amount in receipt currency to the debit amount, which holds when
                ' both currencies match.
                TxtMoneda9.Text = dr("IMPORTEDEBITO")

                ' When the debit currency differs from the receipt currency, the amount is
                ' converted through both rates: a debit of 1000 at rate 1 with a receipt rate of
                ' 40 gives 1000 × 1 / 40 = 25, rounded to cantdecimalRecibo places.
                If TextBox20.Tag <> TextBox6.Tag Then

                    Dim Importe As Decimal = CDec(TxtMoneda13.Text)
                    Dim Cot As Decimal = CDec(TxtMoneda11.Text)
                    TxtMoneda9.Text = Round(((Importe * Cot) / dr("COTIZACIONRECIBO")), cantdecimalRecibo)
                End If

                TxtMoneda14.Text = dr("IMPORTEDEBITO")

                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            ' Unlike the payment loader, the steps after this Try run only when reading completes
            ' without an exception.
            dr.Close()
        End Try
        ' CargarPagareAfectado runs once the invoice rows are in place and before the grid is
        ' styled and bound.
        CargarPagareAfectado()
        MakeStyleFacturas()
        dgFacturas.DataSource = myDataSet2.tables("detFactura")
    End Sub

End Class
End Namespace
