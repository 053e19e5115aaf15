' Runs a Windows Forms screen for entering and browsing records with branch, client, voucher,
' currency and amount fields, painted over a diagonal gradient whose two colours are read from and
' saved back to ElriVo.xml beside the executable. On load, Limpiar blanks every input, hides
' secondary fields and rebuilds the detail grids, and Texto sets captions and tooltips. The main
' currency code and its decimal count are then looked up, and Nuevo prepares an empty record.
' Nuevo and Modificar switch the toolbar into edit mode with DeshabilitarBotones, and
' HabilitarBotones restores browse mode. Escape goes through Salir, and currency and exchange-rate
' values come from the bindings set up by MonedaPredeterminada and MonedaCotizacionRecibo.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.ComponentModel


Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the given text in the popup control with auto-show and auto-hide turned on. The
    ''' literal "0" counts as no message and returns without touching the popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar = "0" Then Exit Sub
        Me.WinPopup1.WinPopupTitulo = "ElriVo"
        Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
        Me.WinPopup1.WinPopupAutoHide = True
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupAutoShow = True
        Me.WinPopup1.WinPopupGosth = True
        Me.WinPopup1.BringToFront()

    End Sub

    ''' <summary>
    ''' Fires when either colour picker changes. Refresh makes OnPaintBackground redraw with the new
    ''' colours, and the colour names are kept in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            ' ForwardDiagonal blends from the top-left corner to the bottom-right corner across
            ' the whole client area. If painting throws, for example because a zero-size client
            ' area makes the brush constructor fail, the Catch swallows it and that pass leaves
            ' the background unpainted. The Finally still disposes any brush that was created.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the two gradient colours from ElriVo.xml, which must sit in the same folder as the
    ''' executing assembly. It reads only the "add" children of configuration/Usuario, and each must
    ''' carry both a key and a value attribute, or the Value access throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Assembly1 As System.Reflection.Assembly
        Dim ruta As String
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()
        ruta = Assembly1.Location
        ' Only the folder of the running assembly is kept, so ElriVo.xml is looked up next to the
        ' executable whatever the current directory is.
        ruta = Path.GetDirectoryName(Assembly1.Location)
        Dim Info As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim Archivo_xml As New XmlDocument
        Archivo_xml.Load(Info.FullName)
        '------------------------------------------
        Dim Elemento_xml As XmlNode
        ' XmlNode.Item returns Nothing when the configuration or Usuario element is missing, so a
        ' file without them fails here with a NullReferenceException.
        For Each Elemento_xml In Archivo_xml.Item("configuration").Item("Usuario")

            If Elemento_xml.Name = "add" Then
                ' Keys are compared case-sensitively and every matching entry is applied in
                ' document order, so if a key appears twice the later value wins.
                If Elemento_xml.Attributes.GetNamedItem("key").Value = "CobranzasColor1" Then
                    TopLeftColor.Color = Color.FromName(Elemento_xml.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Elemento_xml.Attributes.GetNamedItem("key").Value = "CobranzasColor2" Then
                    BottomRightColor.Color = Color.FromName(Elemento_xml.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, delete, annul and print are on, save and cancel are off,
    ''' and the four inline grid buttons are hidden. DeshabilitarBotones sets each of these the
    ''' opposite way, and Salir reads cmdCancelar.Enabled to tell the two modes apart.
    ''' </summary>
    Public Sub HabilitarBotones()

        Me.cmdNuevo.Enabled = True
        cmdAnular.Enabled = True
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdGrabar2.Visible = False
        CmdBorrar2.Visible = False
        CmdGrabar1.Visible = False
        CmdBorrar1.Visible = False
        cmdImprimir.Enabled = True

    End Sub
    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones. Leaving cmdCancelar enabled is what makes Escape
    ''' cancel the edit instead of closing the form.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        Me.cmdNuevo.Enabled = False
        cmdAnular.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdGrabar2.Visible = True
        CmdBorrar2.Visible = True
        CmdGrabar1.Visible = True
        CmdBorrar1.Visible = True
        cmdImprimir.Enabled = False

    End Sub
    ''' <summary>
    ''' Returns the form to a blank state. Texts and Tags are emptied, code Tags such as those of
    ''' TextBox2, TextBox7, TextBox15, TextBox20 and TextBox26 are set back to 0, and the two
    ''' leading amount boxes get 0. Secondary fields and the cheque and debit panels are hidden, and
    ''' every detail table and its grid are rebuilt.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox2.Tag = 0
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox6.Tag = 0

        TextBox9.Text = ""
        TextBox30.Text = ""

        TextBox10.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = 0
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = 0
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TextBox3.Enabled = True
        TextBox6.Enabled = True
        TxtMoneda25.Enabled = True
        TxtMoneda26.Enabled = True
        TxtMoneda7.Text = ""
        TextBox50.Text = ""
        TextBox51.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda26.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label16.Text = ""
        TextBox25.Text = ""
        TextBox24.Text = ""
        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox3.Tag = ""
        TextBox4.Tag = ""
        TextBox5.Tag = ""
        TextBox6.Tag = ""
        TextBox9.Tag = ""
        TextBox50.Tag = ""
        TextBox51.Tag = ""


        Label22.Text = "Total "
        lblDiferencia.Text = "Vuelto "
        ' Drops any data bindings on the two amount boxes so they stop following an earlier data
        ' source.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label63.Visible = False
        Label64.Visible = False
        TextBox15.Text = ""
        TextBox15.Tag = 0
        TextBox16.Text = ""
        TextBox22.Text = ""
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox22.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        TextBox26.Text = ""
        TextBox26.Tag = 0
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox26.Visible = False
        TextBox27.Visible = False
        TextBox28.Visible = False
        TextBox29.Text = ""
        TextBox29.Visible = False
        TextBox17.Text = ""
        TextBox23.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox20.Tag = 0
        TxtMoneda9.Text = ""
        TxtMoneda11.Text = ""
        TextBox21.Text = ""
        TxtMoneda12.Text = ""

        TxtMoneda13.Text = ""
        TextBox21.Visible = False
        TextBox31.Visible = False
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        Label32.Visible = False

        credito = 0
        Label21.Visible = False
        Label31.Visible = False
        Label32.Visible = False
        Label33.Visible = False
        Panelcheque.Visible = False
        PanelDebitos.Visible = False
        PanelFP.Visible = True
        SimboloMonedaRecibo = ""
        CheckedListBox1.Enabled = True
        ' Unchecks the first two items and then checks item 0, so item 0 ends checked and item 1
        ' unchecked. The list must hold at least two items, or SetItemChecked throws
        ' ArgumentOutOfRangeException.
        CheckedListBox1.SetItemChecked(0, False)
        CheckedListBox1.SetItemChecked(1, False)
        CheckedListBox1.SetItemChecked(0, True)
        CheckedListBox1.SelectedIndex = 0
        TextBox12.Text = "1"
        ' Each detail table is recreated and its grid gets a fresh empty DataSet. Nuevo repeats
        ' this same sequence right after calling Limpiar.
        crearTablaFormaCobro()
        MakeStyleFormaCobro()
        myDataSet = New DataSet("detFormaCobro")
        dgformas.DataSource = myDataSet.tables("detFormaCobro")
        MakeTableFacturas()
        MakeStyleFacturas()
        myDataSet2 = New DataSet("detFactura")
        dgFacturas.DataSource = myDataSet2.tables("detFactura")
        MakeTablaCheque()
        MakeStyleCheque()
        myDataSet = New DataSet("detCheque")
        DgCheque.DataSource = myDataSet.tables("detCheque")
        MakeTablaTarjeta()
        MakeTablaNCredito()
        MakeTablaDefinido()
        LinkLabel1.Enabled = False
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and read-only flags, and gives the number and amount fields a larger
    ''' bold red style. It also creates the BILLETES table that Nuevo fills later through
    ''' MakeTableBilletes.
    ''' </summary>
    Public Sub Texto()
        dtBilletes = New DataTable("BILLETES")

        Label1.Text = "Sucursal*"
        Label2.Text = "Cliente*"
        Label3.Text = "Comprobante*"
        Label4.Text = "Número"
        Label59.Text = "Cotización"
        Label20.Text = "Moneda*"
        Label6.Text = "Importe"
        Label8.Text = "Fecha Movimiento"
        Label29.Text = "Fecha Proceso"
        Label13.Text = "Cobrador"
        Label15.Text = "Saldo"
        Label22.Text = "Total "
        Label50.Text = "Moneda"
        Label51.Text = "Tipo"
        Label52.Text = "Importe"
        Label53.Text = "Cotización"
        Label54.Text = "Cotización"
        Label59.Text = "Cotización"
        LinkLabel1.Text = "Desglose de Billetes"
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Label19.Text = "Tipo*"
        Label23.Text = "Factura Nº"
        Label24.Text = "Cuota Nº"
        Label25.Text = "Importe"
        Label26.Text = "Moneda"
        Label27.Text = "Cotización"
        Label28.Text = "Total Factura"
        label30.Text = "Total"
        Label14.Text = "Diferencia"

        Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
        CheckedListBox1.SelectionMode = SelectionMode.One
        CheckedListBox1.CheckOnClick = True
        TextBox8.ReadOnly = True
        TextBox22.ReadOnly = True
        TextBox23.ReadOnly = True
        TextBox24.ReadOnly = True
        TextBox25.ReadOnly = True
        TextBox27.ReadOnly = True
        TxtMoneda14.Visible = False
        TextBox32.Visible = False
        TextBox33.Visible = False
        Label4.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox5.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox5.ForeColor = System.Drawing.Color.IndianRed
        Label6.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda1.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda1.ForeColor = System.Drawing.Color.IndianRed

        ' Hooks Salir to the form's KeyPress. AddHandler adds a new registration on each call of
        ' Texto and does not replace an earlier one.
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)
    End Sub
    ''' <summary>
    ''' Applies one decimal count to the amount boxes listed here. Nuevo passes the value produced
    ''' by DecimalMoneda for the main currency.
    ''' </summary>
    Private Sub txtMonedaDecimal(ByVal cantDecimal As Integer)
        TxtMoneda1.TxtMonedaDecimales() = cantDecimal
        TxtMoneda3.TxtMonedaDecimales() = cantDecimal
        TxtMoneda4.TxtMonedaDecimales() = cantDecimal
        TxtMoneda5.TxtMonedaDecimales() = cantDecimal
        TxtMoneda6.TxtMonedaDecimales() = cantDecimal
        TxtMoneda7.TxtMonedaDecimales() = cantDecimal
        TxtMoneda8.TxtMonedaDecimales() = cantDecimal
        TxtMoneda10.TxtMonedaDecimales() = cantDecimal
        TxtMoneda1.TxtMonedaDecimales() = cantDecimal
        TxtMoneda25.TxtMonedaDecimales() = cantDecimal
        TxtMoneda26.TxtMonedaDecimales() = cantDecimal
        TxtMoneda9.TxtMonedaDecimales() = cantDecimal
        TxtMoneda11.TxtMonedaDecimales() = cantDecimal
        TxtMoneda12.TxtMonedaDecimales() = cantDecimal
        TxtMoneda13.TxtMonedaDecimales() = cantDecimal
        TxtMoneda14.TxtMonedaDecimales() = cantDecimal
        TxtMoneda15.TxtMonedaDecimales() = cantDecimal

    End Sub
    ''' <summary>
    ''' Character code 27 is Escape. While an edit is open, shown by cmdCancelar being enabled,
    ''' Escape cancels the edit; in browse mode it closes the form. Every other key is ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim teclaPresionada As Int16

        teclaPresionada = Asc(e.KeyChar)
        If teclaPresionada = 27 AndAlso Me.cmdCancelar.Enabled Then

            Call Cancelar()
        ElseIf teclaPresionada = 27 Then

            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Forces a repaint so OnPaintBackground stretches the gradient over the new client rectangle.
    ''' </summary>
    Private Sub CobroCliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' The annul button copies the delete button's visibility. Order matters here: Limpiar and
    ''' Texto build the tables and dtBilletes, and the main currency and its decimal count are set
    ''' before Nuevo uses them.
    ''' </summary>
    Private Sub CobroCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (cmdEliminar.Visible = True) Then
            cmdAnular.Visible = True
        Else
            cmdAnular.Visible = False
        End If


        Limpiar()
        Texto()
        codMonedaPrincipal = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)

        Call Nuevo()

    End Sub
    ''' <summary>
    ''' Runs the same setup as the Load handler but does not call Nuevo, so the form stays in the
    ''' state Limpiar leaves it in.
    ''' </summary>
    Public Sub iniciar()
        If (cmdEliminar.Visible = True) Then
            cmdAnular.Visible = True
        Else
            cmdAnular.Visible = False
        End If


        Limpiar()
        Texto()
        codMonedaPrincipal = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)
    End Sub

    ''' <summary>
    ''' Writes the current gradient colour names into the CobroClienteColor1 and CobroClienteColor2
    ''' entries and saves the file. The load and save are outside the Try, so a missing or malformed
    ''' ElriVo.xml throws out of the close.
    ''' </summary>
    Private Sub CobroCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Assembly1 As System.Reflection.Assembly
        Dim ruta As String
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()
        ruta = Assembly1.Location
        ruta = Path.GetDirectoryName(Assembly1.Location)
        Dim Info As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim Archivo_xml As New XmlDocument
        Archivo_xml.Load(Info.FullName)
        '------------------------------------------
        Dim Elemento_xml As XmlNode
        ' Only entries whose key already exists are overwritten. If a key is missing from the
        ' file, it is not added and that colour is not stored.
        For Each Elemento_xml In Archivo_xml.Item("configuration").Item("Usuario")

            If Elemento_xml.Name = "add" Then
                If Elemento_xml.Attributes.GetNamedItem("key").Value = "CobranzasColor1" Then
                    ' Color.Name gives the known name of a named colour, and Configuraciones turns
                    ' that name back into a colour with Color.FromName.
                    Elemento_xml.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If Elemento_xml.Attributes.GetNamedItem("key").Value = "CobranzasColor2" Then
                    Elemento_xml.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        Archivo_xml.Save(Info.FullName)
        Try
            If Me.cmdGrabar.Enabled = True Then
                If detFormaCobro.Rows.Count > 0 Then
                    For I As Integer = 0 To detFormaCobro.Rows.Count - 1

                    Next
                End If


            End If
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Binds Label12 to the description and TextBox6 to the number (Text) and code (Tag) of the
    ''' default currency. The bindings go through the DataSet member named Table, and the exchange
    ''' rates for that currency are loaded afterwards.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim valor As New DataSet
            valor = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first, because binding the same property a second time
            ' throws an ArgumentException.
            TextBox6.DataBindings.Clear()
            Label12.DataBindings.Clear()

            Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", valor, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", valor, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", valor, "Table.CODMONEDA"))
            MonedaCotizacionRecibo()

        Catch
        Finally
            ' Exceptions are swallowed, so the empty-number check in Finally is the only sign to
            ' the user that no default currency was found.
            If TextBox6.Text = "" Then Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches two pairs of buy and sell rates for the currency code in TextBox6.Tag on the date in
    ''' TextBox9, and binds them to the Tags of four option controls. It then checks both buy
    ''' options and copies those two rates into TxtMoneda25 and TxtMoneda26.
    ''' </summary>
    Private Sub MonedaCotizacionRecibo()
        Try

            Dim valor1 As New DataSet
            valor1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox9.Text)
            TxtMoneda25.DataBindings.Clear()
            TxtMoneda26.DataBindings.Clear()
            cot1compra.DataBindings.Clear()
            cot1venta.DataBindings.Clear()
            cot2compra.DataBindings.Clear()
            cot2venta.DataBindings.Clear()
            cot1compra.DataBindings.Add(New Binding("Tag", valor1, "Table.Cotizacion1Compra"))
            cot1venta.DataBindings.Add(New Binding("Tag", valor1, "Table.Cotizacion1Venta"))
            cot2compra.DataBindings.Add(New Binding("Tag", valor1, "Table.Cotizacion2Compra"))
            cot2venta.DataBindings.Add(New Binding("Tag", valor1, "Table.Cotizacion2Venta"))
            cot1compra.Checked = True
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            cot2compra.Checked = True
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Catch
        Finally
            ' A zero in any of the four rates triggers the warning naming the date. With late
            ' binding, a Tag that is still Nothing also compares equal to 0. Or evaluates all four
            ' comparisons.
            If cot1compra.Tag = 0 Or cot2compra.Tag = 0 Or cot1venta.Tag = 0 Or cot2venta.Tag = 0 Then Call Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Turns the DECIMALES value into a yes/no choice. A value of 0 gives 0 decimals, and any other
    ''' value gives the shared CANDECIMALESIMPORTE. For example, a currency stored with 2 and one
    ''' stored with 4 both get CANDECIMALESIMPORTE places.
    ''' </summary>
    Private Function DecimalMoneda(ByVal CODMONEDA As Long) As Long
        Dim longDecimal As Integer
        Dim decimalCodMoneda As Integer
        longDecimal = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(CODMONEDA), EmpCodigo)
        If longDecimal = 0 Then
            decimalCodMoneda = 0
        Else
            decimalCodMoneda = CANDECIMALESIMPORTE
        End If
        Return decimalCodMoneda
    End Function
    ''' <summary>
    ''' Each toolbar handler hands off straight to its record operation. The enabled flags set by
    ''' HabilitarBotones and DeshabilitarBotones decide which ones can be clicked.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Starts a new record. It clears the form, puts today's short date into both date fields,
    ''' rebuilds the bill table, switches to edit mode and fills the branch number and description
    ''' from SucCodigo.
    ''' </summary>
    Public Sub Nuevo()
        ' Every step sits inside a Try with an empty Catch. If any lookup throws, the remaining
        ' steps are skipped with no message, and the form is left partly prepared.
        Try
            Limpiar()
            crearTablaFormaCobro()
            MakeStyleFormaCobro()
            myDataSet = New DataSet("detFormaCobro")
            dgformas.DataSource = myDataSet.tables("detFormaCobro")
            MakeTableFacturas()
            MakeStyleFacturas()
            myDataSet2 = New DataSet("detFactura")
            dgFacturas.DataSource = myDataSet2.tables("detFactura")
            MakeTablaCheque()
            MakeStyleCheque()
            myDataSet = New DataSet("detCheque")
            DgCheque.DataSource = myDataSet.tables("detCheque")

            MakeTablaTarjeta()

            MakeTablaNCredito()
            MakeTablaDefinido()
            TextBox9.Text = Now.ToShortDateString
            TextBox30.Text = Now.ToShortDateString
            Call MakeTableBilletes()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar"

            ' The default currency and the decimal count are applied only while the currency
            ' number box is empty.
            If TextBox6.Text.Length = 0 Then
                Call MonedaPredeterminada()

                Call txtMonedaDecimal(candecimalMonedaPrincipal)
            End If
            ' Runs the currency Validated handler directly, so it receives Nothing for both sender
            ' and e.
            TextBox6_Validated(Nothing, Nothing)
            TextBox2.Tag = SucCodigo
            TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label9.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            ' The dates are written again here, after the currency and branch lookups have run.
            TextBox9.Text = Now.ToShortDateString
            TextBox30.Text = Now.ToShortDateString

            TextBox2.Focus()

        Catch

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode for the record already on screen without clearing it. The save caption
    ''' "Grabar Mod." sets an update apart from Nuevo's plain "Grabar".
    ''' </summary>
    Public Sub Modificar()
        Try

            TextBox2.Focus()
            DeshabilitarBotones()

            Me.cmdGrabar.Text = "&Grabar Mod."


        Catch

        Finally


        End Try
    End Sub
End Class
End Namespace
