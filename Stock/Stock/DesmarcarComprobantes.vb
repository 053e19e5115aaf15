' Lists sale vouchers filtered by client and date range and lets the user tick an "Autorizado" box
' on each before sending the whole table to sentVentas.ModificaEstado to update their state.
' Verificar first binds the default currency and its exchange rate for the Hasta date, then
' CargarGrilla reads each voucher and computes its total, the client's outstanding balance, credit
' limit, excess over that limit and first due date. Those values pass through module-level fields
' and the hidden TxtMoneda25–27 controls before MakeDataGenerar copies them into DtGenerar. Window
' state and gradient colors are read from ElriVo.xml at load and written back when the form
' closes.
Option Strict Off
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports MetroFramework
Imports MetroFramework.Forms
Imports Funcion.ComboEfectos
Imports SentVentas.Ventas
Imports SentSaldoCliente.SaldoCliente
Namespace stock
Partial Public Class DesmarcarComprobantes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Service objects reused by every query on the form; sentVentas both loads the vouchers and
    ''' saves their new state.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color names of the two gradient corners, filled by ColorChanged and saved into ElriVo.xml on
    ''' closing.
    ''' </summary>
    Dim color1, color2 As String
    Dim da As SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    ''' <summary>
    ''' Code picked in the lookup dialog by buscar_tabla; TextBox2_KeyPress reads it right after the
    ''' dialog closes.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim Vencimiento As String
    Dim dr As SqlDataReader
    Dim drcomp As SqlDataReader
    Dim codrubro As Long
    Dim codfamilia As Long
    Dim codlinea As Long
    Dim codcliente As Long
    Dim numcolor As String
    Dim col_codempresa As String
    Dim numtalle As String
    Dim tal_codempresa As String
    Dim destalle As String
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion and handed to CargarComprobantes; Limpiar empties it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' codmoneda is set by MonedaPredeterminada and must be set before SaldoCliente runs, since the
    ''' balance is computed in that currency.
    ''' </summary>
    Dim codiva, codmedida, codmoneda As Long
    ''' <summary>
    ''' The fields from here to TotalComprobante hold the voucher currently being read; CargarGrilla
    ''' overwrites them on each row and MakeDataGenerar copies them out.
    ''' </summary>
    Dim codVenta As Long
    Dim descomprobante As String
    Dim numventa As String
    Dim cliente As String
    Dim numcliente As String
    Dim fechaventa As String
    Dim TotalComprobante As String
    Dim diasvencimiento As Integer
    Dim NumeroCuotas As Integer
    ''' <summary>
    ''' Rows shown in DataGrid1 and later passed whole to ModificaEstado; MakeTableGenerar replaces
    ''' it with an empty table on every Limpiar and every CargarGrilla.
    ''' </summary>
    Dim DtGenerar As DataTable
    Dim dtprecio As DataTable
    ''' <summary>
    ''' Container for DtGenerar; the grid binds to its "DtGenerar" table, so swapping this object
    ''' for an empty one clears the grid.
    ''' </summary>
    Dim myDataSet = New System.Data.DataSet("myDataSet")
    Dim Codproducto As Long
    Dim codsucursal As Long
    Dim codtipocliente As Long
    Dim codprioridad As Long
    Dim PrecioVenta As String
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    ''' <summary>
    ''' totalsaldo is the client balance summed by SaldoCliente; saldo and limite copy it and the
    ''' credit limit for the current row, and diferencia is the excess derived from them.
    ''' </summary>
    Dim totalsaldo As Decimal
    Dim saldo As Decimal
    Dim limite As Decimal
    Dim diferencia As Decimal
    ''' <summary>
    ''' Initial value of each row's Autorizado checkbox; CargarGrilla sets it False before reading,
    ''' so every row starts unticked.
    ''' </summary>
    Dim autorizado As Boolean = True
    ''' <summary>
    ''' Decimal count for the current voucher's currency, set by DecimalMonedaCualquiera just before
    ''' the row is added.
    ''' </summary>
    Dim canDecimales As Integer
    Dim _colSelections As ArrayList
    Dim Linea As Decimal = -1
    ''' <summary>
    ''' Days from sale date to first due date, written by PrimerVencimiento and stored in the
    ''' DiasVencimiento column.
    ''' </summary>
    Dim frecuencia As Integer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Reads the "add" elements under configuration/Usuario in ElriVo.xml, which sits beside the
    ''' executing assembly: key Precios equal to "1" maximizes the form, any other value restores
    ''' it, and PreciosColor1/PreciosColor2 give the gradient corner colors by name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ens As Assembly = Assembly.GetExecutingAssembly()
        Dim dir As String = ens.Location
        Dim dirpad As String = dir
        dirpad = System.IO.Path.GetDirectoryName(dir)
        Dim file As New System.IO.FileInfo(dirpad + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        Dim oNode As XmlNode
        ' The file must contain a configuration element with a Usuario child; otherwise the
        ' indexer yields Nothing and the loop throws, and Load has no handler for it.
        For Each oNode In doc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Visits only the direct children of the given control, not controls nested inside containers,
    ''' hooking Escape-to-close on each and choosing font size and color by the exact runtime type
    ''' name. Each configured size gets 0.25 points added, so a TAMANO1 of 8 gives 8.25-point text.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ColorC As New Funcion.Funcion
        Dim TAMANO1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TAMANO2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TAMANO3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TAMANO4 As Single = CDbl(Principal.TAMANO4) + 0.25
        Dim c As Control
        For Each c In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            ' Matching uses GetType.Name, so a control whose class has any other name, even a
            ' subclass of TextBox, keeps its designer font and color.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or c.GetType.Name = "DataGrid" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each channel comes from the configured color through the Funcion helpers; CByte
                ' throws if a helper returns a value outside 0 to 255.
                c.ForeColor = Color.FromArgb(CByte(ColorC.ColorRed(Principal.CONCOLOR1)), CByte(ColorC.ColorGreen(Principal.CONCOLOR1)), CByte(ColorC.ColorBlue(Principal.CONCOLOR1)))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(ColorC.ColorRed(Principal.CONCOLOR2)), CByte(ColorC.ColorGreen(Principal.CONCOLOR2)), CByte(ColorC.ColorBlue(Principal.CONCOLOR2)))

            End If
            If c.GetType.Name = "CheckBox" Or c.GetType.Name = "CheckedListBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(ColorC.ColorRed(Principal.CONCOLOR4)), CByte(ColorC.ColorGreen(Principal.CONCOLOR4)), CByte(ColorC.ColorBlue(Principal.CONCOLOR4)))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(ColorC.ColorRed(Principal.CONCOLOR3)), CByte(ColorC.ColorGreen(Principal.CONCOLOR3)), CByte(ColorC.ColorBlue(Principal.CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repaints so the new gradient shows at once, and keeps the color names that the Closing
    ''' handler writes back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' Errors are swallowed because LinearGradientBrush throws on a zero-sized rectangle, as when
    ''' the form is minimized; the outer Finally still disposes any brush that was made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
    ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim gradientBrush As Brush = Nothing
        Try
            Try
                gradientBrush = New Drawing2D.LinearGradientBrush( _
                 Me.ClientRectangle, Me.TopLeftColor.Color, _
                 Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gradientBrush IsNot Nothing Then gradientBrush.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Keys.Escape has the same value as the ESC character code, so comparing the pressed
    ''' character's code closes the form on Escape from any hooked control.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Escape Then
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Idle state: only Verificar is available until a search has been run.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdVerificar.Enabled = True
        Me.cmdCancelar.Enabled = False
        Me.cmdGenerar.Enabled = False
    End Sub

    ''' <summary>
    ''' State after a search: Generar is enabled only when at least one voucher was loaded.
    ''' DtGenerar must already exist, which Limpiar and CargarGrilla ensure through
    ''' MakeTableGenerar.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdVerificar.Enabled = False
        Me.cmdCancelar.Enabled = True
        If DtGenerar.Rows.Count > 0 Then
            Me.cmdGenerar.Enabled = True
        Else
            Me.cmdGenerar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state; also called after Cancelar and after Generar
    ''' finishes.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox6.Text = ""
        Label19.Text = ""
        Call MakeTableGenerar()
        Call DGStyle2()
        ' This DataSet is named "DtGenerar" but holds no tables, so Tables("DtGenerar") returns
        ' Nothing and the grid is left unbound and empty.
        myDataSet = New DataSet("DtGenerar")
        DataGrid1.DataSource = myDataSet.tables("DtGenerar")
        TextBox6.Visible = False
        TxtMoneda1.Visible = False
        TextBox1.Visible = False
        TxtMoneda25.Visible = False
        TxtMoneda26.Visible = False
        TxtMoneda27.Visible = False
        ' Checking CheckBox1 fires its CheckedChanged handler, which sets TextBox1 to 1 and makes
        ' the client box read-only.
        CheckBox1.Checked = True
        TextBox2.ReadOnly = True
        condicion = ""
        ' Hasta defaults to today, so the first Verificar filters up to today and takes today's
        ' exchange rate.
        TextBox16.Text = Now.ToShortDateString
    End Sub

    Public Sub texto()
        Label1.Text = "Cliente"
        Label2.Text = "Desde"
        Label3.Text = "Hasta"
        Label5.Text = "Fecha de Comprobante "
        cmdVerificar.Text = "&Verificar"
        cmdCancelar.Text = "&Cancelar"
        cmdGenerar.Text = "&Actualiza Estado"
        Tool.SetToolTip(cmdVerificar, "Muestra la lista de comprobantes")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdGenerar, "Actualiza el estado de los comprobantes marcados")
        Label3.Visible = True
        TextBox2.Visible = True
    End Sub

    ''' <summary>
    ''' Styling and key hooks are applied before the fields are cleared and captions set;
    ''' Configuraciones then restores window state and colors from the XML file.
    ''' </summary>
    Private Sub DesmarcarComprobantes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        TextBox15.Focus()
    End Sub

    ''' <summary>
    ''' Writes the current maximized flag and the gradient color names back to the same "add" keys
    ''' Configuraciones reads, then saves over ElriVo.xml.
    ''' </summary>
    Private Sub DesmarcarComprobantes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ens As Assembly = Assembly.GetExecutingAssembly()
        Dim dir As String = ens.Location
        Dim dirpad As String = dir
        dirpad = System.IO.Path.GetDirectoryName(dir)
        Dim file As New System.IO.FileInfo(dirpad + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        Dim oNode As XmlNode
        For Each oNode In doc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    oNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    oNode.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        doc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient so it spans the new client size.
    ''' </summary>
    Private Sub DesmarcarComprobantes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerificar.Click
        Verificar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' The currency and rate must be loaded first because SaldoCliente uses codmoneda and
    ''' TxtMoneda1 for every row. Both helpers catch their own errors, so this handler mostly sees
    ''' failures of DeshabilitarBotones.
    ''' </summary>
    Public Sub Verificar()
        Try
            Call MonedaPredeterminada()
            CargarGrilla()
            DeshabilitarBotones()
            TextBox15.Focus()
        Catch ex As Exception
            Call Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Binds the first row of the default currency to TextBox6: NUMMONEDA as its text and CODMONEDA
    ''' as its Tag. Errors are swallowed, and the Finally warns when no currency text was bound.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            Call MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the sale exchange rate for the currency in TextBox6.Tag on the Hasta date and lets
    ''' TxtMoneda1 reformat it; an empty result only raises a warning, and SaldoCliente still gets
    ''' the empty text.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then Call Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
        End Try
    End Sub

    Public Sub Cancelar()
        Call HabilitarBotones()
        Call Limpiar()
        TextBox15.Focus()
    End Sub

    ''' <summary>
    ''' Widens the last visible column so the columns fill the grid. The loop sums the row header
    ''' and every visible column except the last: with a client width of 600, a header of 35 and
    ''' columns of 100 and 50 ahead of the last, the area is 596, the sum is 185, and the last
    ''' column becomes 411. IIf(False, ...) always yields 0, so no scrollbar width is subtracted.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)
        Dim Ancho As Integer = 0
        Dim dt As New DataTable
        dt = data_grid.DataSource

        Ancho = data_grid.VisibleColumnCount
        Dim WidthVScroll As Integer = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)
        Dim AreaAncho As Integer = data_grid.ClientSize.Width - WidthVScroll - 4
        Dim ancho_actual As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim i As Integer = 0
        Do While i < Ancho - 1
            ancho_actual = ancho_actual + data_grid.TableStyles("Table").GridColumnStyles(i).Width
            i = i + 1
        Loop
        If ancho_actual < AreaAncho Then
            data_grid.TableStyles("table").GridColumnStyles(Ancho - 1).Width = AreaAncho - ancho_actual
        End If
    End Sub

    ''' <summary>
    ''' Opens the Buscar dialog filled from a reader over the given table. Only an OK result updates
    ''' campo_clave_tablas; on cancel it keeps whatever code was chosen before.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmBuscar As New Buscar
        Dim sentFuncion As New Funcion.Funcion
        frmBuscar.Text = nombre_tabla
        With frmBuscar
            Dim drBuscar As SqlDataReader = sentFuncion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, campo_para_busqueda, nombre_tabla, Principal.EmpCodigo, 1)
            .Cargar_Datos(drBuscar)
        End With
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = frmBuscar.ResultadoBusqueda
            campo_clave_tablas = res.CodBuscar

        End If
        frmBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the result grid: builds the filter, reads each matching voucher, and for each one
    ''' computes the total, the client balance, the credit limit, the excess and the due schedule,
    ''' then appends a row. A fresh DataSet and table keep rows from an earlier search from being
    ''' carried over.
    ''' </summary>
    Public Sub CargarGrilla()
        myDataSet = New System.Data.DataSet
        MakeTableGenerar()
        saldo = 0
        LimiteCredito = 0
        autorizado = False
        ArmarCondicion()
        Try
            ' drcomp stays open for the whole loop and is closed in the inner Finally; if
            ' CargarComprobantes itself throws, only the outer handler runs.
            drcomp = sentVentas.CargarComprobantes(Principal.EmpCodigo, condicion)
            Try
                While drcomp.Read
                    codVenta = drcomp.Item("codventa")
                    descomprobante = drcomp.Item("descomprobante")
                    numventa = drcomp.Item("numventa")
                    cliente = drcomp.Item("nombrecliente")
                    numcliente = drcomp.Item("numcliente")
                    fechaventa = drcomp.Item("fechaventa")
                    diasvencimiento = drcomp.Item("diasvencimiento")
                    Dim totalComp As Decimal = 0
                    ' Per-row totals are reset here so a failed or empty balance query cannot
                    ' reuse the previous client's figures.
                    saldo = 0
                    totalsaldo = 0
                    limite = 0
                    'Calculamos el total del comprobante
                    Dim exenta As Decimal
                    Dim gravada10, iva As Decimal
                    Dim totaldescuento As Decimal
                    exenta = drcomp.Item("Totalexenta")
                    gravada10 = drcomp.Item("totalGravada")
                    iva = drcomp.Item("totaliva")
                    totaldescuento = drcomp.Item("totaldescuento")
                    ' Exempt plus taxed plus VAT minus discount: 100 + 1000 + 100 - 50 gives 1150.
                    totalComp = exenta + gravada10 + iva - totaldescuento
                    ' Stored as a string under Option Strict Off and converted back when
                    ' MakeDataGenerar puts it into the Decimal TotalFactura column.
                    TotalComprobante = totalComp
                    'Genero el total de saldo (facturas anteriores sin pagos hechos) para un cliente
                    SaldoCliente(drcomp.Item("codcliente"))
                    saldo = totalsaldo
                    'Obtenemos el limite de credito del cliente
                    LimiteCredito = Val(sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", numcliente, Principal.EmpCodigo))
                    limite = LimiteCredito
                    'Calculamos si ha superado su limite de credito
                    diferencia = (totalComp) - (limite - totalsaldo)
                    ' The limit and excess go through the hidden TxtMoneda controls so TextoSQL
                    ' formats them; MakeDataGenerar then copies the formatted text into the row.
                    TxtMoneda26.DataBindings.Clear()
                    TxtMoneda26.Text = limite
                    TxtMoneda26.TextoSQL(TxtMoneda26.Text)
                    TxtMoneda27.DataBindings.Clear()
                    TxtMoneda27.Text = diferencia
                    TxtMoneda27.TextoSQL(TxtMoneda27.Text)
                    ' Due date and installment count are cleared before PrimerVencimiento
                    ' recomputes them from diasvencimiento and fechaventa.
                    Vencimiento = ""
                    NumeroCuotas = 0
                    PrimerVencimiento()
                    Call MakeDataGenerar()
                End While
                ' Styles are applied after the loop, once the table holds every row.
                Call DGStyle2()

                DataGrid1.DataSource = myDataSet.Tables("DtGenerar")
                If DtGenerar.Rows.Count = 0 Then Call Mensaje("No existen registros con estos parámetros")
            Catch ex As SqlException
                MsgBox("Error" & vbCrLf & ex.Message)
            Finally
                drcomp.Close()
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Splits the credit term into installments: a term up to 30 days is one installment due after
    ''' that many days, a larger multiple of 30 becomes monthly installments, and anything else is
    ''' one installment. For example 15 gives frequency 15 and 1 installment, 60 gives 30 and 2, 45
    ''' gives 45 and 1. The first due date is the sale date plus the frequency, held as text.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        Dim dias As Decimal
        dias = 0
        If diasvencimiento <= 30 Then
            frecuencia = diasvencimiento
            dias = 1
        Else
            dias = diasvencimiento / 30
            If Int(dias) = dias Then
                frecuencia = 30
                dias = Int(dias)
            Else
                frecuencia = diasvencimiento
                dias = 1
            End If
        End If
        NumeroCuotas = dias
        ' fechaventa is converted to a Date with the current culture, so it must be in a format
        ' that culture accepts.
        Vencimiento = CType(fechaventa, Date).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Builds conditions that begin with AND so they can be appended to the query's WHERE. The
    ''' client filter is used whenever TextBox2 has text and a nonzero Tag, whatever the state of
    ''' CheckBox1; each date is quoted with its single quotes doubled, and either bound may be left
    ''' empty to leave that side open.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox2.Tag <> 0 And TextBox2.Text.Trim.Length <> 0 Then condicion = condicion + " AND V.CODCLIENTE = " & TextBox2.Tag & ""
        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then condicion = condicion + "AND V.FECHAVENTA >= '" + TextBox15.Text.Trim.Replace("'", "''") + "' AND V.FECHAVENTA <= '" + TextBox16.Text.Trim.Replace("'", "''") + "' "
        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then condicion = condicion + "AND V.FECHAVENTA >= '" + TextBox15.Text.Trim.Replace("'", "''") + "' "
        If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then condicion = condicion + "AND V.FECHAVENTA <= '" + TextBox16.Text.Trim.Replace("'", "''") + "' "
    End Sub

    ''' <summary>
    ''' Sends the whole table, including the Autorizado flags edited in the grid, and resets the
    ''' form whether or not the update succeeded.
    ''' </summary>
    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        If sentVentas.ModificaEstado(DtGenerar, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
            Call Mensaje("Este proceso culminó satisfactoriamente")
        Else
            Call Mensaje("Este proceso no concluyó, VERIFIQUE !!!")
        End If
        Call HabilitarBotones()
        Call Limpiar()
        TextBox15.Focus()
    End Sub

    ''' <summary>
    ''' Amounts for display are string columns because they receive already formatted text;
    ''' codventa, TotalFactura, the due-date fields and CantDecimales carry the raw values.
    ''' </summary>
    Private Sub MakeTableGenerar()
        DtGenerar = New DataTable("DtGenerar")
        Dim Col_descomprobante As DataColumn = New DataColumn("descomprobante", Type.GetType("System.String"))
        Dim Col_numventa As DataColumn = New DataColumn("numventa", Type.GetType("System.String"))
        Dim Col_numcliente As DataColumn = New DataColumn("numcliente", Type.GetType("System.String"))
        Dim Col_cliente As DataColumn = New DataColumn("cliente", Type.GetType("System.String"))
        Dim Col_fechaventa As DataColumn = New DataColumn("fechaventa", Type.GetType("System.String"))
        Dim Col_saldo As DataColumn = New DataColumn("saldo", Type.GetType("System.String"))
        Dim Col_limite As DataColumn = New DataColumn("limite", Type.GetType("System.String"))
        Dim Col_diferencia As DataColumn = New DataColumn("diferencia", Type.GetType("System.String"))
        Dim Col_codventa As DataColumn = New DataColumn("codventa", Type.GetType("System.Int64"))
        Dim Col_autorizado As DataColumn = New DataColumn("autorizado", Type.GetType("System.Boolean"))
        Dim Col_total As DataColumn = New DataColumn("TotalFactura", Type.GetType("System.Decimal"))
        Dim Col_diasvencimiento As DataColumn = New DataColumn("DiasVencimiento", Type.GetType("System.Int64"))
        Dim Col_numeroCuotas As DataColumn = New DataColumn("NumeroCuotas", Type.GetType("System.Int64"))
        Dim Col_primerVenci As DataColumn = New DataColumn("PrimerVencimiento", Type.GetType("System.String"))
        Dim Col_decimalesMoneda As DataColumn = New DataColumn("CantDecimales", Type.GetType("System.Int16"))

        DtGenerar.Columns.Add(Col_descomprobante)
        DtGenerar.Columns.Add(Col_numventa)
        DtGenerar.Columns.Add(Col_numcliente)
        DtGenerar.Columns.Add(Col_cliente)
        DtGenerar.Columns.Add(Col_fechaventa)
        DtGenerar.Columns.Add(Col_saldo)
        DtGenerar.Columns.Add(Col_limite)
        DtGenerar.Columns.Add(Col_diferencia)
        DtGenerar.Columns.Add(Col_codventa)
        DtGenerar.Columns.Add(Col_autorizado)
        DtGenerar.Columns.Add(Col_total)
        DtGenerar.Columns.Add(Col_diasvencimiento)
        DtGenerar.Columns.Add(Col_numeroCuotas)
        DtGenerar.Columns.Add(Col_primerVenci)
        DtGenerar.Columns.Add(Col_decimalesMoneda)
    End Sub

    ''' <summary>
    ''' Adds DtGenerar to the DataSet on the first row only, then appends a row and fills it from
    ''' the module fields. fila - 1 is the index of the row just added: with 3 rows already present
    ''' fila is 4 and index 3 is written.
    ''' </summary>
    Private Sub MakeDataGenerar()
        If myDataSet.Tables.Contains("DtGenerar") = False Then
            myDataSet.Tables.Add(DtGenerar)
        End If
        ' Sets canDecimales from this sale's currency before the row is filled.
        DecimalMonedaCualquiera(codVenta)
        Dim fila As Integer = DtGenerar.Rows.Count + 1
        Dim nuevaFila As DataRow = DtGenerar.NewRow
        DtGenerar.Rows.Add(nuevaFila)

        DtGenerar.Rows(fila - 1).Item("descomprobante") = descomprobante
        DtGenerar.Rows(fila - 1).Item("numventa") = numventa
        DtGenerar.Rows(fila - 1).Item("cliente") = cliente
        DtGenerar.Rows(fila - 1).Item("numcliente") = numcliente
        DtGenerar.Rows(fila - 1).Item("fechaventa") = fechaventa
        DtGenerar.Rows(fila - 1).Item("TotalFactura") = TotalComprobante
        DtGenerar.Rows(fila - 1).Item("DiasVencimiento") = frecuencia
        DtGenerar.Rows(fila - 1).Item("PrimerVencimiento") = Vencimiento
        DtGenerar.Rows(fila - 1).Item("NumeroCuotas") = NumeroCuotas
        DtGenerar.Rows(fila - 1).Item("saldo") = TxtMoneda25.Text
        DtGenerar.Rows(fila - 1).Item("limite") = TxtMoneda26.Text
        DtGenerar.Rows(fila - 1).Item("diferencia") = TxtMoneda27.Text
        DtGenerar.Rows(fila - 1).Item("codventa") = codVenta
        DtGenerar.Rows(fila - 1).Item("autorizado") = autorizado
        DtGenerar.Rows(fila - 1).Item("CantDecimales") = canDecimales
    End Sub

    ''' <summary>
    ''' Only the nine styled columns appear in the grid; codventa, TotalFactura and the due-date
    ''' columns stay in the table but are hidden. The Autorizado checkbox is the only editable cell.
    ''' </summary>
    Private Sub DGStyle2()
        Dim ts2 As New DataGridTableStyle
        ts2.MappingName = "DtGenerar"
        ts2.AlternatingBackColor = Color.LightGray


        Dim tb0 As New DataGridTextBoxColumn
        tb0.MappingName = "descomprobante"
        tb0.HeaderText = "Comprobante"
        tb0.Width = 100
        tb0.ReadOnly = True
        ts2.GridColumnStyles.Add(tb0)

        Dim tb1 As New DataGridTextBoxColumn
        tb1.MappingName = "numventa"
        tb1.HeaderText = "Número"
        tb1.Width = 50
        tb1.ReadOnly = True
        ts2.GridColumnStyles.Add(tb1)

        Dim tb2 As New DataGridTextBoxColumn
        tb2.MappingName = "numcliente"
        tb2.HeaderText = "Código"
        tb2.Width = 80
        tb2.ReadOnly = True
        ts2.GridColumnStyles.Add(tb2)

        Dim tb3 As New DataGridTextBoxColumn
        tb3.MappingName = "cliente"
        tb3.HeaderText = "Cliente"
        tb3.Width = 100
        tb3.ReadOnly = True
        ts2.GridColumnStyles.Add(tb3)

        Dim tb4 As New DataGridTextBoxColumn
        tb4.MappingName = "fechaventa"
        tb4.HeaderText = "Fecha"
        tb4.Width = 75
        tb4.ReadOnly = True
        ts2.GridColumnStyles.Add(tb4)

        Dim tb5 As New DataGridTextBoxColumn
        tb5.MappingName = "saldo"
        tb5.HeaderText = "Saldo"
        tb5.Width = 80
        tb5.ReadOnly = True
        ts2.GridColumnStyles.Add(tb5)

        Dim tb6 As New DataGridTextBoxColumn
        tb6.MappingName = "limite"
        tb6.HeaderText = "Límite Créd."
        tb6.Width = 80
        tb6.ReadOnly = True
        ts2.GridColumnStyles.Add(tb6)

        Dim tb7 As New DataGridTextBoxColumn
        tb7.MappingName = "diferencia"
        tb7.HeaderText = "Monto Exc."
        tb7.Width = 80
        tb7.ReadOnly = True
        ts2.GridColumnStyles.Add(tb7)

        'Script para Checkbox
        Dim dbc1 As New DataGridBoolColumn
        dbc1.MappingName = "Autorizado"
        dbc1.HeaderText = "Autorizado"
        dbc1.Width = 35
        dbc1.ReadOnly = False
        ts2.GridColumnStyles.Add(dbc1)

        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(ts2)
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    ''' <summary>
    ''' Builds today's date as day/month/year with two-digit day and month.
    ''' </summary>
    Private Function funFecha() As String
        Dim fec As String
        fec = Format(Now, "dd")
        fec = fec & "/" & Format(Now, "MM")
        fec = fec & "/" & Format(Now, "yyyy")
        Return fec
    End Function

    ''' <summary>
    ''' Enter moves to the Hasta box; character code 42 fills today's date and is swallowed; a null
    ''' character is discarded.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox16.Focus()
        End If
        If key = 42 Then
            TextBox15.Text = funFecha()
            Call Mensaje("Fecha de hoy cargada como fecha Desde")
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keys as the Desde box: Enter moves to Verificar and code 42 loads today's date as
    ''' Hasta.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            cmdVerificar.Focus()
        End If
        If key = 42 Then
            TextBox16.Text = funFecha()
            Call Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Turns the typed client number into its code in Tag, where 0 means not found; ArmarCondicion
    ''' skips the client filter when the Tag is 0. A found client's full name is shown in Label19.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length > 0 Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
            If TextBox2.Tag = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox2.Focus()
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Code 42 opens the client lookup and binds the chosen client's number into the box. If the
    ''' dialog is cancelled, the previously chosen code is used; if none was chosen, Val yields 0.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            cmdVerificar.Focus()
        End If
        If key = 42 Then
            Dim dss As New DataSet
            Call buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            TextBox2.DataBindings.Clear()
            dss.Dispose()
            dss.Clear()
            dss = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dss, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                cmdVerificar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checked means all clients: the number box becomes read-only. TextBox1 mirrors the flag as 1
    ''' or 0, and its TextChanged handler sets it back; the loop stops because assigning an
    ''' unchanged Checked or Text value raises no further event.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox1.Text = 1
            TextBox2.ReadOnly = True
            TextBox15.Focus()
        Else
            TextBox1.Text = 0
            TextBox2.ReadOnly = False
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Val(TextBox1.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sums saldocliente over every row the query returns for this client, in the current currency
    ''' at the TxtMoneda1 rate up to the Hasta date; no rows leaves 0. The formatted sum in
    ''' TxtMoneda25 is what MakeDataGenerar stores as the row's balance.
    ''' </summary>
    Private Sub SaldoCliente(ByVal codcliente As Long)
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoCliente(codcliente, Principal.EmpCodigo, codmoneda, TxtMoneda1.Text, TextBox16.Text)
        While dr.Read
            totalsaldo += dr.Item("saldocliente")
        End While
        dr.Close()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Shows a message by setting WinPopup1's title and text along with its auto-show, auto-hide
    ''' and WinPopupGosth options at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DataGrid1.Navigate
    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
    End Sub

    ''' <summary>
    ''' Rewrites the text through a Date conversion so it takes the culture's date format, and warns
    ''' when Desde is later than Hasta. Unparsable text gives a message and focus returns to the
    ''' box.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CType(TextBox15.Text, Date)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CType(TextBox16.Text, Date) < CType(TextBox15.Text, Date) Then
                        Call Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Desde check: normalizes the Hasta date and warns when it falls before Desde.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CType(TextBox16.Text, Date)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CType(TextBox15.Text, Date) > CType(TextBox16.Text, Date) Then
                        Call Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Looks up the currency of the given sale and its DECIMALES value: 0 keeps 0 decimals, and any
    ''' other value takes the global Principal.CANDECIMALESIMPORTE rather than the currency's own
    ''' count.
    ''' </summary>
    Private Sub DecimalMonedaCualquiera(ByVal Venta As Long)
        Dim decimales As Integer
        Dim codMonedaVenta As Long = sentVentas.DevuelveMoneda(Venta)
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", codMonedaVenta, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
End Class
End Namespace
