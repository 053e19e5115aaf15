' Runs a Windows Forms screen that records cash-box income entries for the current box and
' company, and lets the user browse, search, create, modify and delete them. On load it fills a
' read-only grid of currency rates and then enters new-entry mode with a default concept, today's
' date, a default currency and that currency's rates. Browsing keeps a list of income codes in ds
' and moves a BindingContext position over it. Each move fetches the full record into DsMover and
' copies its values into the controls through bindings that are cleared right away. Saving,
' modifying and deleting are blocked or warned about when a cash closing exists for the date.
Imports System.IO
Imports WinPopup
Imports System.Data.SqlClient
Imports System.xml
Imports System.Reflection
Imports Funcion
Imports BD

Namespace Stock
Partial Public Class Ingresos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data access for this form's income records: the code list, single-record detail, receipts
    ''' text, and the insert, modify and delete calls.
    ''' </summary>
    Private sentIngresos As New SentIngresos.Ingresos()
    Private sentCaja As New SentCaja.Caja()
    ''' <summary>
    ''' Answers whether a cash closing exists for a date. Grabar and TextBox5_Validated use it to
    ''' reject or warn about the entry date.
    ''' </summary>
    Private SentCierreCaja As New SentCierreCaja.CierreCaja()
    Private sentFuncion As New Funcion.Funcion
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos reloads ds from the database. Grabar, Cancelar and
    ''' Eliminar set it back to True so browsing after a change sees fresh data.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of income codes for the current box and company, in a table named "Table". Navigation
    ''' moves Me.BindingContext(ds, "Table"), and CodIngreso stays bound to it.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Detail of the one income currently shown. AsignarDataBinds and AsignarDataBindsBuscar
    ''' replace it on every move and copy its columns into the controls.
    ''' </summary>
    Private DsMover As New DataSet
    ''' <summary>
    ''' Colour names read from ElriVo.xml in Configuraciones and written back unchanged in
    ''' Ingresos_Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Holds dtCotizacion for the rates grid. CargarCotizacion rebuilds both each time it runs.
    ''' </summary>
    Private myDataSet As DataSet
    Private dtCotizacion As DataTable
    ''' <summary>
    ''' Fecha and Moneda carry the current reader row's values from CargarCotizacion into
    ''' MakeDatasetCotizacion.
    ''' </summary>
    Private Fecha As String
    Private Moneda As String
    'COTIZACION
    Private Cotizacion As New TxtMoneda.TxtMoneda
    Private ImporteCuota As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Either 0 or Principal.CANDECIMALESIMPORTE, as chosen by DecimalMoneda, and applied to the
    ''' amount box TxtMoneda3.
    ''' </summary>
    Private canDecimalesImporteCuota As Integer
    ''' <summary>
    ''' Builds an empty rates table, blanks the fields, attaches the shared event handlers and loads
    ''' the colours. XmlDocument.Load throws if ElriVo.xml is missing, so the form cannot be created
    ''' without that file.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTableCotizacion()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Forces a full repaint on every resize rather than leaving only newly exposed areas to be
    ''' drawn.
    ''' </summary>
    Private Sub Ingresos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Finds the folder of the running assembly so the same ElriVo.xml read by Configuraciones is
    ''' the one updated.
    ''' </summary>
    Private Sub Ingresos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asb As Assembly
        Dim sFile As String
        Dim sPath As String
        Asb = System.Reflection.Assembly.GetExecutingAssembly()
        sFile = Asb.Location
        sPath = sFile
        sPath = System.IO.Path.GetDirectoryName(sFile)
        ' The colours are written back to ElriVo.xml beside the executing assembly. Only existing
        ' "add" nodes with keys IngresosColor1 and IngresosColor2 are updated, and no node is
        ' created.
        Dim finfo As New FileInfo(sPath + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        Dim nod As XmlNode
        ' With no resolver, loading the document does not fetch any external DTD or entity it
        ' references.
        doc.XmlResolver = Nothing
        doc.Load(finfo.FullName)
        ' Walks the children of the configuration/Usuario element. Each "add" child must carry
        ' both key and value attributes, because GetNamedItem returns Nothing for a missing
        ' attribute and .Value would then throw.
        For Each nod In doc("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "IngresosColor1" Then
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = "IngresosColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, keeping every node that was not changed.
        doc.Save(finfo.FullName)
    End Sub
    ''' <summary>
    ''' Releases the form's resources as soon as it has closed.
    ''' </summary>
    Private Sub Ingresos_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose(True)
    End Sub
    ''' <summary>
    ''' Texto must run first to set captions and attach the Escape handler. The rates grid is then
    ''' filled, and Nuevo leaves the form in new-entry mode, so it opens ready to type an entry
    ''' rather than browsing.
    ''' </summary>
    Private Sub Ingresos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        CargarCotizacion()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Mirrors the loop in Ingresos_Closing. Each matching key stores the colour name for saving
    ''' later and sets the corresponding corner colour from that name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Asb As Assembly
        Dim sFile As String
        Dim sPath As String
        Asb = System.Reflection.Assembly.GetExecutingAssembly()
        sFile = Asb.Location
        sPath = sFile
        sPath = System.IO.Path.GetDirectoryName(sFile)

        Dim finfo As New FileInfo(sPath + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        Dim nod As XmlNode
        doc.XmlResolver = Nothing
        doc.Load(finfo.FullName)
        For Each nod In doc("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "IngresosColor1" Then
                    Color1 = nod.Attributes.GetNamedItem("value").Value
                    TopLeftColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nod.Attributes.GetNamedItem("key").Value = "IngresosColor2" Then
                    Color2 = nod.Attributes.GetNamedItem("value").Value
                    BottomRightColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. With Escape, an edit in progress (Cancel enabled)
    ''' goes through the cancel confirmation, and otherwise the form closes.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If bytAscii = CLng(Keys.Escape) Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
#Region " Botones "
    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are enabled; save and cancel are
    ''' disabled. Other handlers read cmdGrabar.Enabled as the "editing" flag, so this pair must
    ''' stay exact opposites.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdModificar.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones. Nuevo and Modificar enter it; Grabar and
    ''' Cancelar leave it.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdModificar.Enabled = False
    End Sub
    ''' <summary>
    ''' Modificar passes False so the currency and both rates cannot change on an existing record;
    ''' Grabar and Cancelar restore True.
    ''' </summary>
    Public Sub HabilitarTextBox(ByVal estado As Boolean)
        TextBox6.Enabled = estado
        TxtMoneda1.Enabled = estado
        TxtMoneda2.Enabled = estado
    End Sub
#End Region
#Region " TRUCOS "
    ''' <summary>
    ''' A text of "0" is taken to mean "nothing to show", so the validation results in the
    ''' *_Validated handlers can be passed straight through. Any other text pops up as a self-hiding
    ''' notice.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Lazy reload. ds is replaced only when CargarDatos is True, and the current record is
    ''' rebound. The flag is then cleared, so later navigation reuses the same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentIngresos.DsRecorrerCodigo(Principal.NumCaja, Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Blanks only what the user sees. Bound controls would refill from their source, so callers
    ''' that need truly empty fields, such as Nuevo, call limpiarDatabinds first.
    ''' </summary>
    Public Sub Limpiar()
        CodIngreso.Text = ""
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox2.Text = ""
        'CONCEPTO
        Label17.Text = ""
        Label18.Text = ""
        Label8.Text = ""
        Label14.Text = ""
        Label20.Text = ""
        'RECIBOS
        Label19.Visible = False
        Label20.Visible = False
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
    End Sub
    ''' <summary>
    ''' Called once from Ingresos_Load. Calling it again would attach Salir a second time, and each
    ''' Escape would then be handled twice.
    ''' </summary>
    Public Sub Texto()
        CodIngreso.Visible = False
        dgCotizacion.BorderStyle = BorderStyle.None
        dgCotizacion.FlatMode = True
        dgCotizacion.ReadOnly = True
        Label1.Text = "Sucursal"
        Label2.Text = "Caja Nº"
        Label3.Text = "Cajero"
        Label7.Text = "Concepto*"
        Label11.Text = "Fecha"
        Label12.Text = "Moneda*"
        Label13.Text = "Cotización"
        Label15.Text = "Importe"
        Label16.Text = "Observación"
        Label9.Text = "Tipo*"
        Label10.Text = "Ingreso Nº"
        Label19.Text = "Recibos"
        Label1.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label1.ForeColor = Color.IndianRed
        Label2.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label2.ForeColor = Color.IndianRed
        Label3.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label3.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label4.ForeColor = Color.IndianRed
        Label5.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label5.ForeColor = Color.IndianRed
        Label6.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label6.ForeColor = Color.IndianRed
        Label15.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda3.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda3.ForeColor = Color.IndianRed
        ' This caption doubles as the save-mode flag: "&Grabar" means insert and "&GrabarMod."
        ' means modify. Grabar, Cancelar and Modificar compare against these exact strings.
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.Font = New Font("Microsoft Sans Serif", 2.0!, FontStyle.Bold)
        Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Selects the whole text before focusing, so the next keystroke replaces the wrong value
    ''' instead of appending to it.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef txt As System.Windows.Forms.TextBox)
        txt.SelectionStart = 0
        txt.SelectionLength = Len(txt.Text)
        txt.Focus()
    End Sub
    ''' <summary>
    ''' Builds a day/month/year string from the clock, with two-digit day and month and a four-digit
    ''' year. Day 5 of month 3 gives "05/03/" followed by the year. The result is independent of the
    ''' regional short-date pattern.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format$(Now, "dd")
        funFecha = funFecha & "/" & Format$(Now, "MM")
        funFecha = funFecha & "/" & Format$(Now, "yyyy")
    End Function
    ''' <summary>
    ''' Loads the buy rates for the currency code in TextBox6.Tag on the date in TextBox5. Adding a
    ''' binding pushes the first row's value into Text, and clearing it at once leaves that value as
    ''' plain, editable text not tied to the dataset.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim dtsCotizacion As DataSet
        Try
            dtsCotizacion = New DataSet
            ' CLng throws when the Tag is empty or not numeric. The Catch branch then blanks both
            ' rates, and Finally reports the missing rate.
            dtsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox6.Tag), TextBox5.Text)
            'Bind
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsCotizacion, "Table.Cotizacion1Compra"))
            Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsCotizacion, "Table.Cotizacion2Compra"))
            'Clear
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            'Decimales Cotizacion
            DecimalCotizacion()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            ' Runs on success and on failure alike. An empty first rate, whether because no row
            ' matched or because the lookup threw, always produces the "no rate for this date"
            ' notice.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Picks the company's preferred currency by PRIORIDAD and leaves its bindings in place, unlike
    ''' MonedaCotizacion. It then chains DecimalMoneda and MonedaCotizacion, so the date field must
    ''' already hold the entry date.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim dtsMonedaPredeterminada As DataSet
        Try
            dtsMonedaPredeterminada = New DataSet
            dtsMonedaPredeterminada = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", _
                    "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            'Clear
            Me.TextBox6.DataBindings.Clear()
            Me.Label18.DataBindings.Clear()
            'Bind
            Me.Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaPredeterminada, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaPredeterminada, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtsMonedaPredeterminada, "Table.CODMONEDA"))
            'Decimales
            DecimalMoneda()
            'Cotizacion
            MonedaCotizacion()
        Catch

        Finally
            ' Any exception is swallowed above. An empty currency number after the attempt is the
            ' only signal shown to the user.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the concept fields from the first row of the preferred TIPOEGRESO record. With no
    ''' rows, Rows(0) throws, the error is swallowed and the fields keep the blanks set by Limpiar.
    ''' </summary>
    Private Sub ConceptoPredeterminado()
        Dim dtsConcepto As DataTable
        Try
            dtsConcepto = New DataTable
            dtsConcepto = sentFuncion.Predeterminado("CODTIPOEGRESO", "NUMTIPOEGRESO", "DESTIPOEGRESO", _
                    "TIPOEGRESO", Principal.EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Mostramos los datos de la consulta en los controles
            Me.Label17.Text = dtsConcepto.Rows(0).Item("DESTIPOEGRESO")
            Me.TextBox1.Text = dtsConcepto.Rows(0).Item("NUMTIPOEGRESO")
            Me.TextBox1.Tag = dtsConcepto.Rows(0).Item("CODTIPOEGRESO")
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Example: a currency whose DECIMALES is 0 makes the amount whole-number only. A currency with
    ''' DECIMALES 2, or any other nonzero value, gets Principal.CANDECIMALESIMPORTE decimals, not
    ''' its own count.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim intDecimales As Integer
        intDecimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
        If intDecimales = 0 Then
            canDecimalesImporteCuota = 0
        Else
            canDecimalesImporteCuota = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda3.TxtMonedaDecimales = canDecimalesImporteCuota
    End Sub
    ''' <summary>
    ''' One company-wide switch sets the precision of both rate boxes and of the hidden Cotizacion
    ''' box, so grid rates and entry rates are formatted alike.
    ''' </summary>
    Private Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            Cotizacion.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Cotizacion.TxtMonedaDecimales = 0
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Reads every rate row for the company and turns each into one row of dtCotizacion. Finally
    ''' always closes the reader, styles the grid, binds it and puts the current cell on the last
    ''' row.
    ''' </summary>
    Private Sub CargarCotizacion()
        Dim myReader As SqlDataReader
        myDataSet = New DataSet
        myReader = sentIngresos.RecorrerCotizacion(CInt(Principal.EmpCodigo))
        'Decimales
        DecimalCotizacion()
        ' A fresh table and dataset on every call keep rows from an earlier load from piling up in
        ' the grid.
        MakeTableCotizacion()
        Try
            Do While myReader.Read
                Me.Moneda = myReader("DESMONEDA")
                Me.Fecha = myReader("FECHA")
                Me.Cotizacion.Text = myReader("FACTORCOBRO")
                ' Formats the raw factor with the decimals chosen above. The trimmed display text
                ' is what MakeDatasetCotizacion stores.
                Me.Cotizacion.TextoSQL(Me.Cotizacion.Text)
                Call MakeDatasetCotizacion()
            Loop
            Me.dgCotizacion.CaptionText = "Cotización de Monedas"
        Catch ex As Exception
            ' Any read error is shown in full, but the grid is still bound with whatever rows were
            ' added before the error.
            MsgBox(ex.ToString)
        Finally
            myReader.Close()
            MakeStyleCotizacion()
            Me.dgCotizacion.DataSource = myDataSet.Tables("dtCotizacion")
            ' With no rows this is -1. The VisibleRowCount test keeps that invalid cell from being
            ' set on an empty grid.
            Dim rowpos As Integer = Me.dtCotizacion.Rows.Count - 1
            Dim MyCell As New DataGridCell(rowpos, 0)
            If dgCotizacion.VisibleRowCount > 0 Then Me.dgCotizacion.CurrentCell = MyCell
        End Try
    End Sub
    ''' <summary>
    ''' Every column is String, so the grid shows rates exactly as formatted text, with no numeric
    ''' formatting of its own.
    ''' </summary>
    Private Sub MakeTableCotizacion()
        Me.dtCotizacion = New DataTable("dtCotizacion")
        dtCotizacion.Clear()
        Dim myDataColumn1 As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim myDataColumn2 As DataColumn = New DataColumn("Cotizacion", GetType(String))
        Dim myDataColumn3 As DataColumn = New DataColumn("Fecha", GetType(String))
        Me.dtCotizacion.Columns.Add(myDataColumn1)
        Me.dtCotizacion.Columns.Add(myDataColumn2)
        Me.dtCotizacion.Columns.Add(myDataColumn3)
    End Sub
    ''' <summary>
    ''' Adds the table to myDataSet only on the first row, because a DataTable can belong to just
    ''' one DataSet and adding it twice throws. Example: with 2 rows present, ct is 3 and the new
    ''' row is filled at index 2.
    ''' </summary>
    Private Sub MakeDatasetCotizacion()
        Dim myRow As DataRow
        Dim ct As Integer
        If Me.myDataSet.Tables.Contains("dtCotizacion") = False Then
            Me.myDataSet.Tables.Add(Me.dtCotizacion)
        End If
        ct = Me.dtCotizacion.Rows.Count + 1
        myRow = Me.dtCotizacion.NewRow()
        Me.dtCotizacion.Rows.Add(myRow)
        Me.dtCotizacion.Rows(ct - 1)("Moneda") = Moneda
        Me.dtCotizacion.Rows(ct - 1)("Cotizacion") = Me.Cotizacion.Text.Trim
        Me.dtCotizacion.Rows(ct - 1)("Fecha") = Fecha
    End Sub
    ''' <summary>
    ''' Builds the grid style on every load. MappingName must equal the table name "dtCotizacion" or
    ''' the grid ignores the style and shows raw columns.
    ''' </summary>
    Private Sub MakeStyleCotizacion()
        ' Crea un objeto DataGridTableStyle para la tabla dtCotizacion.
        Dim myTableStyle As New DataGridTableStyle()
        ' Establece la propiedad MappingName a dtCotizacion, creada con anterioridad.
        myTableStyle.MappingName = "dtCotizacion"
        myTableStyle.AlternatingBackColor = Color.LightGray
        ' Crea el objeto columna de estilos y los valores de propiedad de manera
        ' que la data tenga el formato adecuado cuando se muestra.
        Dim myTextCol As New DataGridTextBoxColumn()
        myTextCol.MappingName = "Moneda"
        myTextCol.HeaderText = "Moneda"
        myTextCol.Width = 300
        ' Añade esta columna estilo a la colección de estilos de la tabla.
        myTableStyle.GridColumnStyles.Add(myTextCol)

        ' Columna de la Fecha.
        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "Fecha"
        myTextCol.HeaderText = "Fecha"
        myTextCol.Width = 100
        ' Styles are added in the order Moneda, Fecha, Importe, which sets the display order
        ' whatever the table's column order is.
        myTableStyle.GridColumnStyles.Add(myTextCol)

        ' Columna de la Cotizacion, mostrada como Importe.
        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "Cotizacion"
        myTextCol.HeaderText = "Importe"
        myTextCol.Width = 100
        myTextCol.Alignment = HorizontalAlignment.Right
        ' Añade esta columna de estilos a la colección de estilos de la tabla.
        myTableStyle.GridColumnStyles.Add(myTextCol)

        Me.dgCotizacion.ReadOnly = True
        ' Limpia las colecciones existentes de estilos de tabla.
        Me.dgCotizacion.TableStyles.Clear()
        ' Añade el estilo de tabla al DataGrid.
        Me.dgCotizacion.TableStyles.Add(myTableStyle)
    End Sub
    ''' <summary>
    ''' Removes bindings but leaves the current texts in place, so values copied through a binding
    ''' survive. CodIngreso is left alone because navigation relies on its binding to ds.
    ''' </summary>
    Public Sub limpiarDatabinds()
        ' Clear the TextBox controls bindings.
        TextBox1.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        'Concepto
        Label17.DataBindings.Clear()
        Label18.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label14.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Shows the record at ds's current position. The CodIngreso binding yields that record's code,
    ''' the detail is fetched into DsMover, and each column is copied into its control by a binding
    ''' that limpiarDatabinds then removes, leaving the controls unbound.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        limpiarDatabinds()
        'AsignarDataBinds
        CodIngreso.DataBindings.Clear()
        ' This binding is kept after this method returns, so setting the BindingContext position
        ' in Primero, Siguiente and the others changes CodIngreso.Text to the row at that
        ' position.
        CodIngreso.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODINGRESO"))
        Me.DsMover.Dispose()
        DsMover.Clear()
        ' Val returns 0 for an empty code, so an empty list still makes a lookup, one that yields
        ' no detail row.
        DsMover = sentIngresos.DsRecorrerDescripcion(Val(CodIngreso.Text), Principal.EmpCodigo)
        Label14.Text = CodIngreso.Text
        'CONCEPTO
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODTIPOEGRESO"))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMTIPOEGRESO"))
        Me.Label17.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESTIPOEGRESO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODFORCOBRO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label8.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESFORCOBRO"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECINGRESO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMMONEDA"))
        Me.Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESMONEDA"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.COTIZACION2"))
        'Decimales
        DecimalMoneda()
        Me.TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.IMPORTE"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.OBSERVACION"))
        limpiarDatabinds()
        ' Reformats the copied raw values with the decimals now in force on each box.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        'RECIBOS
        Label20.Text = sentIngresos.DsRecorrerRecibos(Val(CodIngreso.Text))
        If Label20.Text = "" Then
            Label19.Visible = False
            Label20.Visible = False
        Else
            Label19.Visible = True
            Label20.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Same copy-then-unbind sequence as AsignarDataBinds, but keyed by a code chosen in Buscar
    ''' instead of by ds's position. ds and its position are left unchanged, so the next navigation
    ''' step starts from the browsed position, not from the searched record.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigoBuscado As Long)
        limpiarDatabinds()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentIngresos.DsRecorrerDescripcion(codigoBuscado, Principal.EmpCodigo)
        Label14.Text = CStr(codigoBuscado)
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECINGRESO"))
        'CONCEPTO
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODTIPOEGRESO"))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMTIPOEGRESO"))
        Me.Label17.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESTIPOEGRESO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODFORCOBRO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label8.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESFORCOBRO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMMONEDA"))
        Me.Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESMONEDA"))
        'Cotizacion
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.COTIZACION2"))
        'Decimales
        DecimalMoneda()
        Me.TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.IMPORTE"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.OBSERVACION"))
        limpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        'RECIBOS
        Label20.Text = sentIngresos.DsRecorrerRecibos(CLng(CodIngreso.Text))
        If Label20.Text = "" Then
            Label19.Visible = False
            Label20.Visible = False
        Else
            Label19.Visible = True
            Label20.Visible = True
        End If
    End Sub
#End Region
#Region "Botones"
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
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()

    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()

    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()

    End Sub
    ''' <summary>
    ''' Order matters. Edit mode is set first, because the validators check cmdGrabar.Enabled.
    ''' Bindings are cleared before blanking, and the date is filled before MonedaPredeterminada so
    ''' the rate lookup uses today.
    ''' </summary>
    Public Sub Nuevo()
        DeshabilitarBotones()
        limpiarDatabinds()
        Limpiar()
        ConceptoPredeterminado()
        TextBox5.Text = funFecha()
        MonedaPredeterminada()
        ' No Validated event fires for a date set in code, so the closing checks are run here
        ' directly.
        TextBox5_Validated(Nothing, Nothing)
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: concept, date, currency, both rates, type, amount. The first
    ''' failure shows a notice, focuses the field and leaves the record unsaved and the form still
    ''' in edit mode.
    ''' </summary>
    Public Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Concepto")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            TextBox5.Focus()
            Exit Sub
        Else
            ' The text is converted to a Date using the current culture and then compared with
            ' today's short-date text. Three outcomes follow: today requires no closing on that
            ' day, a future date is refused, and a past date requires no closing on or after it.
            Dim fechaIngreso As Date = TextBox5.Text
            If fechaIngreso = Now.ToShortDateString Then
                If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=", Principal.CodApertura) = True Then
                    Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                    ' Users whose level is 1 see the warning but may still save. Everyone else has
                    ' the date cleared and must enter another.
                    If Principal.UsuNivel <> 1 Then
                        TextBox5.Text = ""
                        TextBox5.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If fechaIngreso > Now.ToShortDateString Then
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    TextBox5.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                Else
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=", Principal.CodApertura) Then
                        If Principal.UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Text = ""
                            TextBox5.Focus()
                            Exit Sub
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")
                        End If
                    End If
                End If

            End If
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        ' Both rates must be present and not exactly "0". An empty box and a zero value get
        ' different notices.
        Select Case TxtMoneda1.Text
            Case "0"
                Mensaje("No existe una cotizacion para la fecha " & TextBox5.Text.Trim)
                SeleccionaTexto(TxtMoneda1)
                Exit Sub
            Case ""
                Mensaje("Ingrese una cotizacion")
                TxtMoneda1.Focus()
                Exit Sub
        End Select
        Select Case TxtMoneda2.Text
            Case "0"
                Mensaje("No existe una cotizacion para la fecha " & TextBox5.Text.Trim)
                SeleccionaTexto(TxtMoneda2)
                Exit Sub
            Case ""
                Mensaje("Ingrese una cotizacion")
                TxtMoneda2.Focus()
                Exit Sub
        End Select
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Tipo")
            TextBox2.Focus()
            Exit Sub
        End If
        'IMPORTE
        Select Case TxtMoneda3.Text
            Case "0"
                Mensaje("El importe debe ser mayor que 0")
                SeleccionaTexto(TxtMoneda3)
                Exit Sub
            Case ""
                Mensaje("Ingrese una importe")
                TxtMoneda3.Focus()
                Exit Sub
        End Select

        ' The caption set by Modificar decides between insert and modify. Only the insert also
        ' passes the opening code Principal.CodApertura.
        If Me.cmdGrabar.Text = "&Grabar" Then
            If sentIngresos.Insertar(CLng(TextBox1.Tag), TextBox5.Text, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, _
             TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, Principal.NumCaja, _
             Principal.SucCodigo, TextBox7.Text, _
             Principal.UsuCodigo, Principal.EmpCodigo, CLng(TextBox2.Tag), Principal.CodApertura) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
            End If
        End If
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            If sentIngresos.Modificar(Val(CodIngreso.Text), CLng(TextBox1.Tag), TextBox5.Text, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, _
              TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, Principal.NumCaja, _
              Principal.SucCodigo, TextBox7.Text, _
              Principal.UsuCodigo, Principal.EmpCodigo, CLng(TextBox2.Tag)) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
            End If
        End If
        ' After either outcome the form returns to browse mode, and the list is marked for reload.
        HabilitarBotones()
        HabilitarTextBox(True)
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify only the caption is reset. After an insert the list is reloaded and the
        ' last row is shown.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Nothing changes unless the user answers Yes. Focus is then returned to the New button in
    ''' every case.
    ''' </summary>
    Public Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + vbYesNo, "Ingresos") = vbYes Then
            Mensaje("Operación Cancelada")
            HabilitarBotones()
            HabilitarTextBox(True)
            Me.cmdNuevo.Focus()
            CargarDatos = True
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    Public Sub Eliminar()
        ' Reads the stored date of the record, not the one on screen, so a date edited on the form
        ' cannot slip past the closing check.
        Dim fechaMovimiento As String = sentFuncion.Descripcion_Tabla("FECINGRESO", "CAJAINGRESOS", "CODINGRESO", CodIngreso.Text, Principal.EmpCodigo)
        If sentCaja.ExisteCierre(Principal.NumCaja, Principal.EmpCodigo, fechaMovimiento, Principal.UsuNivel) = True Then
            Mensaje("Este Ingreso no puede ser eliminado por que ya fue cerrado!")
            Exit Sub
        Else
            ' A matching row in CAJAFACTURASCREDITO blocks deletion, except for level 1 users, who
            ' are only warned. The code is reduced to a whole number before being concatenated, so
            ' " 12 " becomes "12".
            If sentFuncion.Maximo("CODINGRESO", "CAJAFACTURASCREDITO WHERE CODINGRESO = " & CStr(CLng(Val(CodIngreso.Text)))) > 0 Then
                If Principal.UsuNivel = 1 Then
                    Mensaje("Este Ingreso pertenece a una Rendición de Cobro!")
                Else
                    Mensaje("Este Ingreso no puede ser eliminado por que pertenece a una Rendición de Cobro!")
                    Exit Sub
                End If
            End If
            ' A code of 0 means no record is shown, so nothing is deleted and no confirmation is
            ' asked.
            If Val(CodIngreso.Text) <> 0 Then
                Dim frmConfirmacion As New frmMensaje
                frmConfirmacion.lblMensaje.Text = "Esta seguro de eliminar este Ingreso?"
                frmConfirmacion.ShowDialog()
                If frmConfirmacion.DialogResult = DialogResult.Yes Then
                    ' On success the list is reloaded at once, so the form shows whichever row the
                    ' rebinding lands on.
                    If sentIngresos.Eliminar(CLng(Val(CodIngreso.Text)), CLng(TextBox1.Tag), TextBox5.Text, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, _
                      TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, Principal.NumCaja, _
                      Principal.SucCodigo, TextBox7.Text, _
                      Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensaje("Registro Eliminado")
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move reloads the list if needed, changes the position and rebinds. The binding manager
    ''' keeps Position within range, so Anterior on the first row and Siguiente on the last leave
    ''' the record unchanged.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
#End Region

    ''' <summary>
    ''' Detaches the grid by pointing it at an empty dataset before CargarCotizacion rebuilds and
    ''' rebinds the rates.
    ''' </summary>
    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Cargar Cotizacion
        Dim prueba As New DataSet
        dgCotizacion.DataSource = prueba
        CargarCotizacion()
        prueba.Dispose()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Resolves the typed concept number against TIPOEGRESO and shows any notice the check returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label17, "CODTIPOEGRESO", "TIPOEGRESO", "DESTIPOEGRESO", "NUMTIPOEGRESO", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label8, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "NUMFORCOBRO", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Does nothing in browse mode. In edit mode it rejects text that is not a date, then applies
    ''' the same three closing rules as Grabar. Unlike Grabar, it clears a rejected date but cannot
    ''' stop the user from leaving the field.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If TextBox5.Text.Trim <> "" Then
            If IsDate(TextBox5.Text.Trim) = False Then
                Mensaje("La fecha esta mal escrita")
                SeleccionaTexto(TextBox5)
                Exit Sub
            End If
        End If
        If TextBox5.Text.Trim <> "" Then
            'CIERRECAJA
            Dim fechaIngreso As Date = TextBox5.Text
            If fechaIngreso = Now.ToShortDateString Then
                If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=", Principal.CodApertura) = True Then
                    Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                    If Principal.UsuNivel <> 1 Then
                        TextBox5.Text = ""
                        TextBox5.Focus()
                    End If
                End If
            Else
                If fechaIngreso > Now.ToShortDateString Then
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    TextBox5.Text = ""
                    TextBox5.Focus()
                Else
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=", Principal.CodApertura) Then
                        If Principal.UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Text = ""
                            TextBox5.Focus()
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")
                        End If
                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' After the shared check, and only while editing, an empty currency falls back to the
    ''' preferred one. Otherwise the rates for the entered currency and date are fetched and the
    ''' amount precision is updated.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label18, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox6.Text.Trim = "" Then
            'Predeterminada
            MonedaPredeterminada()
        Else
            MonedaCotizacion()
            'Decimales
            DecimalMoneda()
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, "/", "*", backspace, Enter and space. When a digit is typed at length 2
    ''' or 5, a slash is appended first, so typing 0, 5, 0 yields "05/0". "*" replaces the text with
    ''' today's short date.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As String
        'CARACTERES PERMITIDOS PARA LA FECHA
        Numeros = "0123456789/*" & Chr(8) & Chr(13) & Chr(32)
        'SI NO ES UNO DE ESTOS CARACTERES LO ANULAMOS CON BYASCII = NOTHING
        If InStr(Numeros, Chr(bytAscii)) = 0 Then
            ' A Short set to Nothing becomes 0, which the last line then treats as "swallow this
            ' key".
            bytAscii = Nothing
        Else
            ' agregamos la barra separadora de la fecha
            If bytAscii >= 48 And bytAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
            If bytAscii = 13 Then TextBox6.Focus()
            If bytAscii = 42 Then
                TextBox5.Text = Now().ToShortDateString
                e.Handled = True
            End If
        End If
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Allows only the characters in Principal.StringCadena. Enter jumps to the concept box, and
    ''' "*" opens the currency lookup, which sets the number and description shown but not the Tag.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(bytAscii)) = 0 Then
            bytAscii = Nothing
        Else
            If bytAscii = 13 Then TextBox1.Focus()
            If bytAscii = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key from the lookup means nothing was chosen, so the fields keep their
                ' previous values.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox6.Text = CStr(MdBuscador.Campo_numero_tablas)
                    Label18.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter jumps from the first rate to the concept box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If bytAscii = 13 Then TextBox1.Focus()
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Concept box: filters keys like TextBox6. Its "*" lookup also stores the chosen key in Tag,
    ''' which Grabar converts with CLng.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(bytAscii)) = 0 Then
            bytAscii = Nothing
        Else
            If bytAscii = 13 Then TextBox2.Focus()
            If bytAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOEGRESO", "DESTIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO", "Buscar Concepto", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = CStr(MdBuscador.Campo_numero_tablas)
                    Label17.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Type box: the same pattern over TIPOFORMACOBRO. Enter moves to the amount, and the chosen
    ''' key goes into Tag for saving.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(bytAscii)) = 0 Then
            bytAscii = Nothing
        Else
            If bytAscii = 13 Then TxtMoneda3.Focus()
            If bytAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Tipo", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = CStr(MdBuscador.Campo_numero_tablas)
                    Label8.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If bytAscii = 13 Then TextBox7.Focus()
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter leaves the observation box for Save while editing, and for New while browsing.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim bytAscii As Short = CShort(Asc(e.KeyChar))
        If bytAscii = 13 Then
            If cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        End If
        If bytAscii = Nothing Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down keys cycle focus through date, currency, concept, type, amount and observation,
    ''' then wrap back to date. The first rate box joins the cycle only on its own keys.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox6.Focus()
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox5.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox7.Focus()
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            ' Marking the key handled keeps the observation box from also moving its caret with
            ' the arrow.
            e.Handled = True
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens the lookup over income records joined to concept, currency and payment type, limited
    ''' to TIPOINGRESO 1 and this box. It lists currency, the amount rounded to two places, the date
    ''' in day/month/year (style 103) and the type.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("CAJAINGRESOS C INNER JOIN TIPOEGRESO TE ON C.CODTIPOEGRESO = TE.CODTIPOEGRESO " + _
         "INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " + _
         "INNER JOIN TIPOFORMACOBRO F ON F.CODFORCOBRO = C.CODFORCOBRO", _
         "RTRIM(TE.DESTIPOEGRESO)", "C.CODINGRESO", "CAST(C.CODINGRESO AS VARCHAR(10))", "Buscar Ingreso", _
         "C.TIPOINGRESO = 1 AND C.NUMCAJA = " & CStr(Principal.NumCaja) & " AND C.CODEMPRESA = ", _
         "", "", "M.NUMMONEDA", "Moneda", _
         "CAST((ROUND(C.IMPORTE, 2)) AS VARCHAR(20))", "Importe", _
         "CONVERT(VARCHAR(10), C.FECINGRESO, 103)", "Fecha", "RTRIM(F.NUMFORCOBRO)", "Tipo", "")
        ' A nonzero key means a record was chosen. It is shown without moving the browse position.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            CodIngreso.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(CodIngreso.Text))
        End If
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ' A record whose concept and type are both "CHE" is refused for modification, and the form
        ' switches to a new entry instead.
        If TextBox1.Text = "CHE" And TextBox2.Text = "CHE" Then
            Mensaje("Este Ingreso no se puede modificar por que pertenece a un Egreso Automatico")
            Nuevo()
        Else
            Modificar()
        End If
    End Sub
    ''' <summary>
    ''' Refuses when the stored date has a closing or when the record is linked in
    ''' CAJAFACTURASCREDITO, with no level exemption here, unlike Eliminar. Otherwise it unbinds the
    ''' fields, enters edit mode, locks currency and rates and switches the save caption to modify
    ''' mode.
    ''' </summary>
    Public Sub Modificar()
        Dim fechaMovimiento As String = sentFuncion.Descripcion_Tabla("FECINGRESO", "CAJAINGRESOS", "CODINGRESO", CodIngreso.Text, Principal.EmpCodigo)
        Try
            If sentCaja.ExisteCierre(Principal.NumCaja, Principal.EmpCodigo, fechaMovimiento, Principal.UsuNivel) = True Then
                Mensaje("Este Ingreso no puede ser modificado por que ya fue cerrado!")
                Exit Sub
            Else
                If sentFuncion.Maximo("CODINGRESO", "CAJAFACTURASCREDITO WHERE CODINGRESO = " & CStr(CLng(Val(CodIngreso.Text)))) > 0 Then
                    Mensaje("Este Ingreso no puede ser modificado por que pertenece a una Rendición de Cobro!")
                    Exit Sub
                Else
                    limpiarDatabinds()
                    DeshabilitarBotones()
                    HabilitarTextBox(False)
                    Me.cmdGrabar.Text = "&GrabarMod."
                    TextBox1.Focus()
                End If
            End If
        Catch
            ' Any error during the checks, such as a code that cannot be converted, ends with this
            ' generic notice and the form left in browse mode.
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' These TextChanged handlers are empty, so typing triggers nothing until the Validated or
    ''' KeyPress handlers run.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
