' Loads one header record, keyed by the number in TextBox1, into the form's controls, fills a
' detail grid with its lines and their computed totals and margins, and moves focus between fields
' on Enter and arrow keys. AsignarDataBinds and AsignarDataBindsBuscar fetch the header with
' sentAutorizacionPresupuesto.DsRecorrerDescripcion, bind it to the controls and call
' DecimalMoneda before CargarDetalle, so canDecimales is set before the line totals are computed.
' CargarDetalle reads each detail row into scratch controls, calls MakeDataSet, and clears them
' with limpiar_auxiliar before the next row. The methods share dsMoverAutorizacion, myDataSet, dr
' and canDecimales, and an asterisk in TextBox7 starts a seller lookup.
Imports Funcion.sentFuncion
Imports System.Data.SqlClient
Imports BD.Sentencias
Imports SentDetallePc.sentdetallePc
Imports BD
Imports SentPC.sentPc
Imports SentAutorizacion.sentAutorizacion
Imports Funcion
Imports cmdGrabar
Imports cmdCargar


Namespace stock
Partial Public Class AutorizacionPresupuesto
    Inherits System.Windows.Forms.Form
#Region "control de registros"

    ''' <summary>
    ''' Takes the current row of a dataset that has a "Table" with a codpresupuesto column, loads
    ''' the full header for that key, then loads the detail lines.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' TextBox1 must be bound first because the next query reads its Text as the key, so the
        ' incoming dataset's current row decides which record is loaded.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()
        ' Val turns a blank or non-numeric TextBox1 into 0, and that 0 is passed to the query as
        ' the key.
        dsMoverAutorizacion = sentAutorizacionPresupuesto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)
        ' Several controls get two bindings: the visible number goes to Text and the internal code
        ' goes to Tag, which later code reads (Label7.Tag and txtmoneda4.Tag in CargarDetalle and
        ' DecimalMoneda).
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPRESUPUESTO"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAPRESUPUESTO"))


        ' Label7.Tag holds the record's currency code; DecimalMoneda looks up its decimal count
        ' and CargarDetalle compares each line's currency against it.
        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))

        ' VB names are not case-sensitive, so txtmoneda4 is the same control as TxtMoneda4; its
        ' Tag holds COTIZACION2, the factor CargarDetalle multiplies line costs by.
        txtmoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        txtmoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))

        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        ' TextBox10 and TextBox13 are both bound to MODALIDADPAGO, so both show the same value.
        TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
        TextBox14.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAAUTORIZACION"))


        txtmoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
        txtmoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
        txtmoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
        txtmoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
        txtmoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))

        ' Runs after the bindings so Label7.Tag already holds the loaded currency code when the
        ' decimal count is looked up.
        DecimalMoneda()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each currency box passes its own current text back through TextoSQL, after DecimalMoneda
        ' has set its decimal count.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        txtmoneda18.TextoSQL(txtmoneda18.Text)
        txtmoneda19.TextoSQL(txtmoneda19.Text)
        txtmoneda26.TextoSQL(txtmoneda26.Text)
        ' txtmonedaTmp is given txtmoneda26's text, not its own.
        txtmonedaTmp.TextoSQL(txtmoneda26.Text)

        ' Must run after DecimalMoneda, because CargarDetalle passes canDecimales to every Ajuste
        ' call.
        CargarDetalle()

    End Sub
    ''' <summary>
    ''' Same header load as AsignarDataBinds, but the key is read from whatever TextBox1 already
    ''' holds instead of being bound from a dataset.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()
        ' The key comes from TextBox1.Text; parametro_busqueda is not read anywhere in this
        ' method.
        dsMoverAutorizacion = sentAutorizacionPresupuesto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPRESUPUESTO"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAPRESUPUESTO"))


        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))

        txtmoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        txtmoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))

        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))

        ' Unlike AsignarDataBinds, FECHAAUTORIZACION is not bound to TextBox14 here, so TextBox14
        ' keeps whatever it showed before.
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))

        txtmoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
        txtmoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
        txtmoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
        txtmoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
        txtmoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))

        DecimalMoneda()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        txtmoneda18.TextoSQL(txtmoneda18.Text)
        txtmoneda19.TextoSQL(txtmoneda19.Text)
        txtmoneda26.TextoSQL(txtmoneda26.Text)
        txtmonedaTmp.TextoSQL(txtmoneda26.Text)

        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Resets the scratch controls that CargarDetalle fills for one detail line at a time, so
    ''' values from one line don't carry into the next.
    ''' </summary>
    Private Sub limpiar_auxiliar()

        TextBox6.Text = ""
        TextBox6.Tag = ""
        TextBox7.Text = ""
        txtmoneda7.Text = ""
        txtmoneda6.Text = ""
        txtmoneda8.Text = ""
        txtmoneda13.Text = ""
        txtmoneda15.Text = ""
        txtmoneda14.Text = ""
        txtmoneda16.Text = ""
        txtmoneda17.Text = ""
        txtmonedaTmp.Text = ""

    End Sub
    ''' <summary>
    ''' Rebuilds myDataSet from the detail rows for the key in TextBox1. For each row it fills the
    ''' scratch controls with totals, cost and margin, then calls MakeDataSet. Finally it binds the
    ''' grid or empties it.
    ''' </summary>
    Public Sub CargarDetalle()
        Dim precioVentaBruto As Decimal
        Dim precioVentaNeto As Decimal


        ' Clears any scratch values left from a previous call before the first row is read.
        limpiar_auxiliar()
        Dim precioCostoPP As Decimal

        myDataSet = New DataSet
        ' dr is a reader that stays open through the loop and is closed in the Finally block even
        ' if a row fails.
        dr = sentAutorizacionPresupuesto.drDetalle(Val(TextBox1.Text), Principal.EmpCodigo)
        ' MakeTable runs before any row is read, so the grid can still be set up when the reader
        ' returns no rows.
        MakeTable()



        Try

            While dr.Read()
                'Codigo de Producto
                TextBox6.Text = dr("CODIGOBARRA")
                ' Descripcion de Producto
                TextBox7.Text = dr("DESPRODUCTO")
                ' Cantidades
                txtmoneda8.TextoSQL(dr("CANTIDAD"))
                ' The quantity is read back from txtmoneda8's text after TextoSQL has run, so the
                ' total uses the value as the box shows it, not the raw column.
                Dim cantidad As Decimal = txtmoneda8.Text
                'Precio de Venta Bruto
                precioVentaBruto = dr("PRECIOVENTABRUTO")
                ' Line gross total is unit price times quantity, passed to Ajuste with the
                ' record's decimals: 10.5 × 3 = 31.5.
                Dim totalBrutoLocal As Decimal = Ajuste(precioVentaBruto * cantidad, canDecimales)
                txtmoneda6.TextoSQL(CStr(totalBrutoLocal))
                'Precio de venta Neto
                precioVentaNeto = dr("PRECIOVENTANETO")
                Dim totalNetoLocal As Decimal = Ajuste(precioVentaNeto * cantidad, canDecimales)
                txtmoneda7.TextoSQL(CStr(totalNetoLocal))
                'Precio de Compra
                Dim costoPPConvertido As Decimal
                Dim totalCostoLocal As Decimal
                precioCostoPP = dr("CostoPP")
                'Multiplicar el costo PP por la conversion
                If Label7.Tag = dr("CODMONEDA") Then
                    costoPPConvertido = precioCostoPP
                Else
                    ' Example: unit cost 2 with a rate of 7 gives 14, and with quantity 3 the line
                    ' cost total is 42.
                    costoPPConvertido = precioCostoPP * txtmoneda4.Tag 'Conversion a Moneda comprobante
                End If
                totalCostoLocal = Ajuste(costoPPConvertido * cantidad, canDecimales)
                txtmoneda15.TextoSQL(CStr(totalCostoLocal))
                'PrecioVentaBruto
                If dr("iva") > 0 Then
                    txtmoneda13.Text = 0
                    txtmoneda14.TextoSQL(CStr(totalBrutoLocal))
                Else
                    txtmoneda13.TextoSQL(CStr(totalBrutoLocal))
                    txtmoneda14.Text = 0
                End If
                'PrecioVentaNeto
                Dim margenLocal As Decimal = totalNetoLocal - totalCostoLocal
                ' The margin is assigned as plain text and then passed through TextoSQL with the
                ' box's own text.
                txtmoneda16.Text = margenLocal
                txtmoneda16.TextoSQL(txtmoneda16.Text)
                ' The percentage is taken on the net total, not on cost: 25 × 100 / 100 = 25. A
                ' line with zero net total shows 0.
                If totalNetoLocal <> 0 Then
                    txtmoneda17.TextoSQL((((totalNetoLocal - totalCostoLocal) * 100) / totalNetoLocal))
                Else
                    txtmoneda17.TextoSQL(0)
                End If

                ' The line's own currency code is left in TextBox7.Tag with the other scratch
                ' values when MakeDataSet is called.
                TextBox7.Tag = dr("codmoneda")
                MakeDataSet()
                ' Clears the scratch controls only after MakeDataSet, so the row's values are
                ' still in the controls during that call.
                limpiar_auxiliar()
            End While

        Finally
            dr.Close()
            ' MakeDataStyle runs whether or not the loop finished, so the grid style is set before
            ' the grid is bound.
            MakeDataStyle()

            Try


                ' The grid is bound only when detAutorizacion has rows; an empty result clears the
                ' table styles and data source so no lines from an earlier record remain.
                If detAutorizacion.Rows.Count <> 0 Then

                    dgDetalle.DataSource = myDataSet.tables("detAutorizacion")
                    ' Selects the last line: with 5 rows the current cell becomes row 4, column 0.
                    Dim tamanio As Integer = detAutorizacion.Rows.Count - 1
                    Dim celda As DataGridCell = New DataGridCell(tamanio, 0)
                    dgDetalle.CurrentCell = celda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Errors while binding the grid are shown in a message box and not rethrown; an
                ' error thrown inside the read loop still leaves this method after the Finally
                ' block runs.
                MsgBox(ex.ToString())

            End Try

        End Try


    End Sub
#End Region

    
    ''' <summary>
    ''' The four navigation buttons each call one record-moving method: Primero, Anterior, Siguiente
    ''' or Ultimo.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
    End Sub
    ''' <summary>
    ''' Enter (13) moves from TextBox4 to TextBox5, and a key whose character code is 0 is marked
    ''' handled so the box ignores it.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the date box TextBox5 on to TextBox6, the first scratch line field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
    End Sub
    ''' <summary>
    ''' Enter moves from TextBox10 to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda3.Focus()

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up goes back to TextBox9 and down goes on to TxtMoneda3, the same target as Enter.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox9.Focus()

            Case 40 ' Flecha abajo
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from the rate box txtmoneda4 to TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda5.Focus()

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys step between TxtMoneda3, the rate box and TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TxtMoneda3.Focus()
            Case 40 ' Flecha abajo
                TxtMoneda5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda5 to TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda6.Focus()

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' From TxtMoneda6 up returns to TxtMoneda5 and down jumps to TextBox9.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TxtMoneda5.Focus()
            Case 40 ' Flecha abajo
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Sets canDecimales from the DECIMALES column of MONEDA for the code in Label7.Tag, then
    ''' applies it to the currency boxes. A currency with 0 decimals gives 0; any other value uses
    ''' Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        ' Label7.Tag must already hold the currency code, so this is called only after the header
        ' bindings are added.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Label7.Tag), Principal.EmpCodigo)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda2.TxtMonedaDecimales = CStr(canDecimales)
        ' TxtMoneda3 and TxtMoneda17 always use 2 decimals whatever the currency; TxtMoneda17 is
        ' the same control as txtmoneda17, which holds the margin percentage in CargarDetalle.
        TxtMoneda3.TxtMonedaDecimales = CStr(2)
        TxtMoneda4.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda5.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda6.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda7.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda9.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda10.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda11.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda12.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda13.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda14.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda15.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda16.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda17.TxtMonedaDecimales = CStr(2)
        txtmoneda18.TxtMonedaDecimales = CStr(canDecimales)
        txtmoneda19.TxtMonedaDecimales = CStr(canDecimales)
        ' txtmoneda26 follows the quantity decimals from Principal rather than canDecimales.
        txtmoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        txtPrecio.TxtMonedaDecimales = CStr(canDecimales)

    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda10 to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda11.Focus()

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' Up on TextBox2 keeps focus on TextBox2, so the arrow chain starts there and runs TextBox2,
    ''' TextBox3, TextBox4, TextBox5.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox2.Focus()
            Case 40 ' Flecha abajo
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox2.Focus()
            Case 40 ' Flecha abajo
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox3.Focus()
            Case 40 ' Flecha abajo
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Date checks run only while cmdPrimero is enabled. A blank date shows a message and returns
    ''' focus to the box. A valid date is rewritten through CDate, so its text takes the form CDate
    ''' produces. An invalid date only shows a message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdPrimero.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            ElseIf IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If

        End If

    End Sub
    ''' <summary>
    ''' From TextBox6 up goes back to TextBox5 and down goes to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox5.Focus()
            Case 40 ' Flecha abajo
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter goes to TxtMoneda17 when it is editable and to TextBox9 otherwise. An asterisk (42)
    ''' starts a seller lookup.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then
            If TxtMoneda17.ReadOnly = False Then
                TxtMoneda17.Focus()
            Else
                TextBox9.Focus()
            End If
        End If

        If keyascii = 42 Then
            Dim dslocal As New DataSet
            ' After buscar_tabla, campo_clave_tablas is read as the chosen key for the NUMVENDEDOR
            ' query.
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")

            ' Old bindings on TextBox7 are removed first, because adding a second binding to Text
            ' on the same control is not allowed.
            TextBox7.DataBindings.Clear()
            dslocal.Dispose()
            dslocal.Clear()
            dslocal = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", CStr(Val(campo_clave_tablas)), Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", dslocal, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim()
            ' Marking the asterisk handled keeps it from being typed into the box.
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Down mirrors Enter in TextBox7_KeyPress: TxtMoneda17 when editable, else TextBox9; up goes
    ''' back to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TxtMoneda2.Focus()
            Case 40 ' Flecha abajo
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox9.Focus()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Enter on CheckBox1 moves focus to the first-record button.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If keyascii = 13 Then cmdPrimero.Focus()

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys step from TxtMoneda5 back to TxtMoneda4 or on to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TxtMoneda4.Focus()
            Case 40 ' Flecha abajo
                TxtMoneda6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Arrow keys on TextBox5 match its Enter handling: up returns to TextBox4, down goes on to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox4.Focus()
            Case 40 ' Flecha abajo
                TextBox6.Focus()
        End Select
    End Sub

End Class
End Namespace
