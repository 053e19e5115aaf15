' Maintains per-vendor goal records: four QPV values, four importe values and a from/to date range
' for each record. The constructor loads the gradient colours from the XML settings file, and Load
' builds the working tables before VerificarDatos fetches the vendor code list once. Navigation
' moves the binding position over that list, and AsignarDataBinds then copies the current vendor
' into TextBox1.Tag and reloads the goals grid. Clicking a grid row copies its values into the
' edit boxes and sets modificar. GrabarPrecio then updates or inserts, depending on whether a
' record with the same vendor and dates exists.
Imports System.IO
Imports System.ComponentModel
Imports System.Xml
Imports LaMarvin.Windows.Forms.ColorPicker
Imports ClassLibrary2
Imports WinPopup
Imports CrystalDecisions
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class MantenimientoMetasVendedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer initialisation must come first, since Limpiar and Configuraciones touch controls
    ''' that InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregado por el control pop up
        Principal.AsignarEventos(Me)
        ' Limpiar resets modificar to 0, so the form opens in new-entry mode before any colours or
        ' data are loaded.
        Limpiar()
        ' Configuraciones has no error handling, so a missing settings file or element throws out
        ' of this constructor.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Single data-access object used for every query and write on this form: vendor list,
    ''' descriptions, goal grid, existence check, insert, update and delete.
    ''' </summary>
    Private SentMantenimientoCosto As New SentMantenimientoMetasVendedor
    ''' <summary>
    ''' While True, the next VerificarDatos call refetches dtCodigo. It starts True so the first
    ''' Load fetches, VerificarDatos clears it, and Cancelar sets it again to force a refresh.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes these two values back into the
    ''' settings file.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private TEXT_ANTERIOR As String, TEXT_ACTUAL As String
    Private anterior_prioridad As String
    Private actual_prioridad As String
    ''' <summary>
    ''' Vendor code list for the company. Its binding position is the record cursor that Primero,
    ''' Anterior, Siguiente and Ultimo move. It is created in texto, which must run before
    ''' VerificarDatos clears its rows.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As New DataTable
    ''' <summary>
    ''' Goal rows shown in dGPrecio. A DataGrid applies a table style only when MappingName matches
    ''' the bound table's TableName, so DGStyle's "RESULTADO" style needs the table returned by
    ''' CargarCosto to carry that name.
    ''' </summary>
    Private dt As DataTable
    Private condicion_guardar As Boolean
    Private estado_generacion As Integer
    Private canDecimales As Integer
    Private listabase As String
    Private porcentaje As String
    Private redondeo As String
    ''' <summary>
    ''' 0 means the edit boxes hold a new entry; 1 means they were filled from a clicked grid row.
    ''' TextBox1_Validated uses this to choose between full validation and just restoring the vendor
    ''' number.
    ''' </summary>
    Private modificar As Integer = 0

    ''' <summary>
    ''' Refresh repaints the form, so OnPaintBackground redraws the gradient with the new colours at
    ''' once. The names are stored for _Closing to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any drawing error is swallowed so painting never throws, and the brush is disposed in
    ''' Finally either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid table style and repaints. Errors from DGStyle are ignored so a resize
    ''' cannot fail.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.DGStyle()

        Catch ex As Exception

        End Try
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It walks the children of
    ''' configuration/Usuario and, for each "add" element whose key is this form's Name plus
    ''' "Color1" or "Color2", applies its value as a named colour. If configuration or Usuario is
    ''' absent, the indexer returns Nothing and the loop throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly
        Dim Ubicacion As String
        Dim Nombre As String
        assem = System.Reflection.Assembly.GetExecutingAssembly()
        Ubicacion = assem.Location
        Nombre = Ubicacion
        Nombre = System.IO.Path.GetDirectoryName(Ubicacion)
        Dim fileXML As New System.IO.FileInfo(Nombre & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' it loads.
        xmlDoc.XmlResolver = Nothing
        Dim xn As System.Xml.XmlNode
        xmlDoc.Load(fileXML.FullName)
        For Each xn In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                'Color 1
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'Color 2
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it finds the same two "add" entries by key and overwrites their
    ''' value attributes with color1 and color2, then saves the file in place. Entries whose key
    ''' does not match are left untouched, and nothing is added if a key is missing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim assem As System.Reflection.Assembly
        Dim Ubicacion As String
        Dim Nombre As String
        assem = System.Reflection.Assembly.GetExecutingAssembly()
        Ubicacion = assem.Location
        Nombre = Ubicacion
        Nombre = System.IO.Path.GetDirectoryName(Ubicacion)
        Dim fileXML As New System.IO.FileInfo(Nombre & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Dim xn As System.Xml.XmlNode
        xmlDoc.Load(fileXML.FullName)
        For Each xn In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                'Color 1
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xn.Attributes.GetNamedItem("value").Value = color1
                End If
                'Color 2
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlDoc.Save(fileXML.FullName)
    End Sub

    ''' <summary>
    ''' KeyPress handler attached in texto. Character code 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Fetches the vendor codes only when CargarDatos is set, so repeated navigation reuses the
    ''' loaded list. It then binds the first screen from the current position and clears the flag.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' Rows.Clear runs on the existing instance before the new table replaces it, so
            ' dtCodigo must already exist, which texto ensures.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMantenimientoCosto.DsRecorrerCodigo(Principal.EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the header fields and the grid and returns to new-entry mode (modificar = 0). Fecha2
    ''' defaults to today after the reset.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TxtMoneda1.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        modificar = 0
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Today
        ' Unbinding the data source and dropping the table styles leaves the grid empty until
        ' CargarGrilla binds again.
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()

    End Sub
    ''' <summary>
    ''' Creates the three working tables and sets captions, tooltips, fonts and decimal counts. It
    ''' also attaches Salir to the form's KeyPress event. It must run before VerificarDatos, because
    ''' dtCodigo is first created here.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        Me.Label1.Text = "Vendedor*"
        Me.Label4.Text = "Objetivo QPV"
        Me.Label6.Text = "Plus por Objetivo Importe 100%"
        Me.Label10.Text = "Objetivo Importe"
        Me.Label5.Text = "Desde fecha"
        Me.Label3.Text = "Hasta fecha"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdbuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterio"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
        Me.Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool.SetToolTip(Me.cmdbuscar, "Busca registros")
        Me.dGPrecio.CaptionText = "Costos"
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' The quantity-decimal setting is applied to TxtMoneda1, TxtMoneda7 and TxtMoneda8.
        ' CargarGrilla rounds the grid with the importe-decimal setting instead.
        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda7.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha2.Text = Today
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Same start-up sequence as MantenimientoCosto_Load: texto first, so the tables exist before
    ''' VerificarDatos uses dtCodigo.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs)
        texto()
        Call HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Enters a blank state with navigation disabled and focus on the search button. Any error is
    ''' reported by a fixed message rather than raised.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
            'Acciones que se ejecutan siempre
        End Try
    End Sub

    ''' <summary>
    ''' Restores editing and buttons, then sets CargarDatos before VerificarDatos so the vendor list
    ''' is refetched rather than reused.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' The currency manager for dtCodigo holds the record cursor. Setting Position clamps to
    ''' 0..Count-1, so Anterior at the first row or Siguiente at the last leaves the cursor where it
    ''' is. For example, with 5 rows at position 4, Siguiente asks for 5 and stays at 4.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last index: 5 vendors give position 4.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the vendor lookup over VENDEDOR (description, key and number columns plus dialog
    ''' title). A nonzero Campo_clave_tablas afterwards means a vendor was chosen; its key goes into
    ''' Tag, and the grid is loaded for it.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TxtMoneda4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adding a binding copies the current dtCodigo row's CODVENDEDOR into TextBox1.Tag. Val(Tag)
    ''' then selects the description row, and the text bindings copy its values into TextBox1 and
    ''' Label2. Clearing the bindings right after keeps the copied values but detaches the controls,
    ''' so later typing does not write back into the tables. CargarGrilla then reads the vendor from
    ''' Tag.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVENDEDOR"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(Val(TextBox1.Tag), Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Same copy-then-detach sequence as AsignarDataBinds, but the key comes from the lookup or
    ''' typed value instead of the navigation cursor. Tag is refilled from the description table's
    ''' CODPRODUCTO column.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Any character not found in Principal.StringCadena is turned into 0 and swallowed. Enter (13)
    ''' moves to TxtMoneda4. '*' (42) opens the vendor lookup only while TextBox1 is editable, and
    ''' fills Tag, number and description from the chosen row. The '*' branch can only be reached if
    ''' '*' is in StringCadena, because otherwise the filter already zeroed it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If Tecla = 42 And Me.TextBox1.ReadOnly = False Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same character filter as the other amount boxes. Enter moves forward to TxtMoneda5,
    ''' following the entry order TxtMoneda4, 6, 7, 9, 1, 5, 8, 10, Fecha1, Fecha2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda5.Focus()
            End If
        End If


        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys step through the fields: Up goes to TxtMoneda1, Down to the first goal box,
    ''' TxtMoneda4.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown


        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Up returns to TxtMoneda9 and Down continues to TxtMoneda5, matching the Enter order of the
    ''' amount boxes.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()

            Case Keys.Down
                TxtMoneda5.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' In new-entry mode (modificar = 0), the typed vendor number is checked by
    ''' validacion_codigo_tabla_dependiente, which receives TextBox1, Label2 and cmdEliminar. Its
    ''' returned text is shown, and the grid is reloaded for the resolved Tag. In edit mode the
    ''' typed text is discarded: the vendor number is looked up again from Tag, so the header stays
    ''' tied to the record loaded from the grid.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If modificar = 0 Then
            Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo))
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            TxtMoneda4.Focus()
        Else
            TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox1.Tag), Principal.EmpCodigo)
        End If
    End Sub


    ''' <summary>
    ''' Loads the goals of the vendor in TextBox1.Tag for the current company, with the
    ''' importe-decimal setting, and rounds each of the eight amount columns.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentMantenimientoCosto.CargarCosto(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        Dim row As Integer

        For row = 0 To dt.Rows.Count - 1
            ' Math.Round on Decimal rounds halves to even at CANDECIMALESIMPORTE places. CDec
            ' throws if any of these columns holds DBNull, so every row needs all eight values.
            dt.Rows(row).Item("ObjetivoQPV") = Math.Round(CDec(dt.Rows(row).Item("ObjetivoQPV")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("PlusQPV") = Math.Round(CDec(dt.Rows(row).Item("PlusQPV")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("ObjetivoParcialQPV") = Math.Round(CDec(dt.Rows(row).Item("ObjetivoParcialQPV")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("PlusParcialQPV") = Math.Round(CDec(dt.Rows(row).Item("PlusParcialQPV")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("ObjetivoImporte") = Math.Round(CDec(dt.Rows(row).Item("ObjetivoImporte")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("PlusImporte") = Math.Round(CDec(dt.Rows(row).Item("PlusImporte")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("ObjetivoParcialImporte") = Math.Round(CDec(dt.Rows(row).Item("ObjetivoParcialImporte")), CInt(CANDECIMALESIMPORTE))
            dt.Rows(row).Item("PlusParcialImporte") = Math.Round(CDec(dt.Rows(row).Item("PlusParcialImporte")), CInt(CANDECIMALESIMPORTE))
        Next

        ' The grid is rebound only when it is visible and a vendor is shown. Otherwise it keeps
        ' whatever it displayed before, although dt already holds the new rows.
        If dGPrecio.Visible And Not TextBox1.Text = "" Then
            If dt.Rows.Count <> 0 Then
                Call DGStyle()
                dGPrecio.DataSource = dt
                Dim nfila As Integer
                ' Places the current cell on the last row in column 0. For example, 3 rows give
                ' cell (2, 0).
                nfila = dt.Rows.Count - 1
                Dim objDataGridCell As DataGridCell = New DataGridCell(nfila, 0)
                dGPrecio.CurrentCell = objDataGridCell
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only ever shows the grid, never hides it. Once visible, CargarGrilla is allowed to bind it.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then

        Else
            dGPrecio.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the one table style used by dGPrecio. The order of the columns added here fixes the
    ''' column indices that dGPrecio_MouseUp reads: 2 through 9 are the eight amounts, 10 is
    ''' FECHADESDE and 11 is FECHAHASTA. Reordering or inserting a column shifts those indices.
    ''' </summary>
    Private Sub DGStyle()

        Dim GS As New DataGridTableStyle()
        GS.MappingName = "RESULTADO"
        GS.AlternatingBackColor = Color.LightGray
        Dim tbColumnaestilo As DataGridTextBoxColumn

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "NUMVENDEDOR"
        tbColumnaestilo.HeaderText = "Cod. Vendedor"
        tbColumnaestilo.Width = 40
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "DESVENDEDOR"
        tbColumnaestilo.HeaderText = "Vendedor"
        tbColumnaestilo.Width = 90
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "ObjetivoQPV"
        tbColumnaestilo.HeaderText = "Objetivo QPV"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "PlusQPV"
        tbColumnaestilo.HeaderText = "Plus QPV"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "ObjetivoParcialQPV"
        tbColumnaestilo.HeaderText = "Objetivo Parcial QPV %"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)


        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "PlusParcialQPV"
        tbColumnaestilo.HeaderText = "Plus Parcial QPV"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)


        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "ObjetivoImporte"
        tbColumnaestilo.HeaderText = "Objetivo Importe"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "PlusImporte"
        tbColumnaestilo.HeaderText = "Plus Importe"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "ObjetivoParcialImporte"
        tbColumnaestilo.HeaderText = "Objetivo Parcial Importe %"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "PlusParcialImporte"
        tbColumnaestilo.HeaderText = "Plus Parcial Importe"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)


        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "FECHADESDE"
        tbColumnaestilo.HeaderText = "Desde Fecha"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)

        tbColumnaestilo = New DataGridTextBoxColumn()
        tbColumnaestilo.MappingName = "FECHAHASTA"
        tbColumnaestilo.HeaderText = "Hasta Fecha"
        tbColumnaestilo.Width = 80
        GS.GridColumnStyles.Add(tbColumnaestilo)


        GS.SelectionBackColor = Color.PaleGreen
        ' Previous styles are cleared first so repeated calls (resize, reload) do not stack
        ' duplicate styles for "RESULTADO".
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(GS)
        ' The grid is read-only; changes reach the database only through the edit boxes and
        ' GrabarPrecio.
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Listas de Metas por Vendedor"
    End Sub

    ''' <summary>
    ''' Copies the clicked row into the edit boxes and switches to edit mode. modificar is reset to
    ''' 0 first, so a click outside any row (HitTest Row = -1, such as a header or empty area)
    ''' leaves the form in new-entry mode. Finally still runs on that early Exit Sub, so focus
    ''' always lands on TxtMoneda4.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            modificar = 0
            Dim mDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = mDataGrid.HitTest(e.X, e.Y)
            If myHitTestInfo.Row = -1 Then
                Exit Sub
            End If
            modificar = 1
            ' The column indices follow DGStyle's order. Columns 2 to 5 feed TxtMoneda4, 6, 7 and
            ' 9; columns 6 to 9 feed TxtMoneda1, 5, 8 and 10. CDec throws on an empty or DBNull
            ' cell, and the Catch then shows the full exception text.
            TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 2)))
            TxtMoneda6.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 3)))
            TxtMoneda7.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 4)))
            TxtMoneda9.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 5)))


            TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 6)))
            TxtMoneda5.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 7)))
            TxtMoneda8.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 8)))
            TxtMoneda10.TextoSQL(CDec(dGPrecio.Item(myHitTestInfo.Row, 9)))

            ' The dates are copied as text, and the save and delete calls use Fecha1/Fecha2 text
            ' as part of the record key. That is how an edited row is found again.
            Fecha1.Text = dGPrecio.Item(myHitTestInfo.Row, 10)
            Fecha2.Text = dGPrecio.Item(myHitTestInfo.Row, 11)

            dGPrecio.Select(myHitTestInfo.Row)
            cmdSiguiente.Enabled = True
            TxtMoneda4.Focus()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TxtMoneda4.Focus()
        End Try
    End Sub


    ''' <summary>
    ''' Each of the eight amount boxes must be non-blank. Checks run in entry order and stop at the
    ''' first blank box, focusing it. Existence is then checked on vendor Tag plus the Fecha1/Fecha2
    ''' text and company. For example, if vendor 15 already has a row with the same two dates, the
    ''' values are updated; changing either date makes the same values an insert of a new row.
    ''' </summary>
    Public Sub GrabarPrecio()   ' grabar cuando se selecciona un producto, que se graban los otros campos de la grilla detalle
        If TxtMoneda4.Text.Trim = "" Then
            Mensaje("Ingrese un Objetivo QPV")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If TxtMoneda6.Text.Trim = "" Then
            Mensaje("Ingrese un Plus por Objetivo QPV")
            TxtMoneda6.Focus()
            Exit Sub
        End If

        If TxtMoneda7.Text.Trim = "" Then
            Mensaje("Ingrese un Objetivo Parcial QPV en %")
            TxtMoneda7.Focus()
            Exit Sub
        End If

        If TxtMoneda9.Text.Trim = "" Then
            Mensaje("Ingrese un Plus por Objetivo Parcial QPV")
            TxtMoneda9.Focus()
            Exit Sub
        End If


        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese un Objetivo en importe")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text.Trim = "" Then
            Mensaje("Ingrese un Plus por Objetivo importe")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        If TxtMoneda8.Text.Trim = "" Then
            Mensaje("Ingrese un Objetivo Parcial importe en %")
            TxtMoneda8.Focus()
            Exit Sub
        End If

        If TxtMoneda10.Text.Trim = "" Then
            Mensaje("Ingrese un Plus por Objetivo Parcial importe")
            TxtMoneda10.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then TxtMoneda1.Text = "0"
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = "0"
        If TxtMoneda6.Text = "" Then TxtMoneda6.Text = "0"
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = "0"
        If TxtMoneda9.Text = "" Then TxtMoneda9.Text = "0"
        If TxtMoneda1.Text = "" Then TxtMoneda1.Text = "0"
        If TxtMoneda5.Text = "" Then TxtMoneda5.Text = "0"
        If TxtMoneda8.Text = "" Then TxtMoneda8.Text = "0"
        If TxtMoneda10.Text = "" Then TxtMoneda10.Text = "0"

        ' aquí pregunto si existe registro, si existe, modifica dicho precio, sino lo inserta
        Dim OrigenPrecio1 As Decimal
        OrigenPrecio1 = CDec(TxtMoneda1.Text)

        If SentMantenimientoCosto.ExisteDetalleCosto(Val(TextBox1.Tag), Fecha1.Text, Fecha2.Text, Principal.EmpCodigo) = True Then
            ' Values are taken from each box's TxtMonedaBase rather than its displayed Text. On a
            ' successful update the grid is reloaded and the boxes reset for a new entry.
            If SentMantenimientoCosto.Modificar(Val(TextBox1.Tag), CDec(TxtMoneda4.TxtMonedaBase), CDec(TxtMoneda6.TxtMonedaBase), CDec(TxtMoneda7.TxtMonedaBase), CDec(TxtMoneda9.TxtMonedaBase), CDec(TxtMoneda1.TxtMonedaBase), CDec(TxtMoneda5.TxtMonedaBase), CDec(TxtMoneda8.TxtMonedaBase), CDec(TxtMoneda10.TxtMonedaBase), Fecha1.Text, Fecha2.Text, EmpCodigo, Principal.UsuCodigo) = True Then
                Mensaje("Se ha modificado correctamente la Meta")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("La Meta no se modifico")
            End If
            ' The update path clears the detail boxes whether or not the update succeeded.
            LimpiarDetPrecio()
        Else
            estado_generacion = 0
            ' On a failed insert the boxes are left filled, so the entry can be corrected and
            ' saved again.
            If SentMantenimientoCosto.Insertar(Val(TextBox1.Tag), CDec(TxtMoneda4.TxtMonedaBase), CDec(TxtMoneda6.TxtMonedaBase), CDec(TxtMoneda7.TxtMonedaBase), CDec(TxtMoneda9.TxtMonedaBase), CDec(TxtMoneda1.TxtMonedaBase), CDec(TxtMoneda5.TxtMonedaBase), CDec(TxtMoneda8.TxtMonedaBase), CDec(TxtMoneda10.TxtMonedaBase), Fecha1.Text, Fecha2.Text, EmpCodigo, Principal.UsuCodigo) = True Then
                Mensaje("Se ha guardado correctamente la Meta")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("La Meta no se ha guardado")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Clears only the detail entry: the eight amount boxes and both dates, with Fecha2 defaulting
    ''' to today. The chosen vendor and grid stay.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Today
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda10.Text = ""
    End Sub

    ''' <summary>
    ''' Does nothing while no vendor is shown. Otherwise it returns to new-entry mode and clears the
    ''' detail boxes for a fresh goal.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        TxtMoneda4.ReadOnly = False
        modificar = 0
        LimpiarDetPrecio()
        TxtMoneda4.Focus()
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Makes TxtMoneda4, TxtMoneda2 and TxtMoneda3 editable after every navigation or reload.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TxtMoneda4.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown


        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down

        End Select


    End Sub
    ''' <summary>
    ''' Only "/", digits, backspace (8) and Enter (13) get through; anything else is zeroed and
    ''' swallowed. KeyPress fires before the character is inserted, so when a digit arrives and the
    ''' trimmed text is 2 or 5 long, "/" is appended first. For example, with "12" typed, pressing 3
    ''' yields "12/3", and after "12/05" the next digit yields "12/05/2".
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "/0123456789" & Chr(8) & Chr(13)  '8 es borrar 27 es Escape 
        If InStr(Cadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
            End If
        End If
        If Tecla = 42 Then
            TextBox3.Text = Now.ToShortDateString()
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

        If Tecla >= 48 And Tecla <= 57 And (TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5) Then
            TextBox3.AppendText("/")
        End If

    End Sub

    ''' <summary>
    ''' Form Load handler: texto must run before VerificarDatos, because VerificarDatos clears and
    ''' replaces dtCodigo, which texto creates.
    ''' </summary>
    Private Sub MantenimientoCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        Call HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdGrilla_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click

        NuevoPrecio()

    End Sub


    Private Sub cmdGrabarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click

        GrabarPrecio()


    End Sub

    Private Sub cmdEliminarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Confirmation is asked first, showing the date range; only then is a vendor required.
    ''' Deletion is keyed by vendor Tag plus the Fecha1/Fecha2 text and company, the same key
    ''' GrabarPrecio uses. On success the grid is reloaded and the detail boxes reset for a new
    ''' entry.
    ''' </summary>
    Public Sub EliminarPrecio()
        If MsgBox("¿Esta Seguro de Eliminar la Meta del " & Fecha1.Text.Trim & " al " & Fecha2.Text.Trim & "? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Mantenimiento de Metas") = MsgBoxResult.Yes Then
            If TextBox1.Text = "" Then
                Mensaje("No ha elegido la Lista de Vendedor a eliminar")
                Exit Sub
            End If

            If SentMantenimientoCosto.Eliminar(Val(TextBox1.Tag), Fecha1.Text, Fecha2.Text, Principal.UsuCodigo, EmpCodigo) = True Then
                Mensaje("La Meta se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("La Meta no se ha eliminado")

            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter moves on to Fecha2, and '*' (42) displays the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            Fecha2.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last field saves the goal directly, closing the keyboard entry cycle that
    ''' starts at TxtMoneda4.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            GrabarPrecio()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up wraps back to Fecha2 and Down goes to TxtMoneda6, the next field in the entry order.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The same StringCadena filter as the other amount boxes: rejected characters are swallowed,
    ''' and Enter advances to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TxtMoneda7.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda7.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()

            Case Keys.Down
                TxtMoneda9.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda9.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down crosses from the QPV group into the importe group at TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TxtMoneda8.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda8.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()

            Case Keys.Down
                TxtMoneda10.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda10.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Down leaves the amount boxes for Fecha1; Up returns to TxtMoneda8.
    ''' </summary>
    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()

            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Enter on the last amount box moves to the first date, after which Enter on Fecha2 saves.
    ''' </summary>
    Private Sub TxtMoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Fecha1.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    ''' <summary>
    ''' The dialog is shown modally, and because a form shown with ShowDialog is not disposed when
    ''' closed, it is disposed explicitly here.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim nueva As New RangoVendedorComisiones
        nueva.ShowDialog()
        nueva.Dispose()
    End Sub


End Class
End Namespace
