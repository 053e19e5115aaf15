' Handles the entry of a stock transfer between a source branch and a destination branch, covering
' both the header and the detail lines. On load it styles the controls, puts the toolbar in browse
' mode, clears every field, reads window settings from an XML file and starts a new document.
' Detail lines live in the dettransferencia DataTable: MakeTable creates it, MakeDataSet adds or
' updates a row from the line fields, and CargarLinea copies a row back into those fields for
' editing. Linea and EstadoDetalle are shared between these: CargarLinea sets EstadoDetalle to 2
' so the next MakeDataSet overwrites row Linea-1 instead of appending, and limpiarDetalle sets it
' back to 0. Both paths finish by calling MakeTotales.
Imports System
Imports System.Data
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports System.Data.OleDb
Imports Funcion.Funcion

Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets WinPopup1 to show the given text under a fixed title, with auto show, auto hide and its
    ''' Gosth option turned on at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True

    End Sub

#Region "COLORES DEL FORMULARIOS"
    ''' <summary>
    ''' Repaints at once so OnPaintBackground picks up the new gradient, then keeps both colours by
    ''' name in Color1 and Color2; a name such as "Red" is the form that Configuraciones reads back
    ''' through Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the whole client area. LinearGradientBrush throws on an empty
    ''' rectangle, for example when the form is minimized, and the empty Catch keeps such a failure
    ''' from escaping the paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using brush As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl, not controls nested inside them. Each child
    ''' gets the Esc handler, and children of the listed types get a font size and a colour. The
    ''' size is the matching Principal size plus 0.25 points, and the colour is built from a
    ''' CONCOLOR value split into red, green and blue by Funcion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim fun As New Funcion.Funcion
        Dim TAMANO1 As Single
        Dim TAMANO2 As Single
        Dim TAMANO3 As Single
        Dim TAMANO4 As Single
        Dim objControl As Control
        ' The 0.25 offset turns a base size of 8 into 8.25, and so on for each of the four sizes.
        TAMANO1 = Principal.TAMANO1 + 0.25
        TAMANO2 = Principal.TAMANO2 + 0.25
        TAMANO3 = Principal.TAMANO3 + 0.25
        TAMANO4 = Principal.TAMANO4 + 0.25


        For Each objControl In elControl.Controls
            ' This runs for every child whatever its type, so pressing Esc on any of them closes
            ' the form.
            AddHandler objControl.KeyPress, AddressOf Salir
            ' Matching uses the exact runtime type name, so a subclass with another name keeps its
            ' own font; the custom TxtConta and TxtMoneda controls are recognised the same way.
            If objControl.GetType.Name = "TextBox" Or objControl.GetType.Name = "RadioButton" Or objControl.GetType.Name = "TxtConta" Or objControl.GetType.Name = "ComboBox" Or objControl.GetType.Name = "TxtMoneda" Or objControl.GetType.Name = "DataGrid" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR1), Byte), CType(fun.ColorGreen(CONCOLOR1), Byte), CType(fun.ColorBlue(CONCOLOR1), Byte))
            End If
            If objControl.GetType.Name = "Label" Or objControl.GetType.Name = "GroupBox" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR2), Byte), CType(fun.ColorGreen(CONCOLOR2), Byte), CType(fun.ColorBlue(CONCOLOR2), Byte))
            End If
            ' Check boxes take the same size as the input controls but their own colour,
            ' CONCOLOR4.
            If objControl.GetType.Name = "CheckBox" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR4), Byte), CType(fun.ColorGreen(CONCOLOR4), Byte), CType(fun.ColorBlue(CONCOLOR4), Byte))
            End If
            If objControl.GetType.Name = "Button" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR3), Byte), CType(fun.ColorGreen(CONCOLOR3), Byte), CType(fun.ColorBlue(CONCOLOR3), Byte))
            End If

        Next

    End Sub
#End Region

#Region "Salir Del Formulario"

    ''' <summary>
    ''' Only Escape, code 27, has an effect; every other key passes through untouched and is not
    ''' marked as handled.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CodASC As Int16
        CodASC = Asc(e.KeyChar)
        If CodASC = 27 Then Me.Close() 'ESC

    End Sub

#End Region

#Region "Inicializar"
    ''' <summary>
    ''' Puts the whole form back to an empty header, including texts, labels, the cmdGrabar caption,
    ''' bindings and visibility. It then reloads the client-type combo, sets CargarFormaPago to 3,
    ''' writes "TRANE" into TextBox3 and moves focus to cmdNuevo.
    ''' </summary>
    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox19.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda26.Text = ""
        ' TxtMoneda30 is reset to 0 rather than to an empty string, so its text still converts to
        ' Decimal when MakeDataSet reads it.
        TxtMoneda30.Text = 0
        TxtMoneda5.Text = ""
        TxtMoneda7.Text = ""


        Label1.Text = ""
        Label6.Text = ""
        Label20.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        Label14.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label29.Text = ""

        cmdGrabar.Text = ""

        ' Removes bindings left over from a previously loaded document, so these fields no longer
        ' follow that source.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda30.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TextBox1.Visible = False
        TextBox6.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TextBox19.Visible = False
        TxtMoneda30.Visible = False

        TxtMoneda4.Visible = False
        TxtMoneda6.Visible = False

        GroupBox3.Visible = False
        TxtMoneda5.Visible = False

        ' Because limpiar calls this, every reset binds ComboBox1 again and selects "CONS".
        cargartipocliente()
        CargarFormaPago = 3

        TextBox3.Text = "TRANE"
        lblDatoComprobanteDE.Visible = False
        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Brings the first image of each detail toolbar pair to the front and clears the line fields.
    ''' It sets EstadoDetalle to 0 so that the next MakeDataSet appends a row instead of overwriting
    ''' row Linea-1.
    ''' </summary>
    Private Sub limpiarDetalle()

        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()


        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda5.Text = ""

        EstadoDetalle = 0

    End Sub
    ''' <summary>
    ''' Quantity fields use CANDECIMALESCANTIDAD and amount fields use CANDECIMALESIMPORTE;
    ''' TxtMoneda20 is the one field fixed at 2 decimals.
    ''' </summary>
    Private Sub Texto()
        Label5.Text = "Sucursal Origen"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label7.Text = "Sucursal Destino"
        Label8.Text = "Codigo"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"
        Label11.Text = "Cliente"
        Label13.Text = "Vehiculo"
        Label18.Text = "Total Comprobante"


        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda20.TxtMonedaDecimales = 2
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE

    End Sub
    ''' <summary>
    ''' Formats the day, month and year separately and joins them with "/". The result is therefore
    ''' always dd/MM/yyyy with a slash, whatever the regional date separator.
    ''' </summary>
    Private Function funFecha() As String
        Dim FechaString As String
        FechaString = Format(Now, "dd")
        FechaString = FechaString & "/" & Format(Now, "MM")
        FechaString = FechaString & "/" & Format(Now, "yyyy")
        funFecha = FechaString
    End Function

#End Region

#Region "Botones"
    ''' <summary>
    ''' Browse mode: new, modify, delete, search and the four navigation buttons are enabled, Grabar
    ''' and Cancelar are disabled, and every detail toolbar image is hidden. DeshabilitarBotones
    ''' sets each of these same properties to the opposite value.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False

        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True

        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

#End Region

    ''' <summary>
    ''' The order matters. Styling runs first, then captions and decimals, then the clearing steps,
    ''' and only after that the XML settings. If Configuraciones throws because the settings file is
    ''' missing, the steps after it, including Nuevo, do not run.
    ''' </summary>
    Private Sub transferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)

        HabilitarBotones()
        Texto() ' Pone los Textos de los Label
        limpiar() ' Limpia
        limpiarDetalle()

        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        MonedaPredeterminada()

        Nuevo()
    End Sub

#Region "CargarTipoCliente"


    ''' <summary>
    ''' Binds ComboBox1 to the client types of company EmpCodigo and selects "CONS". It stores in
    ''' Tag what Validar_Tabla returns for the selected value, using the arguments codTIPOCLIENTE,
    ''' TIPOCLIENTE and numTIPOCLIENTE. On any exception the combo loses its source, Tag keeps its
    ''' previous value and a connection message is shown.
    ''' </summary>
    Sub cargartipocliente()
        ComboBox1.DataBindings.Clear()
        Try
            ComboBox1.DataSource = sentFuncion.tipocliente(EmpCodigo).Tables("Table")
            ' The source is the data set's table named Table, with NOMBRE and CODIGO columns (Mono's
            ' combo does not follow a "Table." member path into a DataSet).
            ComboBox1.DisplayMember = "NOMBRE"
            ComboBox1.ValueMember = "CODIGO"
            ComboBox1.SelectedValue = "CONS"
            ComboBox1.Tag = sentFuncion.Validar_Tabla("codTIPOCLIENTE", "TIPOCLIENTE", "numTIPOCLIENTE", ComboBox1.SelectedValue, EmpCodigo)
        Catch EX As Exception
            ComboBox1.DataSource = Nothing
            MsgBox("No se pudo realizar la Conexión." & vbCrLf &
                   "Verifique el Servidor.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Acceso")
        End Try
    End Sub

#End Region

#Region "CargarEmpresa"
    ''' <summary>
    ''' Binds the same ComboBox1 to the company list, using "Table." member paths into the returned
    ''' data set. On failure it calls limpiar, and limpiar in turn runs cargartipocliente, which
    ''' rebinds ComboBox1 to client types.
    ''' </summary>
    Sub CargarEmpresa()

        ComboBox1.DataBindings.Clear()
        Try
            ComboBox1.DataSource = sentFuncion.Empresa()
            ComboBox1.DisplayMember = "Table.NOMBRE"
            ComboBox1.ValueMember = "Table.CODIGO"
        Catch EX As Exception
            ComboBox1.DataSource = Nothing
            limpiar()
            MsgBox("No se pudo realizar la Conexión." & vbCrLf &
                   "Verifique el Servidor.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Acceso")
        End Try
    End Sub
#End Region

#Region "Configuraciones Iniciales"
    ''' <summary>
    ''' Reads the add elements under configuration/Usuario. The key "Transferencia" with value "1"
    ''' maximizes the form, and any other value leaves it normal. The keys TransferenciaColor1 and
    ''' TransferenciaColor2 set the two gradient colours by colour name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim stFile As [String] = asm.Location
        Dim strEXEFileName As [String] = stFile
        strEXEFileName = Path.GetDirectoryName(stFile)
        ' ElriVo.xml must sit in the folder of the executing assembly and contain
        ' configuration/Usuario. A missing file or element throws here and interrupts the load.
        Dim fil As New FileInfo(strEXEFileName + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(fil.FullName)
        ' Child nodes with any other name, such as XML comments, are skipped by the Name check. An
        ' add element without a key or value attribute makes GetNamedItem return Nothing, and
        ' reading its Value then throws.
        For Each xmlElement As XmlNode In doc("configuration")("Usuario")
            If xmlElement.Name = "add" Then
                If (xmlElement.Attributes.GetNamedItem("key").Value = "Transferencia") Then
                    If (xmlElement.Attributes.GetNamedItem("value").Value = "1") Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If (xmlElement.Attributes.GetNamedItem("key").Value = "TransferenciaColor1") Then
                    TopLeftColor.Color = Color.FromName(xmlElement.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (xmlElement.Attributes.GetNamedItem("key").Value = "TransferenciaColor2") Then
                    BottomRightColor.Color = Color.FromName(xmlElement.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next xmlElement

    End Sub
#End Region

#Region "Crear Tabla"

    ''' <summary>
    ''' Each call creates a new, empty table and replaces the previous reference. The numeric line
    ''' values are stored as strings holding the text of the fields, and CargarLinea converts them
    ''' back with CType. The grid finds columns by name, so the order in which they are added
    ''' affects only access by index.
    ''' </summary>
    Private Sub MakeTable()
        dettransferencia = New DataTable("dettransferencia")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim codigo As New DataColumn("Codigo", GetType(String))
        Dim codproducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Int16))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim Costo As New DataColumn("Costo", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))
        Dim Precio As New DataColumn("Precio", GetType(String))


        dettransferencia.Columns.Add(Lin)
        dettransferencia.Columns.Add(codigo)
        dettransferencia.Columns.Add(Descripcion)
        dettransferencia.Columns.Add(Cantidad)
        dettransferencia.Columns.Add(Eliminado)
        dettransferencia.Columns.Add(codproducto)
        dettransferencia.Columns.Add(Costopromedio)
        dettransferencia.Columns.Add(UltimoCosto)
        dettransferencia.Columns.Add(Costo)
        dettransferencia.Columns.Add(Total)
        dettransferencia.Columns.Add(Precio)


    End Sub
#End Region

#Region "Crear DataSet"

    ''' <summary>
    ''' Converts the line fields to Decimal, and CType throws on empty or non-numeric text. Total is
    ''' Cantidad times Costo, so 3 × 12.50 gives 37.50, shown in TxtMoneda6 and then reformatted by
    ''' TextoText; Precio is stored but is not part of Total. The row is then written, and
    ''' MakeTotales recomputes the document totals.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim Costo As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim UltimoCosto As Decimal = CType(TxtMoneda18.Text, Decimal)
        Dim Costopromedio As Decimal = CType(TxtMoneda30.Text, Decimal)
        Dim Total As Decimal
        Dim Precio As Decimal

        Precio = CType(TxtMoneda5.Text, Decimal)
        Total = Cantidad * Costo

        TxtMoneda6.Text = Total
        TxtMoneda3.TextoText(Cantidad)
        TxtMoneda4.TextoText(Costo)
        TxtMoneda6.TextoText(Total)
        TxtMoneda5.TextoText(Precio)

        If TextBox10.Tag <> TextBox6.Tag Then

        End If

        ' The table is added to myDataSet only once; adding a table that already belongs to the
        ' data set again would throw.
        If myDataSet.Tables.Contains("dettransferencia") = False Then
            myDataSet.Tables.Add(dettransferencia)
        End If

        ' Edit path: row Linea-1 is overwritten with the current fields. The same index is
        ' selected in the grid, which works because sorting is disabled and grid rows stay in
        ' table order. Linea and EstadoDetalle then return to 0.
        If EstadoDetalle = 2 Then
            dettransferencia.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            dettransferencia.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            dettransferencia.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            dettransferencia.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            dettransferencia.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda30.Text
            dettransferencia.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            dettransferencia.Rows(Linea - 1).Item("Precio") = TxtMoneda5.Text

            dettransferencia.Rows(Linea - 1).Item("Total") = TxtMoneda6.Text
            dettransferencia.Rows(Linea - 1).Item("Eliminado") = 0
            ' CodProducto is resolved through Validar_Tabla with the arguments CODPRODUCTO,
            ' PRODUCTOS and CODIGOBARRA, using the code typed in TextBox9.
            dettransferencia.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Dim cell As New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = cell
            dgDetalle.Select(Linea - 1)
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Append path: Lin is the row count plus 1, so with 4 rows the new row gets Lin 5 and
            ' is written at index 4.
            Dim Lin As Integer
            Dim nRow As DataRow
            Lin = dettransferencia.Rows.Count + 1
            nRow = dettransferencia.NewRow
            nRow("Lin") = Lin
            dettransferencia.Rows.Add(nRow)
            dettransferencia.Rows(Lin - 1).Item("Codigo") = TextBox9.Text
            dettransferencia.Rows(Lin - 1).Item("Descripcion") = TextBox10.Text
            dettransferencia.Rows(Lin - 1).Item("Cantidad") = TxtMoneda3.Text
            dettransferencia.Rows(Lin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            dettransferencia.Rows(Lin - 1).Item("Costopromedio") = TxtMoneda30.Text
            dettransferencia.Rows(Lin - 1).Item("Costo") = TxtMoneda4.Text
            dettransferencia.Rows(Lin - 1).Item("Precio") = TxtMoneda5.Text
            dettransferencia.Rows(Lin - 1).Item("Total") = TxtMoneda6.Text

            dettransferencia.Rows(Lin - 1).Item("Eliminado") = 0
            dettransferencia.Rows(Lin - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If

        MakeTotales()

    End Sub

#End Region

#Region "Crear Estilo de Columnas de datagrid"
    ''' <summary>
    ''' The grid shows only Lin, Codigo, Descripcion and Cantidad, because a table style displays
    ''' only the columns it maps. The style applies only because its MappingName equals the table
    ''' name "dettransferencia". Sorting is off so that a grid row index always equals the table row
    ''' index used as Linea-1.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim csDetalle As New DataGridTableStyle()
        csDetalle.MappingName = "dettransferencia"
        csDetalle.AlternatingBackColor = Color.LightGray
        csDetalle.AllowSorting = False
        Dim Ts As DataGridTextBoxColumn
        Ts = New DataGridTextBoxColumn()
        Ts.MappingName = "Lin"
        Ts.HeaderText = "Lin"
        Ts.Width = 30
        csDetalle.GridColumnStyles.Add(Ts)
        Ts = New DataGridTextBoxColumn()
        Ts.MappingName = "Codigo"
        Ts.HeaderText = "Codigo"
        Ts.Width = 120
        csDetalle.GridColumnStyles.Add(Ts)
        Ts = New DataGridTextBoxColumn()
        Ts.MappingName = "Descripcion"
        Ts.HeaderText = "Descripción"
        Ts.Width = 390
        csDetalle.GridColumnStyles.Add(Ts)
        Ts = New DataGridTextBoxColumn()
        Ts.MappingName = "Cantidad"
        Ts.HeaderText = "Cantidad"
        Ts.Width = 70
        csDetalle.GridColumnStyles.Add(Ts)
        csDetalle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(csDetalle)
    End Sub
#End Region

#Region "Autocompleta Mientras Carga"

    ''' <summary>
    ''' Clearing through limpiarDetalle resets EstadoDetalle to 0, so the line typed next is
    ''' appended as a new row.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea must already hold the 1-based number of an existing row, so Linea 1 reads row 0. Each
    ''' stored string is converted to Decimal and passed through TextoSQL, while Total is copied as
    ''' text unchanged. EstadoDetalle is then set to 2 so that the next MakeDataSet overwrites this
    ''' same row.
    ''' </summary>
    Private Sub CargarLinea()


        TextBox9.Text = dettransferencia.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = dettransferencia.Rows(Linea - 1).Item("Descripcion")
        Dim Cantidad As Decimal = CType(dettransferencia.Rows(Linea - 1).Item("Cantidad"), Decimal)
        TxtMoneda3.Text = Cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim Costo As Decimal = CType(dettransferencia.Rows(Linea - 1).Item("Costo"), Decimal)
        TxtMoneda4.Text = Costo
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        ' The lowercase "precio" still finds the Precio column, because DataRow lookup by name
        ' ignores case when only one column matches.
        Dim Precio As Decimal = CType(dettransferencia.Rows(Linea - 1).Item("precio"), Decimal)
        TxtMoneda5.Text = Precio
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        ' TxtMoneda18 and TxtMoneda30 are not filled from the row here, so MakeDataSet writes back
        ' whatever those fields hold at that moment.
        TxtMoneda6.Text = dettransferencia.Rows(Linea - 1).Item("Total")
        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
#End Region

End Class
End Namespace
