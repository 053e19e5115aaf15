' Validation handlers for a stock-adjustment form: each one checks a typed code against database
' tables, fills in the dependent labels, product currency and costs, and enforces the branch stock
' limit before a detail line is accepted. Accepted lines go into the in-memory table detAjustes,
' which MakeTable builds. MakeDataSet appends a line, or overwrites one when EstadoDetalle is 2
' and Linea names it. The grid dgDetalle shows the table through the style from MakeDataStyle.
' CargarDetalle reloads a stored document by pushing each saved row through the same entry
' controls and MakeDataSet, so detAjustes must already exist when it runs.
Imports BD.Crud
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports Funcion.Funcion
Imports Funcion.campo

Namespace Stock
Partial Public Class PedidoTransferencia
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Looks up the barcode among active products of the current company and keeps the product code
    ''' in TextBox9.Tag; a Tag whose Val is 0 means no match. A match loads the description,
    ''' currency and costs into the entry controls.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                Dim c As Integer
                For c = 1 To detAjustes.Rows.Count
                    If EstadoDetalle = 2 And c <> Linea Then
                    ElseIf EstadoDetalle = 0 Then

                    End If
                Next c

                ' Only the first returned row is read. The two currency routines run after
                ' TextBox10.Tag has received the product's currency code.
                dtDatos = sentAjustes.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' TxtMoneda18 holds the last cost and TxtMoneda19 the average cost; TextoSQL is
                ' re-applied to both after the raw assignment.
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                'aqui costo ultimo
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                'costo promendio
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                ' When the product currency differs from the one in TextBox6.Tag, both costs are
                ' converted as cost × product rate (TxtMoneda15) ÷ document rate (TxtMoneda1). For
                ' example, a last cost of 10 with rates 5 and 2 gives 25. The converted last cost
                ' lands in TxtMoneda4 and is copied back into TxtMoneda18.
                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = TxtMoneda18.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    TxtMoneda4.TextoSQL(costo * cotiproducto / cotizacion)
                    costo = TxtMoneda19.Text
                    TxtMoneda19.TextoSQL(costo * cotiproducto / cotizacion)
                    TxtMoneda18.Text = CDec(TxtMoneda4.Text)
                    TxtMoneda18.TextoSQL(TxtMoneda4.Text)
                Else
                    ' In the same currency, the line cost is simply the last cost, unchanged.
                    TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If

            Else
                ' Unknown barcode: the line is cleared and focus stays on the barcode so it can be
                ' retyped.
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode ends line entry and sends focus to the save button.
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub
    Private Sub fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' codSucursalPertenece is taken from SucCodigo once a branch number is present. The DETPC
        ' lookups in TextBox3_Validated depend on it, so the branch has to be validated before the
        ' voucher type.
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            codSucursalPertenece = SucCodigo
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' After validating the voucher type, the number and printer are filled only when saving is
        ' enabled, the field is editable and the save button does not carry the "&Grabar Mod."
        ' caption.
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then
            If cmdGrabar.Text <> "&Grabar Mod." Then
                If Not TextBox3.Tag = 0 Then
                    nomImpresora = ""
                    Try
                        ' Printer name, last number and range limit all come from DETPC rows keyed
                        ' by branch, voucher type and this machine's IP.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            Textbox4.Text = ""
                        End If

                        ' The proposed number is the last used plus one, and it is blanked when it
                        ' passes RANGO2. With ULTIMO 150 and RANGO2 150, 151 exceeds the range, so
                        ' the field is left empty.
                        If Textbox4.Text <> "" Then
                            Textbox4.Text = Val(Textbox4.Text) + 1
                            If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                Textbox4.Text = ""
                            End If
                        End If
                    Catch
                        ' On any lookup failure the voucher type, its label, the number and the
                        ' printer are all reset so no half-filled state remains.
                        Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                    Finally
                        ' The Finally block runs on both paths. After an error Textbox4 is empty,
                        ' so the missing-range message always follows the error message.
                        If Textbox4.Text = "" Then
                            Principal.Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        Else
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                            Else
                                ' The PrintDocument is used only to test the configured name
                                ' through PrinterSettings.IsValid; an invalid name blanks
                                ' nomImpresora, and the object is disposed at once.
                                Dim docImpresion As Printing.PrintDocument = New Printing.PrintDocument
                                docImpresion.PrinterSettings.PrinterName = nomImpresora
                                If docImpresion.PrinterSettings.IsValid = False Then
                                    Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                docImpresion.Dispose()
                            End If
                        End If
                    End Try
                Else
                    ' A Tag of 0 means no valid voucher type, so any number and printer from a
                    ' previous type are dropped.
                    nomImpresora = ""
                    Textbox4.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled Then
            ' Rejects a number already stored in AJUSTE for the same voucher type within the
            ' company; a found code greater than 0 means the number is taken.
            If funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0 Then
                Principal.Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo), WinPopup1)
    End Sub
    ''' <summary>
    ''' Quantity check and subtotal; it does nothing until both the quantity and the average cost
    ''' hold text. The stock limit applies only while saving is enabled and RadioButton1 is
    ''' unchecked.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim Cant As Decimal
        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then
        Else
            Cant = TxtMoneda3.Text
            If cmdGrabar.Enabled Then
                If RadioButton1.Checked = False Then
                    Dim Max As Decimal
                    ' Available stock is queried by product, branch Tag and roll number
                    ' (TxtMoneda5).
                    Max = sentAjustes.ProductoSucursal22(TextBox9.Tag, txtNumSucursal.Tag, TxtMoneda5.Text)
                    ' With STOCKNEGATIVO at 0, zero stock clears the quantity. A quantity above
                    ' stock is cut to the maximum, for example 12 requested against 8 available
                    ' becomes 8. Both cases exit before the subtotal is computed, so it is only
                    ' recalculated on the next validation.
                    If Max = 0 And STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                    If Cant > Max And STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                        TxtMoneda3.TextoSQL(Max)
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                End If
            End If
            'CALCULO DEL TOTAL DE LA COMPRA
            Dim costodecimal As Decimal
            costodecimal = TxtMoneda19.Text
            ' Subtotal is quantity × average cost, rounded to Candecimales places with Decimal
            ' Math.Round, which rounds halves to even. With 2 places, 3 × 1.255 = 3.765 becomes
            ' 3.76.
            TxtMoneda6.TextoSQL(Math.Round(Cant * costodecimal, Candecimales))
        End If
    End Sub
    ''' <summary>
    ''' Repeats the quantity handler's stock check and subtotal when the average cost changes, but
    ''' it queries stock through ProductoSucursal11.
    ''' </summary>
    Private Sub TxtMoneda19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated
        Dim Cant As Decimal
        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then
        Else
            Cant = TxtMoneda3.Text
            If cmdGrabar.Enabled Then
                If RadioButton1.Checked = False Then
                    Dim Max As Decimal
                    Max = sentAjustes.ProductoSucursal11(TextBox9.Tag, txtNumSucursal.Tag, TxtMoneda5.Text)
                    If Max = 0 And STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                    If Cant > Max And STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                        TxtMoneda3.TextoSQL(Max)
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                End If
            End If
            'CALCULO DEL TOTAL DE LA COMPRA
            Dim costodecimal As Decimal
            costodecimal = TxtMoneda19.Text
            TxtMoneda6.TextoSQL(Math.Round(Cant * costodecimal, Candecimales))
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds detAjustes for the document number in TextBox1. Each stored row is written into the
    ''' entry controls, MakeDataSet turns it into a grid line, and the controls are cleared before
    ''' the next row. MakeDataSet appends only while EstadoDetalle is not 2.
    ''' </summary>
    Public Sub CargarDetalle()
        detAjustes.Rows.Clear()
        Dim dt As DataTable
        dt = sentAjustes.DsRecorrerDetalle(Val(TextBox1.Text))
        limpiarDetalle()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox2.Text = dt.Rows(i).Item("ESTADOSTOCK")
                TextBox9.Text = dt.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dt.Rows(i).Item("CANTIDADAJUSTE"))
                TxtMoneda4.Text = CDec(dt.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda5.Text = CDec(dt.Rows(i).Item("NROROLLO"))
                TxtMoneda18.Text = CDec(dt.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dt.Rows(i).Item("COSTOPROMEDIO"))
                ' The subtotal is recomputed from quantity × stored average cost rather than read
                ' back, matching the formula used in the quantity handler.
                TxtMoneda6.Text = Math.Round(CDec(dt.Rows(i).Item("CANTIDADAJUSTE")) * CDec(dt.Rows(i).Item("COSTOPROMEDIO")), Candecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                ' The controls must be cleared after each append so the next stored row starts
                ' from empty fields.
                MakeDataSet()
                limpiarDetalle()
            Next i
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            ' With rows present the cursor goes to the last line. With none, styles and binding
            ' are removed so the grid shows nothing.
            If detAjustes.Rows.Count <> 0 Then
                Dim Row As Integer = detAjustes.Rows.Count - 1
                Dim cell As New DataGridCell(Row, 0)
                dgDetalle.CurrentCell = cell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub
    Private Sub MakeTable()
        ' Lin is the 1-based line number and CodProducto the product key; quantities and costs are
        ' kept as the controls' display text. Eliminado is written as 0 on every store. The grid's
        ' column order comes from MakeDataStyle, not from the order in which columns are added
        ' here.
        detAjustes = New DataTable("detAjustes")
        Dim myDataColumn1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim myDataColumn2 As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim myDataColumn22 As DataColumn = New DataColumn("EstadoStock", GetType(String))
        Dim myDataColumn7 As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim myDataColumn3 As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim myDataColumn13 As DataColumn = New DataColumn("Nrorollo", GetType(String))
        Dim myDataColumn4 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim myDataColumn5 As DataColumn = New DataColumn("Eliminado", GetType(Short))
        Dim myDataColumn6 As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim myDataColumn16 As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim myDataColumn8 As DataColumn = New DataColumn("Costo", GetType(String))
        Dim myDataColumn9 As DataColumn = New DataColumn("Total", GetType(String))
        detAjustes.Columns.Add(myDataColumn1)
        detAjustes.Columns.Add(myDataColumn2)
        detAjustes.Columns.Add(myDataColumn22)
        detAjustes.Columns.Add(myDataColumn3)
        detAjustes.Columns.Add(myDataColumn13)
        detAjustes.Columns.Add(myDataColumn4)
        detAjustes.Columns.Add(myDataColumn5)
        detAjustes.Columns.Add(myDataColumn7)
        detAjustes.Columns.Add(myDataColumn16)
        detAjustes.Columns.Add(myDataColumn6)
        detAjustes.Columns.Add(myDataColumn8)
        detAjustes.Columns.Add(myDataColumn9)
    End Sub
    Private Sub MakeDataSet()
        Dim cant As Integer
        Dim myRow As DataRow
        ' EstadoDetalle 2 means the line numbered Linea is being edited, so row Linea - 1 is
        ' overwritten. Both flags then return to 0, making the next store an append.
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1).Item("EstadoStock") = TextBox2.Text
            detAjustes.Rows(Linea - 1).Item("nrorollo") = TxtMoneda5.Text
            detAjustes.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(Linea - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(Linea - 1).Item("Eliminado") = 0
            detAjustes.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Rows.Add puts the new row last, so index cant - 1 addresses it. With 3 rows, the new
            ' line gets Lin 4 at index 3.
            cant = detAjustes.Rows.Count + 1
            myRow = detAjustes.NewRow
            myRow.Item("Lin") = cant
            detAjustes.Rows.Add(myRow)
            detAjustes.Rows(cant - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(cant - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(cant - 1).Item("EstadoStock") = TextBox2.Text
            detAjustes.Rows(cant - 1).Item("nrorollo") = TxtMoneda5.Text
            detAjustes.Rows(cant - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(cant - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(cant - 1).Item("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(cant - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(cant - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(cant - 1).Item("Eliminado") = 0
            detAjustes.Rows(cant - 1).Item("CodProducto") = TextBox9.Tag
        End If
        ' Totals are recalculated after every insert or overwrite.
        MakeTotales()
    End Sub
    Private Sub MakeDataStyle()

        'TableStyle
        Dim TS1 As DataGridTableStyle = New DataGridTableStyle
        ' The style applies only because its MappingName equals the table name given in MakeTable.
        ' Columns without a style here (CodProducto, Eliminado, UltimoCosto, Costo) stay hidden.
        TS1.MappingName = "detAjustes" 'Linked
        TS1.AlternatingBackColor = Color.LightGray
        TS1.AllowSorting = False

        'Column Style Lin
        Dim cs1 As DataGridTextBoxColumn = New DataGridTextBoxColumn
        cs1.MappingName = "Lin" 'Linked
        cs1.HeaderText = "Nº"
        cs1.Width = 50
        TS1.GridColumnStyles.Add(cs1)

        'Column Style Codigo
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Codigo" 'Linked
        cs1.HeaderText = "Producto"
        cs1.Width = 150
        TS1.GridColumnStyles.Add(cs1)

        'Column Style EstadoStock
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "EstadoStock" 'Linked
        cs1.HeaderText = ""
        cs1.Width = 50
        TS1.GridColumnStyles.Add(cs1)

        'Column Style Producto
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Descripcion" 'Linked
        cs1.HeaderText = ""
        ' The description column takes whatever width the form has left after 620 pixels for the
        ' other columns.
        cs1.Width = Width - 620
        TS1.GridColumnStyles.Add(cs1)

        'Column Style nrorollo
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Nrorollo" 'Linked
        cs1.HeaderText = ""
        cs1.Width = 100
        cs1.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(cs1)

        'Column Style Cantidad
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Cantidad" 'Linked
        cs1.HeaderText = "Cantidad"
        cs1.Width = 100
        cs1.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(cs1)

        'Column Style Costo
        cs1 = New DataGridTextBoxColumn
        ' The column headed "Costo" shows the average cost, the same value the subtotal is based
        ' on.
        cs1.MappingName = "Costopromedio" 'Linked
        cs1.HeaderText = "Costo"
        cs1.Width = 100
        cs1.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(cs1)

        'Column Style Total
        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Total" 'Linked
        cs1.HeaderText = "Sub Total"
        cs1.Width = 100
        cs1.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(cs1)

        TS1.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Existing styles are cleared first because the collection rejects a second style with the
        ' same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TS1)
    End Sub
    ''' <summary>
    ''' Starts a fresh line by clearing the entry controls and focusing the barcode. EstadoDetalle
    ''' is left as it is.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
#End Region

End Class
End Namespace
