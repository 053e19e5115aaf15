' Drives the quotation analysis form's setup, its detail table and its record navigation. On load
' it styles child controls and makes Escape close the form, clears every field, sets CargarDatos
' and looks up the "PRE" comprobante type. MakeTable builds detAutorizacion, and MakeDataSet
' appends a line to it from hidden fields, then recomputes the totals, utility and utility
' percentage into the currency boxes; MakeDataStyle maps dgDetalle onto that table by name.
' Primero, Siguiente, Anterior and Ultimo each call VerificarDatos first, which reloads dsRecorrer
' only while CargarDatos is True, then move the binding position and rebind.
Option Compare Text
Imports System.Data.SqlClient
Imports stock.Funcion
Imports System.Drawing.Drawing2D
Imports Funcion
Namespace stock
Partial Public Class AnalisisPresupuesto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Walks only the direct children of elControl, not their descendants, which is why Load calls
    ''' it separately for the form and for three group boxes. Controls are matched by the exact
    ''' short type name, so a class whose name is not listed keeps its font and colour. Because
    ''' Option Compare Text is on, these name comparisons ignore case. Every child, matched or not,
    ''' gets the Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        Dim t1 As Single
        Dim t2 As Single
        Dim t3 As Single
        Dim t4 As Single
        ' Each size is the configured value plus a quarter point, so a TAMANO1 of 8 gives an 8.25
        ' point font.
        t1 = TAMANO1 + 0.25
        t2 = TAMANO2 + 0.25
        t3 = TAMANO3 + 0.25
        t4 = TAMANO4 + 0.25
        Dim miControl As Control

        For Each miControl In elControl.Controls
            'Keypress
            AddHandler miControl.KeyPress, AddressOf Salir

            If miControl.GetType().Name = "TextBox" Or _
           miControl.GetType().Name = "RadioButton" Or _
           miControl.GetType().Name = "TxtConta" Or _
           miControl.GetType().Name = "ComboBox" Or _
           miControl.GetType().Name = "TxtMoneda" Or _
           miControl.GetType().Name = "DataGrid" Or _
           miControl.GetType().Name = "GroupBox" Then
                miControl.Font = (New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, 0))
                ' The colour is rebuilt from the red, green and blue parts that Funcion extracts
                ' from CONCOLOR1.
                miControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))

            End If

            If miControl.GetType().Name = "Label" Or _
           miControl.GetType().Name = "Panel" Then
                miControl.Font = (New Font("Microsoft Sans Serif", t2, FontStyle.Regular, GraphicsUnit.Point, 0))
                miControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))

            End If
            ' Check boxes take the input-control size t1 but their own colour setting, CONCOLOR4.
            If miControl.GetType().Name = "CheckBox" Or _
           miControl.GetType().Name = "FlatCheckBox" Then
                miControl.Font = (New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, 0))
                miControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            End If
            ' Buttons are the only controls sized from t3, and they take CONCOLOR3.
            If miControl.GetType().Name = "Button" Then
                miControl.Font = (New Font("Microsoft Sans Serif", t3, FontStyle.Regular, GraphicsUnit.Point, 0))
                miControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If

        Next




    End Sub
    ''' <summary>
    ''' Attached to every child's KeyPress by AsignarEventos, so pressing Escape in any of those
    ''' controls closes the whole form. Asc of the Escape character is 27, which equals Keys.Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim numkey As Short

        numkey = Asc(e.KeyChar)
        If numkey = Keys.Escape Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' The text "0" acts as a no-message value, and nothing is shown for it. Any other text goes to
    ''' WinPopup1 with the form's caption as the title.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = Me.Text
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Repaints so OnPaintBackground redraws with the new gradient colours, then keeps the colour
    ''' names in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two colour pickers, and the
    ''' base background painting is not called. LinearGradientBrush throws when the rectangle has
    ''' zero width or height, for example while minimized; the empty Catch swallows that and leaves
    ''' the background unpainted. Finally disposes the brush whether or not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the visible header fields, the detail grid and the form-level state (Estado,
    ''' contadorCosto, banVar) to their starting values. detAutorizacion must already exist, because
    ''' its rows are cleared here, and Load calls this method.
    ''' </summary>
    Public Sub limpiar()
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""

        TextBox11.Text = ""
        TextBox12.Text = ""

        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""

        TxtMoneda26.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda18.Text = ""

        TxtMoneda12.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""

        ' The table style and data source are detached before the rows are cleared, so the grid is
        ' left empty and unstyled until MakeDataStyle runs again.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detAutorizacion.Rows.Clear()

        ' Assigning 0 to Text stores the string "0", not an empty field.
        TextBox8.Text = 0
        Estado = 0
        Label19.Text = ""
        Label20.Text = ""
        Label31.Text = ""
        Label7.Text = ""
        Label5.Text = ""
        Label11.Text = ""
        Label13.Text = ""
        contadorCosto = 0

        banVar = ""
    End Sub
    ''' <summary>
    ''' Removes the currency boxes' bindings so they can be bound again. WinForms throws an
    ''' ArgumentException when a second binding is added for the same property of a control.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same for the text boxes and labels that the record navigation binds.
    ''' </summary>
    Public Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox17.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label7.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Sets the fixed captions and read-only flags. It also hides the helper boxes (TextBox6,
    ''' TextBox7 and the TxtMoneda6–8 and 13–17 group) that MakeDataSet reads as the current line's
    ''' values, so they carry data without being shown.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Cliente"
        Label2.Text = "Tipo"
        Label3.Text = "Nro."
        Label4.Text = "Fecha"

        Label18.Text = "Total Factura"
        Label9.Text = "Total Costo Promedio"
        Label10.Text = "Porcentaje de Utilidad"
        Label11.Text = "Tipo Cambio"

        Label15.Text = "Sub Total"
        Label16.Text = "Total Descuento"
        Label33.Text = "Total Cantidad"
        Label14.Text = "Sub Total"
        Label17.Text = "Total Iva"
        Label22.Text = "Usuario"
        Label23.Text = "Fecha"
        Label8.Text = "Utilidad"

        GroupBox2.Text = "Cotizado en :"
        Label32.Text = "Sucursal"
        GroupBox6.Text = "Tipo Cambio"
        GroupBox8.Text = "Modalidad"

        Label12.Text = " Porcentaje Descuento"

        TxtMoneda4.ReadOnly = True
        TextBox12.ReadOnly = True
        TextBox11.ReadOnly = True

        TextBox1.Visible = False
        TextBox8.Visible = False
        TextBox13.Visible = False
        TextBox6.Visible = False
        TextBox7.Visible = False
        TextBox9.Visible = False
        TextBox10.Visible = False
        TextBox14.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda6.Visible = False
        TxtMoneda7.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda14.Visible = False
        TxtMoneda16.Visible = False
        TxtMoneda17.Visible = False
        TxtMoneda13.Visible = False
        TxtMonedaTmp.Visible = False

        Panel1.Visible = False

        ' Only the two quantity boxes use the quantity decimal count.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESCANTIDAD
    End Sub
    ''' <summary>
    ''' Builds the current date as day/month/year, with day and month padded to two digits and the
    ''' year written with four.
    ''' </summary>
    Private Function funFecha() As String
        Dim Retorno As String
        Retorno = Format(Now, "dd")
        Retorno = Retorno & "/" & Format(Now, "MM")
        Retorno = Retorno & "/" & Format(Now, "yyyy")
        Return Retorno
    End Function
    Public Sub HabilitarBotones()

        cmdBuscaCod.Visible = True
    End Sub

    Public Sub DeshabilitarBotones()

        cmdBuscaCod.Visible = False
    End Sub

    ''' <summary>
    ''' The order matters. Controls are styled and captioned before any clearing. CargarDatos is set
    ''' so that the first navigation call loads dsRecorrer, and only then is the "PRE" type looked
    ''' up.
    ''' </summary>
    Private Sub AnalisisPresupuesto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        HabilitarBotones()
        Texto()

        limpiar()
        limpiar_auxiliar()
        CargarDatos = True
        Configuraciones()
        ' When "PRE" exists for EmpCodigo, its code goes into TextBox3.Tag and its description
        ' into Label20. Otherwise the user is told, and Tag is set to 0.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", EmpCodigo) = True Then
            TextBox3.Text = "PRE"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
        Else
            Mensaje("No existe el tipo de comprobante PRE previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If

        ' Runs in both branches, so focus ends on TextBox4 even when the else branch focused
        ' TextBox3.
        TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Creates a new detAutorizacion each time it runs, dropping the previous reference. Columns
    ''' are added in a different order from their declarations, and most amounts are String columns,
    ''' so MakeDataSet converts them back to Decimal when it totals them.
    ''' </summary>
    Private Sub MakeTable()
        detAutorizacion = New DataTable("detAutorizacion")

        Dim cLin As New DataColumn("Lin", GetType(Long))
        Dim cCod As New DataColumn("Codigo", GetType(String))
        Dim cCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim cDes As New DataColumn("Descripcion", GetType(String))
        Dim cCan As New DataColumn("Cantidad", GetType(String))
        Dim ctotexe As New DataColumn("Exenta", GetType(String))
        Dim ctotgra As New DataColumn("Gravada", GetType(String))
        Dim ctotiva As New DataColumn("Iva", GetType(String))
        Dim cpordes As New DataColumn("PorIva", GetType(String))
        Dim cdesto As New DataColumn("PorDesc", GetType(String))
        Dim cPrecUnit As New DataColumn("Descuento", GetType(String))
        Dim celiminado As New DataColumn("Eliminado", GetType(Short))
        Dim culticosto As New DataColumn("UltimoCosto", GetType(String))
        Dim cCodmoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim cPrecioventaBruto As New DataColumn("linTprecioventabruto", GetType(String))
        Dim cPrecioventaneto As New DataColumn("linTprecioventaneto", GetType(String))
        Dim cPrecioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim cCostopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim ccostopp As New DataColumn("CostoPP", GetType(String))
        Dim cPorcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim cUtilidad As New DataColumn("Utilidad", GetType(String))
        Dim cPorcenUtilidad As New DataColumn("PorcUtilidad", GetType(String))
        Dim cbanvar As New DataColumn("BanVar", GetType(String))

        detAutorizacion.Columns.Add(cLin)
        detAutorizacion.Columns.Add(cCod)
        detAutorizacion.Columns.Add(cDes)
        detAutorizacion.Columns.Add(cCan)
        detAutorizacion.Columns.Add(cPrecioventaBruto)
        detAutorizacion.Columns.Add(cPrecioventaneto)
        detAutorizacion.Columns.Add(cPrecioventalista)
        detAutorizacion.Columns.Add(ctotexe)
        detAutorizacion.Columns.Add(ctotgra)
        detAutorizacion.Columns.Add(celiminado)
        detAutorizacion.Columns.Add(cCodProducto)
        detAutorizacion.Columns.Add(ctotiva)
        detAutorizacion.Columns.Add(cpordes)
        detAutorizacion.Columns.Add(cdesto)
        detAutorizacion.Columns.Add(cCostopromedio)
        detAutorizacion.Columns.Add(culticosto)

        detAutorizacion.Columns.Add(cPrecUnit)
        detAutorizacion.Columns.Add(cCodmoneda)
        detAutorizacion.Columns.Add(ccostopp)
        detAutorizacion.Columns.Add(cPorcencomi)
        detAutorizacion.Columns.Add(cPorcenUtilidad)
        detAutorizacion.Columns.Add(cUtilidad)
        detAutorizacion.Columns.Add(cbanvar)

    End Sub
    ''' <summary>
    ''' The header amounts are converted implicitly from the text of TxtMoneda19 (sale), TxtMoneda18
    ''' (exempt), TxtMoneda5 (discount percent), TxtMoneda11 (VAT) and TxtMoneda10 (discount), so a
    ''' box that is empty or not numeric throws here before any row is added.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim dtotgravada, dtotexenta, dtotiva, dtotdesc, dpordesc, dcostopp, dutilidad, dporcentutilidad As Decimal
        Dim dprecioventa As Decimal
        dprecioventa = TxtMoneda19.Text
        dtotexenta = TxtMoneda18.Text
        dpordesc = TxtMoneda5.Text
        dtotiva = TxtMoneda11.Text
        dtotdesc = TxtMoneda10.Text

        Dim dcantidadtotal, dpreciocostopp, dutiltotal, dporcenutiltotal, aux1 As Decimal

        ' Adds the table to myDataSet only once, because adding a table that is already in a
        ' DataSet throws.
        If myDataSet.Tables.Contains("detAutorizacion") = False Then
            myDataSet.Tables.Add(detAutorizacion)
        End If
        Dim LinNum As Integer
        'asigna el nro que corresponde
        LinNum = detAutorizacion.Rows.Count + 1

        ' LinNum is one more than the current row count, so each new row gets the next number, and
        ' index LinNum - 1 refers to this row, since Rows.Add appends at the end.
        Dim drow1 As DataRow = detAutorizacion.NewRow
        drow1("Lin") = LinNum
        detAutorizacion.Rows.Add(drow1)

        detAutorizacion.Rows(LinNum - 1)("Codigo") = TextBox6.Text
        detAutorizacion.Rows(LinNum - 1)("Descripcion") = TextBox7.Text
        detAutorizacion.Rows(LinNum - 1)("Cantidad") = TxtMoneda8.Text
        detAutorizacion.Rows(LinNum - 1)("linTprecioventabruto") = TxtMoneda6.Text
        detAutorizacion.Rows(LinNum - 1)("linTprecioventaneto") = TxtMoneda7.Text
        detAutorizacion.Rows(LinNum - 1)("Iva") = dtotiva
        detAutorizacion.Rows(LinNum - 1)("Descuento") = dtotdesc
        detAutorizacion.Rows(LinNum - 1)("PorDesc") = dpordesc
        detAutorizacion.Rows(LinNum - 1)("CostoPP") = TxtMoneda15.Text
        detAutorizacion.Rows(LinNum - 1)("Exenta") = TxtMoneda13.Text
        detAutorizacion.Rows(LinNum - 1)("Gravada") = TxtMoneda14.Text
        detAutorizacion.Rows(LinNum - 1)("Utilidad") = TxtMoneda16.Text
        detAutorizacion.Rows(LinNum - 1)("PorcUtilidad") = TxtMoneda17.Text
        detAutorizacion.Rows(LinNum - 1)("BanVar") = banVar

        ' Re-totals every line each time rather than adding only the new one. For example, with
        ' quantities "2" and "3", dcantidadtotal becomes 5. Every row's text must convert to
        ' Decimal.
        For j As Int32 = 1 To detAutorizacion.Rows.Count
            aux1 = detAutorizacion.Rows(j - 1)("cantidad")
            dcantidadtotal = dcantidadtotal + aux1

            aux1 = detAutorizacion.Rows(j - 1)("CostoPP")
            dpreciocostopp = dpreciocostopp + aux1

            aux1 = detAutorizacion.Rows(j - 1)("Utilidad")
            dutiltotal = dutiltotal + aux1

            aux1 = detAutorizacion.Rows(j - 1)("PorcUtilidad")
            dporcenutiltotal = dporcenutiltotal + aux1

            aux1 = 0
        Next j

        TxtMoneda26.TextoSQL(CStr(dcantidadtotal))

        ' Total with discount is sale + exempt + VAT − discount. With 1000, 0, 100 and 100 that
        ' gives 1000, while TxtMoneda9 gets 1100, the same sum without the discount.
        aux1 = dprecioventa + dtotexenta + dtotiva - dtotdesc
        TxtMoneda12.Text = aux1
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda9.Text = CStr(dprecioventa + dtotexenta + dtotiva)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        ' Total cost is the sum of the CostoPP column over all lines, not a header field.
        TxtMoneda2.Text = CStr(dpreciocostopp)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' Utility leaves VAT out: sale + exempt − discount − summed cost.
        dutilidad = dprecioventa + dtotexenta - dtotdesc - dpreciocostopp
        TxtMoneda1.Text = dutilidad
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' Percentage of profit over the net sale without VAT. With sales 1000, exempt 0, discount
        ' 100 and cost 600, the profit is 300 and this gives 300 * 100 / 900 = 33.33. If sales
        ' plus exempt minus discount is zero, it shows 0.
        If (dprecioventa + dtotexenta - dtotdesc) <> 0 Then
            TxtMoneda3.Text = sentFuncion.Ajuste(((dutilidad * 100) / (dprecioventa + dtotexenta - dtotdesc)), 2)
        Else
            TxtMoneda3.Text = 0
        End If
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

    End Sub
    ''' <summary>
    ''' The style only applies because MappingName matches the DataTable's name, "detAutorizacion".
    ''' Columns such as Exenta, Gravada, Iva and Descuento get no column style, so they are not
    ''' shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Definición de Columnas
        Dim myGridTableStyle As New DataGridTableStyle()
        myGridTableStyle.MappingName = "detAutorizacion"
        myGridTableStyle.AlternatingBackColor = System.Drawing.Color.LightGray

        'Columna 0 "Lin"
        Dim myTextColumnLin As New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "Lin"
        myTextColumnLin.HeaderText = ""
        myTextColumnLin.Width = 20
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        'Columna 1 "Codigo"
        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "Codigo"
        myTextColumnLin.HeaderText = "Código"
        myTextColumnLin.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        'Columna 2 "Descripcion"
        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "Descripcion"
        myTextColumnLin.HeaderText = "Descripción"
        myTextColumnLin.Width = 220
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        'Columna 3 "Cantidad"
        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "Cantidad"
        myTextColumnLin.HeaderText = "Cantidad"
        myTextColumnLin.Width = 55
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "linTprecioventabruto"
        myTextColumnLin.HeaderText = "BrutoXcantidad"
        myTextColumnLin.Width = 70
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "linTprecioventaneto"
        myTextColumnLin.HeaderText = "NetoXcantidad"
        myTextColumnLin.Width = 70
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "CostoPP"
        myTextColumnLin.HeaderText = "CostoPPxCantidad"
        myTextColumnLin.Width = 70
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "Utilidad"
        myTextColumnLin.HeaderText = "Utilidad"
        myTextColumnLin.Width = 70
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "PorcUtilidad"
        myTextColumnLin.HeaderText = "% Utilidad"
        myTextColumnLin.Width = 70
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()
        myTextColumnLin.MappingName = "BanVar"
        myTextColumnLin.HeaderText = "Vario"
        myTextColumnLin.Width = 30
        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myGridTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first lets this method run again, because the collection throws an
        ' ArgumentException when a second style has the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myGridTableStyle)
    End Sub
    ''' <summary>
    ''' Resets Panel1's fields. The navigation methods are blocked while Panel1 is visible.
    ''' </summary>
    Public Sub limpiarPanel1()
        GroupBox9.Text = ""
        Label24.Text = ""
        Label24.Tag = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

    End Sub
    ''' <summary>
    ''' Each navigation method does nothing while Panel1 is visible. VerificarDatos runs before the
    ''' move, so the first move after Load works on freshly loaded data, and that first move calls
    ''' AsignarDataBinds twice.
    ''' </summary>
    Public Sub Primero()
        If Panel1.Visible = False Then
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = 0
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub
    Public Sub Siguiente()
        If Panel1.Visible = False Then
            VerificarDatos()
            ' The CurrencyManager clamps Position to the valid range, so moving past the last
            ' record stays on the last one.
            Me.BindingContext(dsRecorrer, "Table").Position += 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub
    Public Sub Anterior()
        If Panel1.Visible = False Then
            VerificarDatos()
            ' Likewise, moving back from position 0 stays at 0.
            Me.BindingContext(dsRecorrer, "Table").Position -= 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub
    Public Sub Ultimo()
        If Panel1.Visible = False Then
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub

    ''' <summary>
    ''' Loads the records only once, while CargarDatos is True. dsRecorrer must not be Nothing,
    ''' because it is cleared before being replaced by the DataSet that DsRecorrerCodigo returns for
    ''' EmpCodigo. Because BindingContext is keyed by the data source object, later position changes
    ''' use the manager of this new DataSet.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentAnalisisPresupuesto.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
