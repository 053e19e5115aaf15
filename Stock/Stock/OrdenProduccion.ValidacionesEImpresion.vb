' Handles the entry, checking and printing of a production order on this form. Header fields
' (voucher type, supplier, date, currency and order number) are checked as focus leaves them.
' Finished products are added one at a time by barcode, or all at once by reference and quantity;
' each product's cost comes from the raw materials of its formula, converted into the order's
' currency. The product rows build up in dtProductos and their raw materials in dtMateriaPrima,
' and recalculomateriaprima rebuilds dtMateriaPrima from dtProductos when calculo is clicked. The
' form-level fields aux, costo, dr and nomImpresora are shared scratch state between these
' handlers.
Imports stock.Funcion.Sistema
Imports stock.Funcion
Imports stock.OrdenProduccion
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Printing
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class OrdenProduccion
    Inherits System.Windows.Forms.Form
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The helper decides whether the voucher type code is valid and returns the text to show.
        ' The number lookup below runs only while saving is enabled and a voucher type is selected
        ' (non-zero Tag).
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And Not TextBox3.Tag = 0 Then
            nomImpresora = ""
            Try
                ' Reads the last number used for this voucher type on this machine, and the
                ' printer assigned to it. For example, a stored "ultimo" of 41 proposes 42 as the
                ' next order number.
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, TextBox2.Tag)
                Try
                    If dr.HasRows Then
                        ' If several rows come back, the printer and number from the last row are
                        ' the ones kept.
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                            TextBox4.Text = dr.Item("ultimo") + 1
                        End While
                    Else
                        TextBox4.Text = ""
                    End If
                Catch
                    ' Any read failure leaves the number empty, so the check below treats it the
                    ' same as having no range.
                    TextBox4.Text = ""
                Finally
                    ' The reader is closed even when a read fails, so the shared dr can be reused
                    ' by later lookups.
                    dr.Close()
                End Try
            Catch
                TextBox4.Text = ""
            End Try

            ' An empty number means the voucher type has no numbering range. The type is cleared
            ' so an order cannot be saved without a number.
            If TextBox4.Text = "" Then
                Mensaje("Este comprobante no tiene un rango de numero asignado")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
                TextBox3.Focus()
            End If

        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The supplier is shown as trimmed surname and first name joined by a space.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim <> "" Then
                If Not IsDate(TextBox6.Text.Trim) Then
                    Mensaje("La fecha está mal escrita")
                    TextBox6.Text = ""
                    TextBox6.Focus()
                Else
                    ' Rewrites a valid date as the text of its parsed value, so variant spellings
                    ' are stored in one form.
                    TextBox6.Text = CDate(Me.TextBox6.Text)
                End If
            End If
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            ' An empty currency falls back to the default currency. Otherwise the rate and decimal
            ' places are loaded for the chosen currency.
            If TextBox8.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion(0)
                DecimalMoneda()
            End If
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' A reference was typed for bulk loading but no quantity was given, so single-product
        ' entry is stopped until a quantity is entered.
        If TextBox14.Text.Trim.Length > 0 And TxtMoneda8.Text = "" Then
            Mensaje("Ingrese Cantidad")
            TxtMoneda8.Focus()
            TextBox9.Text = ""
            TextBox10.Text = ""
            Exit Sub
        End If
        ' An empty barcode ends detail entry: pending rows are added and focus moves to Save, or
        ' to New when saving is disabled.
        If TextBox9.Text = "" Then
            AgregarNuevosProductos()
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
            Exit Sub
        End If
        ' The inner join only finds products that are the finished product of a formula, so a
        ' product without a formula gives 0 just like an unknown barcode.
        Dim IDP As Long = sentFuncion.Validar_Tabla("P.CODPRODUCTO", "PRODUCTOS P INNER JOIN PRODUCCIONFORMULA PF ON P.CODPRODUCTO = PF.CODPRODUCTOTERMINADO", "CODIGOBARRA = '" & Replace(Me.TextBox9.Text, "'", "''") & "' AND P.CODEMPRESA = " & EmpCodigo & " --", Me.TextBox9.Text, EmpCodigo)
        If IDP = 0 Then
            AgregarNuevosProductos()
            Mensaje("El Producto ingresado no tiene fórmula o no existe!")
            Me.TextBox9.Focus()
            Exit Sub
        End If

        ' A new detail line (estadoDetalle 0) with no quantity defaults to 1.
        If estadoDetalle = 0 Then
            If Me.TxtMoneda3.Text = "" Then
                aux = 1
                TxtMoneda3.Text = aux
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End If
        End If
        ' Only new lines are checked for duplicates; when editing an existing line its own barcode
        ' is allowed.
        For i As Integer = 1 To dtProductos.Rows.Count
            If dtProductos.Rows.Item(i - 1).Item("codigobarra") = Me.TextBox9.Text And estadoDetalle = 0 Then
                Mensaje("Este producto ya fue ingresado")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        Dim detalleform As New DataTable
        TextBox9.Tag = IDP
        TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", IDP, EmpCodigo)
        detalleform.Rows.Clear()
        ' Loads the formula's raw materials for this product, using the value in TextBox2.Tag.
        ' Each row supplies a quantity, a unit cost and a currency code.
        detalleform = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo)
        costo = 0
        For j As Integer = 0 To detalleform.Rows.Count - 1
            cantidad = (detalleform.Rows(j).Item("CANTIDAD"))
            TxtMoneda6.TextoSQL(cantidad)
            TxtMoneda7.Text = detalleform.Rows(j).Item("COSTOPP")
            ' The rates for the row's currency are read from TxtMoneda1 once MonedaCotizacion has
            ' run: the Tag holds the product's rate and the Text holds the order currency's rate.
            MonedaCotizacion(Val(detalleform.Rows(j).Item("CODMONEDA")))
            If Val(TextBox8.Tag) <> Val(Val(detalleform.Rows(j).Item("CODMONEDA"))) Then
                cotizacionProducto = TxtMoneda1.Tag
                cotizacionMoneda = TxtMoneda1.Text
                aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                ' Converts a raw material priced in another currency. For example, a unit cost of
                ' 2.5 times a quantity of 4 gives 10; with a product rate of 3 and an order rate
                ' of 1.5, this adds 10 × 3 / 1.5 = 20, rounded to canDecimalesRedondeo.
                costo += Math.Round((aux * cotizacionProducto) / cotizacionMoneda, canDecimalesRedondeo)
            Else
                ' A raw material in the order's own currency is added without conversion or
                ' rounding.
                costo += CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
            End If
        Next
        detalleform.Dispose()
        ' The unit cost is rounded and the line total is unit cost times quantity. For example,
        ' 12.347 at two decimals becomes 12.35, and a quantity of 3 gives 37.05.
        TxtMoneda4.Text = Math.Round(costo, canDecimalesRedondeo)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        aux = TxtMoneda3.Text
        costo = TxtMoneda4.Text
        TxtMoneda5.TextoSQL(costo * aux)
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then
            If TxtMoneda3.Text <> "" Then
                aux = TxtMoneda3.Text
                costo = TxtMoneda4.Text
                ' When the quantity changes, the line total is recomputed from the unit cost
                ' already shown before the line is added.
                TxtMoneda5.TextoSQL(costo * aux)
                AgregarProductos()
                ' Red on calculo means the raw-material list has not been rebuilt since the last
                ' change. calculo_Click runs the rebuild and turns it blue.
                recalculo = False
                calculo.ForeColor = Color.Red
                Exit Sub
            End If
        End If
    End Sub
    Private Sub ImprimirOrdenProduccion()
        Dim Forma As New frmMensaje
        Forma.lblMensaje.Text = "Desea Imprimir el Comprobante?"
        Forma.ShowDialog()
        ' Any answer other than Yes leaves the order unprinted.
        If Forma.DialogResult <> Windows.Forms.DialogResult.Yes Then
            Mensaje("Comprobante no Impreso...")
            Forma.Dispose()
            Exit Sub
        End If
        Forma.Dispose()
        Dim Cambiar As New Funcion.Sistema
        Dim Func As New SentInformes.Informes
        Dim Form As New VerInformes
        Dim ArchivoXSD As String = Cambiar.AppPath(False)
        Try
            ' When the application path ends in "bin", the last four characters (the separator and
            ' "bin") are removed, so the schema file is looked for in the parent folder.
            Dim Extrae As String = ArchivoXSD.Substring(ArchivoXSD.Length - 3, 3)
            If Extrae = "bin" Then
                ArchivoXSD = ArchivoXSD.Substring(0, ArchivoXSD.Length - 4)
            End If
        Finally

        End Try
        ArchivoXSD &= "\DsBalance.xsd"
        'Obtener la impresora asignada al comprobante
        dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
        Try
            If dr.HasRows Then
                While dr.Read
                    nomImpresora = dr.Item("impresora")
                End While
            Else
            End If
        Catch
        Finally
            dr.Close()
        End Try
        Dim Formulario As New impOrdenProduccion
        ' The report data is loaded for the order number shown in TextBox1.
        Formulario.SetDataSource(Func.ImpOrdenProduccion(ArchivoXSD, EmpCodigo, EmpDescripcion, Val(TextBox1.Text), canDecimalesRedondeo))
        Try
            Formulario.PrintOptions.PrinterName = nomImpresora
            ' Prints one copy, uncollated, with start and end page 0.
            Formulario.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            ' Any failure while setting the printer or printing is reported as an invalid printer
            ' name. The report is closed and disposed either way.
            Mensaje("El nombre de impresora especificada no es válida")
        Finally
            Formulario.Close()
            Formulario.Dispose()
        End Try
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        ' The Up and Down arrow keys move between reference, quantity and the fields around them.
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda8.Focus()
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        'Aquí defino la variable keyascii que almacenará el valor ASCII de la tecla pulsada
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' Keys whose character is not in StringCadena are discarded. Enter (13) is allowed and
        ' jumps to the quantity field.
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            'Si es falso, anulamos la pulsación de la tecla
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda8.Focus()
            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox14.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox9.Focus()
        End If
    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox9.Focus()
        End If
        ' Only a null character is swallowed; every other key passes through.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.Validated
        ' With both reference and quantity empty, the user moves on to single-product entry by
        ' barcode. With a quantity present, every product sharing the reference is loaded.
        If TextBox14.Text.Length = 0 And TxtMoneda8.Text.Length = 0 Then
            TextBox9.Focus()
        Else
            If TxtMoneda8.Text.Length > 0 Then
                CargarProductos1()
                Exit Sub
            Else
                Mensaje("Debe ingresar una cantidad a producir...")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads every product sharing the reference in TextBox14 as a detail line, each with the
    ''' quantity in TxtMoneda8. Their raw materials are then totalled per material code and compared
    ''' with stock in the depsalida warehouse.
    ''' </summary>
    Public Sub CargarProductos1()
        limpiardetalle()
        ' Each product row is staged through the detail text boxes, appended by
        ' MakeDatasetProductos, and given its raw materials by CargarMateriaPrima1. The boxes are
        ' then cleared for the next row.
        myDataSet = New DataSet
        Dim dtDetalleProducto As DataTable = sentOrdenProduccion.drDetalleProducto(TextBox14.Text, EmpCodigo)
        MakeTableProductos()
        dtMateriaPrima.Rows.Clear()
        Dim cantidadprodtermi, costo As Decimal
        Dim i, CantLista, numregistro As Long
        numregistro = 0
        Try
            CantLista = dtDetalleProducto.Rows.Count - 1
            For i = 0 To CantLista
                numregistro += 1
                TextBox9.Tag = dtDetalleProducto.Rows(i).Item("CODPRODUCTO")
                TextBox9.Tag = dtDetalleProducto.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtDetalleProducto.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtDetalleProducto.Rows(i).Item("DESPRODUCTO")

                TxtMoneda3.Text = TxtMoneda8.Text
                cantidadprodtermi = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dtDetalleProducto.Rows(i).Item("COSTOPP"))
                costo = TxtMoneda4.Text
                ' The line total is the product's stored cost times the quantity to produce. For
                ' example, a cost of 5 and a quantity of 10 give 50.
                TxtMoneda5.TextoSQL(costo * cantidadprodtermi)
                MakeDatasetProductos()
                CargarMateriaPrima1(numregistro, 0)
                limpiardetalle()
            Next
        Finally
            ' This runs even if loading fails partway, so the grids always reflect whatever rows
            ' were loaded.
            MakeStyleProductos()
            Dim codigoproducto As String
            Dim pos, posi, posicion As Long
            Dim canti, cantimateria As Decimal
            posicion = 0
            ' A non-zero row count counts as True here.
            If dtProductos.Rows.Count Then
                pos = 0
                ' Sorting by material code puts equal codes next to each other, so the quantities
                ' for one material can be summed in a single pass.
                dtMateriaPrima.DefaultView.Sort = "CODPRODUCTO ASC"
                posicion = dtMateriaPrima.DefaultView.Count
                For i = 0 To posicion - 1
                    If pos = 0 Then
                        pos = 1
                        codigoproducto = dtMateriaPrima.DefaultView.Item(i).Item("CODPRODUCTO")
                        Dim desmedida As String = dtMateriaPrima.DefaultView.Item(i).Item("DESMEDIDA")
                        Dim despro As String = dtMateriaPrima.DefaultView.Item(i).Item("PRODUCTO")
                    End If
                    posi = dtMateriaPrima.DefaultView.Item(i).Item("CODPRODUCTO")
                    If dtMateriaPrima.DefaultView.Item(i).Item("CODPRODUCTO") = codigoproducto Then
                        canti += dtMateriaPrima.DefaultView.Item(i).Item("CANTIDAD")
                    Else
                        ' When the code changes, the finished group's total is compared with
                        ' stock. A shortfall is written to TxtMoneda6, so it ends up holding the
                        ' last shortfall found.
                        cantimateria = sentOrdenProduccion.StockDeProd(Val(codigoproducto), depsalida, EmpCodigo)
                        If canti > cantimateria Then
                            TxtMoneda6.TextoSQL(canti - cantimateria)
                        End If
                        canti = 0
                        canti += dtMateriaPrima.DefaultView.Item(i).Item("CANTIDAD")
                        codigoproducto = dtMateriaPrima.DefaultView.Item(i).Item("CODPRODUCTO")
                        pos = 1
                    End If
                    posicion -= 1
                Next
                ' The last group has no following code change inside the loop, so its stock is
                ' checked here.
                cantimateria = sentOrdenProduccion.StockDeProd(Val(codigoproducto), depsalida, EmpCodigo)
                If posicion >= 0 Then
                    If canti > cantimateria Then
                        TxtMoneda6.TextoSQL(canti - cantimateria)
                    End If
                End If
                ' Clears the sort so the grid shows rows in the order they were inserted.
                dtMateriaPrima.DefaultView.Sort = ""

                dgProductos.DataSource = dtProductos
                Dim iELS As Integer = dtProductos.Rows.Count - 1
                ' Selects the last row so the newest entry is the current cell.
                Dim c_actELS As New DataGridCell(iELS, 0)
                dgProductos.CurrentCell = c_actELS
            Else
                dgProductos.TableStyles.Clear()
                dgProductos.DataSource = Nothing
            End If

            If dtMateriaPrima.Rows.Count Then
                dgMateriaPrima.DataSource = dtMateriaPrima

                Dim iMP As Integer = dtMateriaPrima.Rows.Count - 1
                Dim c_actMP As New DataGridCell(iMP, 0)
                dgMateriaPrima.CurrentCell = c_actMP
            Else
                dgMateriaPrima.TableStyles.Clear()
                dgMateriaPrima.DataSource = Nothing
            End If
        End Try
    End Sub
    Public Sub limpiardetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub
    ''' <summary>
    ''' Rebuilds dtMateriaPrima from the current dtProductos rows, using each row's stored quantity
    ''' and cost. Quantity changes made after a line was added are reflected in the raw materials
    ''' this way.
    ''' </summary>
    Public Sub recalculomateriaprima()
        Dim cantidadprodtermi As Decimal
        Dim i As Integer
        Dim numregistro As Integer
        i = 0
        dtMateriaPrima.Rows.Clear()
        For i = 0 To dtProductos.Rows.Count - 1
            numregistro += 1
            TextBox9.Tag = dtProductos.Rows(i).Item("CODPRODUCTO")
            TextBox9.Tag = dtProductos.Rows(i).Item("CODPRODUCTO")
            TextBox9.Text = dtProductos.Rows(i).Item("CODIGOBARRA")
            TextBox10.Text = dtProductos.Rows(i).Item("PRODUCTO")
            TxtMoneda3.Text = dtProductos.Rows(i).Item("CANTIDAD")
            cantidadprodtermi = TxtMoneda3.Text
            TxtMoneda4.TextoSQL(dtProductos.Rows(i).Item("COSTO"))
            aux = TxtMoneda4.Text
            TxtMoneda5.TextoSQL(aux * cantidadprodtermi)
            ' The running line number ties each group of raw materials to its product line.
            CargarMateriaPrima1(numregistro, 0)
            limpiardetalle()
        Next i
        ' An empty result clears the grid's styles and source instead of selecting a row.
        If dtMateriaPrima.Rows.Count Then
            dgMateriaPrima.DataSource = dtMateriaPrima
            Dim iMP As Integer = dtMateriaPrima.Rows.Count - 1
            Dim c_actMP As New DataGridCell(iMP, 0)
            dgMateriaPrima.CurrentCell = c_actMP
        Else
            dgMateriaPrima.TableStyles.Clear()
            dgMateriaPrima.DataSource = Nothing
        End If
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If cmdGrabar.Enabled = True And TextBox14.Text.Length > 0 Then
            Dim cadena As String
            ' The reference is accepted only if at least one product has it as its original code.
            cadena = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOORIGINAL", TextBox14.Text, EmpCodigo)
            If cadena = "" Then
                Mensaje("No existen productos con esta referencia...")
                TextBox14.Focus()
                Exit Sub
            End If
        End If
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox1.Text.Length > 0 Then
            ' Shows the formulas report only for an order that has a number in TextBox1.
            InformesFormulas(1)
        Else
            Mensaje("No puede Mostrar el Informe... Grabe el Documento o Seleccione uno Existente...!!")
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text.Length > 0 Then
            PrintReportEtiquetas()
        Else
            Mensaje("No puede imprimir si no eligio un comprobante!!")
        End If
    End Sub
    Private Sub PrintReportEtiquetas()
        Dim reportey As New etiqueta
        Dim margins As PageMargins
        margins = reportey.PrintOptions.PageMargins
        ' All four margins get the same value and are then applied back to the report.
        margins.bottomMargin = 350
        margins.leftMargin = 350
        margins.rightMargin = 350
        margins.topMargin = 350
        reportey.PrintOptions.ApplyPageMargins(margins)
        Dim myDocument As New System.Drawing.Printing.PrintDocument
        reportey.SetDataSource(ImpEtiquetas())
        PrintDialog1 = New PrintDialog
        PrintDialog1.Document = myDocument
        ' AllowSomePages lets the user choose a page range, which is passed on as the from and to
        ' pages.
        PrintDialog1.AllowSomePages = True
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            reportey.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
            reportey.PrintToPrinter(1, False, PrintDialog1.PrinterSettings.FromPage, PrintDialog1.PrinterSettings.ToPage)
        End If
        ' The label report is closed and disposed whether or not the dialog was confirmed.
        reportey.Close()
        reportey.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the label data for the order in TextBox1. The schema path is found the same way as
    ''' for order printing, with the trailing "bin" removed.
    ''' </summary>
    Function ImpEtiquetas() As DataSet
        Dim Cambiar As New Funcion.Sistema
        Dim Func As New SentInformes.Informes
        Dim Form As New VerInformes
        Dim ArchivoXSD As String = Cambiar.AppPath(False)
        Try
            Dim Extrae As String = ArchivoXSD.Substring(ArchivoXSD.Length - 3, 3)
            If Extrae = "bin" Then
                ArchivoXSD = ArchivoXSD.Substring(0, ArchivoXSD.Length - 4)
            End If
        Finally

        End Try
        ArchivoXSD &= "\DsBalance.xsd"
        Return Func.ImpEtiquetas(ArchivoXSD, EmpCodigo, EmpDescripcion, SucCodigo, CANDECIMALESIMPORTE, SucDescripcion, Val(Me.TextBox1.Text))
    End Function

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            ' A number already used under the same voucher type is refused, and focus stays on the
            ' number field.
            If sentFuncion.Validar_Tabla("CODORDENPRODUCCION", "ORDENPRODUCCIONCABECERA", "NUMEROOP = '" & Replace(TextBox4.Text, "'", "''") & "' AND CODCOMPROBANTE = " & TextBox3.Tag & "-----", TextBox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de Comprobante ya Existe...")
                TextBox4.Focus()
                Exit Sub
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub calculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calculo.Click
        If cmdGrabar.Enabled = True Then
            ' Only possible while saving is enabled. It rebuilds the raw materials and marks the
            ' list as current.
            recalculomateriaprima()
            recalculo = True
            calculo.ForeColor = Color.RoyalBlue
        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda8_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub cmdConsulta_Click(sender As Object, e As EventArgs) Handles cmdConsulta.Click
        ' A preview is allowed for an existing order, or while the Save button reads "&Grabar".
        If TextBox1.Text.Length > 0 Or cmdGrabar.Text = "&Grabar" Then
            VerConsulta()
        Else
            Mensaje("No puede previsualizar si no eligio un comprobante!!")
        End If
    End Sub

    Private Sub dgProductos_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgProductos.Navigate

    End Sub
End Class
End Namespace
