' Drives a form that browses stored records of one company and shows one record's detail lines
' with footer totals. On load, AsignarEventos applies the font sizes and colours from Principal to
' each container's direct children and hooks Escape to close the form; then captions are set,
' fields are cleared and the "PED" voucher type is resolved through sentFuncion. MakeTable creates
' detAutorizacion, MakeDataStyle maps it onto dgDetalle, and MakeDataSet appends one row from
' hidden staging fields and recomputes every footer total. Primero, Siguiente, Anterior and Ultimo
' each call VerificarDatos first, which loads dsRecorrer once while CargarDatos is True; they then
' move the BindingContext position and rebind through AsignarDataBinds. CargarDatos, dsRecorrer,
' detAutorizacion, myDataSet and Estado are shared across the form's partial parts.
Imports WinPopup
Imports Funcion.Funcion
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Design
Imports TextConta
Imports BD.BD
Imports SentPresupuestoVenta.sentAutorizacionPresupuesto
Imports System.Windows.Forms
Imports MetroFramework.Controls
Namespace stock
Partial Public Class AutorizacionPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles only the direct children of elControl and does not recurse, which is why Load calls
    ''' it separately for the form and for each GroupBox. Every child also gets Salir on KeyPress,
    ''' so calling it twice on the same container attaches the handler twice. Each font size is the
    ''' Principal setting plus 0.25 point.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim lafuncion As New Funcion.Funcion()
        Dim TAMANOLETRA As Single = Principal.TAMANO1 + 0.25
        Dim TAMANOLETRA2 As Single = Principal.TAMANO2 + 0.25
        Dim TAMANOLETRA3 As Single = Principal.TAMANO3 + 0.25
        Dim TAMANOLETRA4 As Single = Principal.TAMANO4 + 0.25
        Dim cntrl As Control
        For Each cntrl In elControl.Controls
            AddHandler cntrl.KeyPress, AddressOf Salir
            ' Matching is an exact, case-sensitive comparison on the runtime type name, so a
            ' subclass with a different name gets no styling. Input controls and group boxes share
            ' the first size and CONCOLOR1.
            If cntrl.GetType().Name = "TextBox" _
                Or cntrl.GetType().Name = "RadioButton" _
                Or cntrl.GetType().Name = "TxtConta" _
                Or cntrl.GetType().Name = "ComboBox" _
                Or cntrl.GetType().Name = "TxtMoneda" _
                Or cntrl.GetType().Name = "DataGrid" _
                Or cntrl.GetType().Name = "GroupBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOLETRA,
                           FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(lafuncion.ColorRed(Principal.CONCOLOR1),
                                                 lafuncion.ColorGreen(Principal.CONCOLOR1),
                                                 lafuncion.ColorBlue(Principal.CONCOLOR1))

            End If
            ' Labels and panels use the second size and CONCOLOR2, so their look is set apart from
            ' input controls.
            If cntrl.GetType().Name = "Label" Or cntrl.GetType().Name = "Panel" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOLETRA2,
                FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(lafuncion.ColorRed(Principal.CONCOLOR2),
                                                 lafuncion.ColorGreen(Principal.CONCOLOR2),
                                                 lafuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes use the first size with their own colour, CONCOLOR4.
            If cntrl.GetType().Name = "CheckBox" Or cntrl.GetType().Name = "FlatCheckBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOLETRA,
                FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(lafuncion.ColorRed(Principal.CONCOLOR4),
                                                   lafuncion.ColorGreen(Principal.CONCOLOR4),
                                                   lafuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons use the third size and CONCOLOR3.
            If cntrl.GetType().Name = "Button" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOLETRA3,
                FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(lafuncion.ColorRed(Principal.CONCOLOR3),
                  lafuncion.ColorGreen(Principal.CONCOLOR3),
                  lafuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asc gives the character code of the key. The Escape character is code 27, which is also the
    ''' value of Keys.Escape, so pressing Esc in any control wired by AsignarEventos closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, _
  ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The text "0" means there is nothing to show, so callers can pass it to suppress the popup.
    ''' Otherwise the popup uses the form caption as its title, hides itself and fades at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = Me.Text
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refresh repaints the form so OnPaintBackground draws with the new colours. Color.Name gives
    ''' the known colour name, or the hex ARGB text for an unnamed colour, and that text is kept in
    ''' Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor, in place of the default background. LinearGradientBrush throws on an empty
    ''' rectangle, for example while the form is minimised; the inner Catch lets painting skip
    ''' silently, and Finally still disposes the brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            Try
                b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the record view without touching data bindings. Clearing the rows keeps the table's
    ''' columns, so MakeDataSet can append again and numbering restarts at Lin 1. detAutorizacion
    ''' must already exist when this runs.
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

        ' The grid is unbound and its styles removed, so MakeDataStyle has to run again before the
        ' detail table is shown.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detAutorizacion.Rows.Clear()
        ' TextBox8 and Estado are reset to 0 rather than to empty text.
        TextBox8.Text = 0
        Estado = 0
        Label19.Text = ""
        Label20.Text = ""
        Label31.Text = ""
        Label7.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label11.Text = ""
        Label13.Text = ""

    End Sub
    ''' <summary>
    ''' Removes bindings so these controls can be bound to another source. Binding a property that
    ''' is already bound raises an error in Windows Forms.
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
    ''' Same as LimpiarDatabindsMoneda for the text boxes and labels. Run it before any rebinding of
    ''' these controls.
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
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Besides captions, this hides the helper fields TextBox6, TextBox7, TxtMoneda6 to 8 and 13 to
    ''' 17. MakeDataSet reads a new detail line from these fields, so they must keep holding values
    ''' even while hidden.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Presupuesto Nro."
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
        GroupBox4.Text = "Presupuestado por :"
        GroupBox7.Text = "Estado"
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
        ' Quantity fields show as many decimals as Principal.CANDECIMALESCANTIDAD.
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
    End Sub
    ''' <summary>
    ''' Returns today's date as zero-padded day, month and four-digit year, joined with slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim ano, mes, dia, fecha As String
        dia = Format(Now, "dd")
        mes = Format(Now, "MM")
        ano = Format(Now, "yyyy")
        fecha = dia + "/" + mes + "/" + ano
        Return fecha
    End Function
    ''' <summary>
    ''' Enables record navigation and search; cmdBuscaCod is only made visible.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdBuscaCod.Visible = True
    End Sub

    ''' <summary>
    ''' Disables navigation and search. cmdBuscaCod is left visible here as well.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdBuscaCod.Visible = True
    End Sub
    ''' <summary>
    ''' Order matters: controls are styled before captions and cleared values are set, and
    ''' CargarDatos is set to True so that the first navigation call loads dsRecorrer.
    ''' </summary>
    Private Sub AutorizacionPresupuesto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox4)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiar_auxiliar()
        CargarDatos = True
        Configuraciones()
        ' Checks whether the company has a voucher type numbered "PED". If it does, TextBox3.Tag
        ' receives its code and Label20 its description. If not, a message is shown and Tag is set
        ' to 0.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", Principal.EmpCodigo) = True Then
            TextBox3.Text = "PED"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
        Else
            Mensaje("No existe el tipo de comprobante PED previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If
        ' Runs in both branches, so focus ends on TextBox4 even after the message path.
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detAutorizacion with a new, empty table. Its name must match the MappingName in
    ''' MakeDataStyle and the Contains check in MakeDataSet. Most amount columns are typed String,
    ''' so values are stored as text and converted with CDec when totalled. The grid shows columns
    ''' in table-style order, not the order in which they are added here.
    ''' </summary>
    Private Sub MakeTable()
        detAutorizacion = New DataTable("detAutorizacion")

        Dim dcLin As New DataColumn("Lin", GetType(System.Int64))
        Dim dcCodigo As New DataColumn("Codigo", GetType(System.String))
        Dim dcProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim dcDescr As New DataColumn("Descripcion", GetType(System.String))
        Dim dcCant As New DataColumn("Cantidad", GetType(System.String))
        Dim dcExenta As New DataColumn("Exenta", GetType(System.String))
        Dim dcGravada As New DataColumn("Gravada", GetType(System.String))
        Dim dcIva As New DataColumn("Iva", GetType(System.String))
        Dim dcPorIva As New DataColumn("PorIva", GetType(System.String))
        Dim dcPorDesc As New DataColumn("PorDesc", GetType(System.String))
        Dim dcDescuento As New DataColumn("Descuento", GetType(System.String))
        Dim dcEliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim dcUltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim dcCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim dcTprecioventabruto As New DataColumn("linTprecioventabruto", GetType(System.String))
        Dim dcTprecioventaneto As New DataColumn("linTprecioventaneto", GetType(System.String))
        Dim dcPrecioventalista As New DataColumn("Precioventalista", GetType(System.String))
        Dim dcCostoPromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim dcCostoPP As New DataColumn("CostoPP", GetType(System.String))

        Dim dcPorcenComi As New DataColumn("Porcencomi", GetType(System.String))
        Dim dcUtilidad As New DataColumn("Utilidad", GetType(System.String))
        Dim dcPorcenUtilidad As New DataColumn("PorcUtilidad", GetType(System.String))

        detAutorizacion.Columns.Add(dcLin)
        detAutorizacion.Columns.Add(dcCodigo)
        detAutorizacion.Columns.Add(dcDescr)
        detAutorizacion.Columns.Add(dcCant)
        detAutorizacion.Columns.Add(dcTprecioventabruto)
        detAutorizacion.Columns.Add(dcTprecioventaneto)
        detAutorizacion.Columns.Add(dcPrecioventalista)
        detAutorizacion.Columns.Add(dcExenta)
        detAutorizacion.Columns.Add(dcGravada)
        detAutorizacion.Columns.Add(dcEliminado)
        detAutorizacion.Columns.Add(dcProducto)
        detAutorizacion.Columns.Add(dcIva)
        detAutorizacion.Columns.Add(dcPorIva)
        detAutorizacion.Columns.Add(dcPorDesc)
        detAutorizacion.Columns.Add(dcCostoPromedio)
        detAutorizacion.Columns.Add(dcUltimoCosto)
        detAutorizacion.Columns.Add(dcDescuento)
        detAutorizacion.Columns.Add(dcCodMoneda)
        detAutorizacion.Columns.Add(dcCostoPP)
        detAutorizacion.Columns.Add(dcPorcenComi)
        detAutorizacion.Columns.Add(dcPorcenUtilidad)
        detAutorizacion.Columns.Add(dcUtilidad)

    End Sub


    ''' <summary>
    ''' Adds one detail line from the hidden staging fields and recomputes every footer total from
    ''' the whole table. The TxtMoneda totals read here are converted implicitly to Decimal, so each
    ''' must hold numeric text.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Tot_bruto, Tot_neto, Tot_iva, Tot_Exenta, Tot_Grav As Decimal
        Dim Tot_Bruto_lin, Tot_Desc_lin, Tot_Neto_lin As Decimal
        Dim Tot_Desc_pie, Tot_Costo_pie, Tot_Cantidad_pie, Tot_Utilidad_pie, Tot_Pocen_pie As Decimal

        Tot_bruto = TxtMoneda19.Text
        Tot_neto = TxtMoneda18.Text
        Tot_Grav = TxtMoneda5.Text
        Tot_Bruto_lin = TxtMoneda11.Text
        Tot_Desc_lin = TxtMoneda10.Text
        Dim Tot_Linea As Decimal
        Dim sql As DataRow
        Dim i, j As Integer

        ' The table is added to myDataSet only the first time, so later calls keep reusing the
        ' same registered table.
        If myDataSet.Tables.Contains("detAutorizacion") = False Then
            myDataSet.Tables.Add(detAutorizacion)
        End If
        ' Lin is 1-based: with two rows already present the new row gets 3. Rows.Add appends at
        ' the end, so index i - 1 addresses the row just added.
        i = detAutorizacion.Rows.Count + 1
        sql = detAutorizacion.NewRow
        sql("Lin") = i
        detAutorizacion.Rows.Add(sql)
        detAutorizacion.Rows(i - 1)("Codigo") = TextBox6.Text
        detAutorizacion.Rows(i - 1)("Descripcion") = TextBox7.Text
        detAutorizacion.Rows(i - 1)("Cantidad") = TxtMoneda8.Text
        detAutorizacion.Rows(i - 1)("linTprecioventabruto") = TxtMoneda6.Text
        detAutorizacion.Rows(i - 1)("linTprecioventaneto") = TxtMoneda7.Text
        detAutorizacion.Rows(i - 1)("Iva") = Tot_Bruto_lin
        detAutorizacion.Rows(i - 1)("Descuento") = Tot_Desc_lin
        detAutorizacion.Rows(i - 1)("PorDesc") = Tot_Grav
        detAutorizacion.Rows(i - 1)("CostoPP") = TxtMoneda15.Text
        detAutorizacion.Rows(i - 1)("Exenta") = TxtMoneda13.Text
        detAutorizacion.Rows(i - 1)("Gravada") = TxtMoneda14.Text
        detAutorizacion.Rows(i - 1)("Utilidad") = TxtMoneda16.Text
        detAutorizacion.Rows(i - 1)("PorcUtilidad") = TxtMoneda17.Text

        ' All rows are summed again on every call rather than adjusted for the new row alone. Each
        ' stored text value goes through CDec. For example, rows with Cantidad "2" and "3" give a
        ' quantity total of 5.
        Dim x As Integer = detAutorizacion.Rows.Count
        For j = 1 To x
            Tot_Linea = CDec(detAutorizacion.Rows(j - 1)("cantidad"))
            Tot_Cantidad_pie = Tot_Cantidad_pie + Tot_Linea

            Tot_Linea = CDec(detAutorizacion.Rows(j - 1)("CostoPP"))
            Tot_Costo_pie = Tot_Costo_pie + Tot_Linea

            Tot_Linea = CDec(detAutorizacion.Rows(j - 1)("Utilidad"))
            Tot_Utilidad_pie = Tot_Utilidad_pie + Tot_Linea

            Tot_Linea = CDec(detAutorizacion.Rows(j - 1)("PorcUtilidad"))
            Tot_Pocen_pie = Tot_Pocen_pie + Tot_Linea
            Tot_Linea = 0
        Next

        ' TextoSQL is handed the summed quantity directly.
        TxtMoneda26.TextoSQL(Tot_Cantidad_pie)

        ' Adds bruto, neto and the per-line amount, then subtracts the discount. For example, 100
        ' + 50 + 21 - 5 gives 166 in TxtMoneda12.
        Tot_Linea = (CDec(Tot_bruto) + CDec(Tot_neto) + CDec(Tot_Bruto_lin)) - CDec(Tot_Desc_lin)
        TxtMoneda12.Text = CDec(Tot_Linea)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' With bruto 100 and neto 50, TxtMoneda9 shows 150.
        TxtMoneda9.Text = CDec(Tot_bruto) + CDec(Tot_neto)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        ' TxtMoneda2 receives the summed CostoPP of all rows.
        TxtMoneda2.Text = Tot_Costo_pie
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' The loop value is overwritten with bruto plus neto, minus discount and summed cost. With
        ' bruto 100, neto 50, discount 5 and cost 90 this gives 55.
        Tot_Utilidad_pie = CDec(Tot_bruto) + CDec(Tot_neto) - CDec(Tot_Desc_lin) - CDec(Tot_Costo_pie)
        TxtMoneda1.Text = CDec(Tot_Utilidad_pie)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' The margin is profit over bruto plus neto minus discount. For example 55 * 100 / 145 =
        ' 37.931…, passed to sentFuncion.Ajuste with 2. When that base is zero it shows 0.
        If (CDec(Tot_bruto) + CDec(Tot_neto) - CDec(Tot_Desc_lin)) <> 0 Then
            TxtMoneda3.Text = sentFuncion.Ajuste(((CDec(Tot_Utilidad_pie) * 100) / (CDec(Tot_bruto) + CDec(Tot_neto) - CDec(Tot_Desc_lin))), 2)
        Else
            TxtMoneda3.Text = 0
        End If
        ' TextoSQL runs in both branches, including the zero case.
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)


    End Sub

    ''' <summary>
    ''' Only the ten mapped columns appear in the grid. CodProducto, Iva, PorIva, PorDesc, Descuento
    ''' and the other unmapped columns stay in the table but are hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tsDetPres As New DataGridTableStyle()
        ' Must equal the DataTable name "detAutorizacion", or the grid ignores this style.
        tsDetPres.MappingName = "detAutorizacion"
        tsDetPres.AlternatingBackColor = Color.LightGray


        Dim tcColumnStyle As DataGridTextBoxColumn = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Lin"
        tcColumnStyle.HeaderText = ""
        tcColumnStyle.Width = 20
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Codigo"
        tcColumnStyle.HeaderText = "Código"
        tcColumnStyle.Width = 75
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Descripcion"
        tcColumnStyle.HeaderText = "Descripción"
        tcColumnStyle.Width = 220
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Cantidad"
        tcColumnStyle.HeaderText = "Cantidad"
        tcColumnStyle.Width = 70
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "linTprecioventabruto"
        tcColumnStyle.HeaderText = "BrutoXcantidad"
        tcColumnStyle.Width = 90
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "linTprecioventaneto"
        tcColumnStyle.HeaderText = "NetoXcantidad"
        tcColumnStyle.Width = 90
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "CostoPP"
        tcColumnStyle.HeaderText = "CostoPPxCantidad"
        tcColumnStyle.Width = 90
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Exenta"
        tcColumnStyle.HeaderText = "Exenta"
        tcColumnStyle.Width = 70
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Gravada"
        tcColumnStyle.HeaderText = "Gravada"
        tcColumnStyle.Width = 70
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "Utilidad"
        tcColumnStyle.HeaderText = "Utilidad"
        tcColumnStyle.Width = 70
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tcColumnStyle = New DataGridTextBoxColumn()
        tcColumnStyle.MappingName = "PorcUtilidad"
        tcColumnStyle.HeaderText = "% Utilidad"
        tcColumnStyle.Width = 70
        tsDetPres.GridColumnStyles.Add(tcColumnStyle)

        tsDetPres.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Styles are cleared first so that a repeated call does not add a second style for the
        ' same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDetPres)

    End Sub

    ''' <summary>
    ''' Resets the fields shown in Panel1, including the Tag on Label24.
    ''' </summary>
    Public Sub limpiarPanel1()
        GroupBox9.Text = ""
        Label24.Text = ""
        Label24.Tag = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' All navigation is ignored while Panel1 is visible. VerificarDatos runs before the move so
    ''' the data set exists on the first call.
    ''' </summary>
    Public Sub Primero()
        If Panel1.Visible <> True Then
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = 0
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub

    Public Sub Siguiente()
        If Panel1.Visible <> True Then
            VerificarDatos()
            ' The binding manager limits Position to the valid range, so moving past the last
            ' record leaves the position on the last record.
            Me.BindingContext(dsRecorrer, "Table").Position += 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub

    Public Sub Anterior()
        If Panel1.Visible <> True Then
            VerificarDatos()
            ' Likewise, moving back from the first record leaves the position at 0.
            Me.BindingContext(dsRecorrer, "Table").Position -= 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub

    Public Sub Ultimo()
        If Panel1.Visible <> True Then
            VerificarDatos()
            ' Count - 1 is the index of the last record.
            Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub

    ''' <summary>
    ''' Loads the browse data once and then turns CargarDatos off, so later moves reuse the same
    ''' data set. dsRecorrer must already exist for Clear to run. It is then replaced by a fresh set
    ''' for Principal.EmpCodigo and bound here; the caller binds again after moving.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = Me.sentAutorizacionPresupuesto.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
