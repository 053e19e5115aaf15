' Handles the opening setup and the line-item detail of a stock transfer check form. On load it
' styles the direct child controls, sets the toolbar buttons to browse mode, writes captions,
' clears the fields, and reads the window state and gradient colors from ElriVo.xml. A detail line
' goes from the entry boxes through agregarDetalle's checks into MakeDataSet, which appends or
' overwrites a row of dettransferencia, and then into dgDetalle through MakeDataStyle. CargarLinea
' does the reverse: it copies row Linea back into the boxes and sets EstadoDetalle to 2, so the
' next save overwrites that row instead of adding one. Option Compare Text makes every string "="
' here case-insensitive, including the control type-name checks and the cmdGrabar caption test.
Option Compare Text
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports sentFuncion = Funcion.Funcion
Imports System.Xml
Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call overwrites WinPopup1's title and message and turns on auto show and auto hide, so
    ''' only the latest message is displayed.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    'Pintando el fondo del formulario
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The form is repainted with the new gradient, and the color names are kept in Color1 and
        ' Color2. Configuraciones later turns names back into colors with Color.FromName.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' The base background painting is not called. The whole client area is filled with a diagonal
    ''' gradient from TopLeftColor to BottomRightColor.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' The inner Catch swallows brush errors. For example, LinearGradientBrush throws when
            ' the client rectangle has zero width or height, as when the form is minimized, and
            ' then nothing is painted. The Finally still disposes any brush that was created.
            Try
                b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

    'Selecciona el Font de acuerdo al tipo de control
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim cs As New Funcion.Funcion
        ' Font sizes are the configured sizes plus a quarter point. For example, TAMANO1 = 8 gives
        ' 8.25, the usual Windows Forms default size.
        Dim fuente1 As Single = TAMANO1 + 0.25
        Dim fuente2 As Single = TAMANO2 + 0.25
        Dim fuente3 As Single = TAMANO3 + 0.25
        Dim fuente4 As Single = TAMANO4 + 0.25
        Dim elCtrl As System.Windows.Forms.Control
        ' Only the direct children of elControl are visited, with no recursion. Controls nested
        ' inside a GroupBox or panel get neither the font nor the Escape handler.
        For Each elCtrl In elControl.Controls
            ' Every direct child gets Salir on KeyPress, so Escape closes the form from any of
            ' them. Calling this method twice would attach the handler twice.
            AddHandler elCtrl.KeyPress, AddressOf Salir
            ' Matching is by the runtime class name without namespace, so a subclass with a
            ' different name is skipped. Because of Option Compare Text, the comparison ignores
            ' case.
            If elCtrl.GetType.Name = "TextBox" Or elCtrl.GetType.Name = "RadioButton" Or elCtrl.GetType.Name = "TxtConta" Or elCtrl.GetType.Name = "ComboBox" Or elCtrl.GetType.Name = "TxtMoneda" Or elCtrl.GetType.Name = "DataGrid" Then
                elCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(fuente1, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' ForeColor is built from the three components that cs returns for the configured
                ' CONCOLOR1 value. Each group of control types uses its own CONCOLOR constant.
                elCtrl.ForeColor = Color.FromArgb(cs.ColorRed(CONCOLOR1), cs.ColorGreen(CONCOLOR1), cs.ColorBlue(CONCOLOR1))
            End If
            If elCtrl.GetType.Name = "Label" Or elCtrl.GetType.Name = "GroupBox" Then
                elCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(fuente2, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(cs.ColorRed(CONCOLOR2), cs.ColorGreen(CONCOLOR2), cs.ColorBlue(CONCOLOR2))
            End If
            If elCtrl.GetType.Name = "CheckBox" Then
                elCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(fuente1, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(cs.ColorRed(CONCOLOR4), cs.ColorGreen(CONCOLOR4), cs.ColorBlue(CONCOLOR4))
            End If
            If elCtrl.GetType.Name = "Button" Then
                elCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(fuente3, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(cs.ColorRed(CONCOLOR3), cs.ColorGreen(CONCOLOR3), cs.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    'Al presionar ESC se sale del formulario
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character code 27 is Escape.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the header and detail entry fields, removes the data bindings from the currency
    ''' boxes, hides the optional controls, sets CargarFormaPago to 3, and returns focus to
    ''' cmdNuevo.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox19.Text = ""
        ' TxtMoneda controls are set through the TextBox Text property, because DirectCast only
        ' succeeds when they derive from TextBox.
        DirectCast(TxtMoneda3, TextBox).Text = ""
        DirectCast(TxtMoneda4, TextBox).Text = ""
        DirectCast(TxtMoneda6, TextBox).Text = ""
        DirectCast(TxtMoneda12, TextBox).Text = ""
        DirectCast(TxtMoneda15, TextBox).Text = ""
        DirectCast(TxtMoneda18, TextBox).Text = ""
        DirectCast(TxtMoneda19, TextBox).Text = ""
        DirectCast(TxtMoneda20, TextBox).Text = ""
        DirectCast(TxtMoneda21, TextBox).Text = ""
        DirectCast(TxtMoneda26, TextBox).Text = ""
        ' This box gets 0 instead of an empty string. MakeDataSet converts its text to Decimal,
        ' and an empty string cannot be converted.
        DirectCast(TxtMoneda30, TextBox).Text = 0
        Label1.Text = ""
        Label6.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        lblUsuario.Text = ""
        ' CargarLinea compares this caption with "&GrabarMod." to decide whether to record
        ' CantidadTransferida. Clearing it here leaves that mode off.
        cmdGrabar.Text = ""
        TextBox12.Text = ""
        TextBox32.Text = ""
        TextBox39.Text = ""
        TextBox40.Text = ""
        TextBox41.Text = ""
        TextBox42.Text = ""
        Label53.Text = ""
        CheckBox2.Checked = False
        ' Clearing the bindings lets a later load bind the same property again. Windows Forms
        ' throws on a duplicate binding for one property.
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
        TxtMoneda3.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        CheckBox1.Visible = False
        Button2.Visible = False
        Button1.Visible = False
        CargarFormaPago = 3
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each "1" control is brought in front of its "2" partner, so the pairs appear back in their
    ''' first state. Only the product, description, user, quantity, cost and total boxes are
    ''' cleared. CheckBox1, TxtMoneda18 and TxtMoneda30 keep their values for the next line.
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
        TextBox13.Text = ""
        DirectCast(TxtMoneda3, TextBox).Text = ""
        DirectCast(TxtMoneda4, TextBox).Text = ""
        DirectCast(TxtMoneda6, TextBox).Text = ""
    End Sub

    Private Sub Texto()
        Label5.Text = "Sucursal Origen"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha Inicio"
        Label7.Text = "Sucursal Destino"
        Label8.Text = "Codigo"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Total"
        Label18.Text = "Total Comprobante"
        CheckBox2.Text = "Marcar Todas"
        ' Quantity boxes use CANDECIMALESCANTIDAD and amount boxes use CANDECIMALESIMPORTE.
        ' TxtMoneda20 is fixed at 2 decimals whatever the setting.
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
    End Sub

    ''' <summary>
    ''' The slashes are added as literals between separately formatted parts, so the result is
    ''' always dd/MM/yyyy whatever the culture's date separator. For example, day 5 of month 3 gives
    ''' "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on, and save and cancel are off.
    ''' It also hides the paired detail image controls, which DeshabilitarBotones does not show
    ''' again.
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

    ''' <summary>
    ''' Editing mode: the exact opposite of HabilitarBotones for the ten command buttons, so only
    ''' save and cancel can be used.
    ''' </summary>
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
    End Sub

    Private Sub transferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs first so that every direct child has its font and Escape handler before
        ' anything else. Texto runs before limpiar, so the decimal settings are in place when the
        ' boxes are reset.
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        ' Configuraciones runs after the controls are prepared. Setting TopLeftColor and
        ' BottomRightColor here raises ColorChanged, which repaints the form and fills Color1 and
        ' Color2.
        Configuraciones()
        MonedaPredeterminada()
    End Sub

    Public Sub Configuraciones()
        ' The XML file is looked for in the folder of the executing assembly, not the current
        ' working directory.
        Dim oAsm As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim sExeDirNamePath As String = oAsm.Location
        Dim sExeDirOnly As String = sExeDirNamePath
        sExeDirOnly = System.IO.Path.GetDirectoryName(sExeDirNamePath)
        Dim myFile As New System.IO.FileInfo(sExeDirOnly & "\ElriVo.xml")
        Dim myDoc As New XmlDocument
        ' A missing or malformed file makes Load throw. There is no fallback, and the exception
        ' reaches the form's Load handler.
        myDoc.Load(myFile.FullName)
        ' Iterates the child nodes of configuration/Usuario. If that element is absent, Item
        ' returns Nothing and the loop throws.
        For Each muestroCampo As XmlNode In myDoc("configuration").Item("Usuario")
            ' Only "add" elements are read. Each one must have both key and value attributes, or
            ' GetNamedItem returns Nothing and reading Value throws.
            If muestroCampo.Name = "add" Then
                If muestroCampo.Attributes.GetNamedItem("key").Value = "Transferencia" Then
                    ' Only the exact value "1" maximizes the form. Any other value gives the
                    ' normal window state.
                    If muestroCampo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If muestroCampo.Attributes.GetNamedItem("key").Value = "TransferenciaColor1" Then
                    TopLeftColor.Color = Color.FromName(muestroCampo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If muestroCampo.Attributes.GetNamedItem("key").Value = "TransferenciaColor2" Then
                    BottomRightColor.Color = Color.FromName(muestroCampo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    Private Sub MakeTable()
        ' A new table object replaces any earlier one, so the previous rows are dropped. This must
        ' run before MakeDataSet or CargarLinea use dettransferencia.
        dettransferencia = New DataTable("dettransferencia")
        Dim colLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim colCodigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim colCodProducto As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim colDescripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        ' Quantity and cost columns are stored as text, holding whatever the TxtMoneda boxes show.
        ' Readers must convert them back to numbers, as CargarLinea does with Decimal.
        Dim colCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim colEliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))
        Dim colUltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim colCostoPromedio As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim colCosto As DataColumn = New DataColumn("Costo", GetType(String))
        Dim colTotal As DataColumn = New DataColumn("Total", GetType(String))
        Dim colCheckear As DataColumn = New DataColumn("Checkear", GetType(Boolean))
        Dim colusuariocheck As DataColumn = New DataColumn("UsuarioCheck", GetType(String))
        ' Columns are added in a different order from their declaration. The grid maps columns by
        ' name, so only positional access would notice the difference.
        With dettransferencia
            .Columns.Add(colLin)
            .Columns.Add(colCodigo)
            .Columns.Add(colDescripcion)
            .Columns.Add(colCantidad)
            .Columns.Add(colEliminado)
            .Columns.Add(colCodProducto)
            .Columns.Add(colCostoPromedio)
            .Columns.Add(colUltimoCosto)
            .Columns.Add(colCosto)
            .Columns.Add(colTotal)
            .Columns.Add(colCheckear)
            .Columns.Add(colusuariocheck)
        End With
    End Sub

    Private Sub MakeDataSet()
        ' The box text is converted to Decimal implicitly. Empty or non-numeric text throws
        ' InvalidCastException before any row is touched.
        Dim f_cantidad1 As Decimal = CType(TxtMoneda3, TextBox).Text
        Dim f_costo1 As Decimal = CType(TxtMoneda4, TextBox).Text
        Dim f_costo As Decimal = CType(TxtMoneda18, TextBox).Text
        Dim p_total As Decimal
        Dim f_costopromedio As Decimal = CType(TxtMoneda30, TextBox).Text
        'Formateo los valores para que aparezcan con los decimales correspondientes
        p_total = f_cantidad1 * f_costo1
        CType(TxtMoneda6, TextBox).Text = p_total
        TxtMoneda3.TextoText(f_cantidad1)
        TxtMoneda4.TextoText(f_costo1)
        TxtMoneda6.TextoText(p_total)
        If TextBox10.Tag <> TextBox6.Tag Then
        End If
        ' The table is added to myDataSet only on the first save. Adding the same table again
        ' would throw, because a DataTable can belong to only one DataSet.
        If myDataSet.Tables.Contains("dettransferencia") = False Then
            myDataSet.Tables.Add(dettransferencia)
        End If
        ' EstadoDetalle 2 means CargarLinea loaded row Linea for editing. Linea is 1-based, so
        ' Linea 3 updates Rows(2). Both values are reset afterwards so the next save appends a new
        ' row.
        If EstadoDetalle = 2 Then
            dettransferencia.Rows(Linea - 1)("Codigo") = TextBox9.Text
            dettransferencia.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            dettransferencia.Rows(Linea - 1)("Cantidad") = CType(TxtMoneda3, TextBox).Text
            dettransferencia.Rows(Linea - 1)("Checkear") = CheckBox1.Checked
            dettransferencia.Rows(Linea - 1)("UltimoCosto") = CType(TxtMoneda18, TextBox).Text
            dettransferencia.Rows(Linea - 1)("Costopromedio") = CType(TxtMoneda30, TextBox).Text
            dettransferencia.Rows(Linea - 1)("Costo") = CType(TxtMoneda4, TextBox).Text
            dettransferencia.Rows(Linea - 1)("Total") = CType(TxtMoneda6, TextBox).Text
            dettransferencia.Rows(Linea - 1)("Eliminado") = 0
            dettransferencia.Rows(Linea - 1)("UsuarioCheck") = TextBox13.Text
            ' CodProducto is looked up with Validar_Tabla, using the text in TextBox9 as the
            ' CODIGOBARRA value in PRODUCTOS for the current EmpCodigo.
            dettransferencia.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CType(EmpCodigo, String), True)
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new line number is the row count plus one, and the row is then reached at index
            ' l_lin - 1. For example, with 4 rows the new row gets Lin 5 at index 4. This relies
            ' on rows never being removed from the table.
            Dim l_lin As Integer = dettransferencia.Rows.Count + 1
            Dim myRow As DataRow = dettransferencia.NewRow()
            myRow("Lin") = l_lin
            dettransferencia.Rows.Add(myRow)
            dettransferencia.Rows(l_lin - 1)("Codigo") = TextBox9.Text
            dettransferencia.Rows(l_lin - 1)("Descripcion") = TextBox10.Text
            dettransferencia.Rows(l_lin - 1)("Cantidad") = CType(TxtMoneda3, TextBox).Text
            dettransferencia.Rows(l_lin - 1)("Checkear") = CheckBox1.Checked
            dettransferencia.Rows(l_lin - 1)("UltimoCosto") = CType(TxtMoneda18, TextBox).Text
            dettransferencia.Rows(l_lin - 1)("Costopromedio") = CType(TxtMoneda30, TextBox).Text
            dettransferencia.Rows(l_lin - 1)("Costo") = CType(TxtMoneda4, TextBox).Text
            dettransferencia.Rows(l_lin - 1)("Total") = CType(TxtMoneda6, TextBox).Text
            dettransferencia.Rows(l_lin - 1)("Eliminado") = 0
            dettransferencia.Rows(l_lin - 1)("UsuarioCheck") = TextBox13.Text
            dettransferencia.Rows(l_lin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CType(EmpCodigo, String), True)
        End If
        ' The totals are recomputed after every append or edit, so the form's totals follow the
        ' table.
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim tStyle As New DataGridTableStyle
             ' MappingName must equal the table name for dgDetalle to apply this style.
             tStyle.MappingName = "dettransferencia"
             tStyle.AlternatingBackColor = Color.LightGray
             tStyle.AllowSorting = False
        ' Only Lin, Codigo, Descripcion, Cantidad, Costo, Total, Checkear and UsuarioCheck get
        ' column styles. CodProducto, Eliminado, UltimoCosto and Costopromedio stay in the table
        ' but are not shown.
        Dim cStyle As DataGridTextBoxColumn = New DataGridTextBoxColumn
            cStyle.MappingName = "Lin"
            cStyle.HeaderText = "Lin"
            cStyle.Width = 20
            tStyle.GridColumnStyles.Add(cStyle)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "Codigo"
            cStyle.HeaderText = "Codigo"
            cStyle.Width = 90
            tStyle.GridColumnStyles.Add(cStyle)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "Descripcion"
            cStyle.HeaderText = "Descripción"
            cStyle.Width = 215
            tStyle.GridColumnStyles.Add(cStyle)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "Cantidad"
            cStyle.HeaderText = "Cantidad"
            cStyle.Width = 104
            tStyle.GridColumnStyles.Add(cStyle)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "Costo"
            cStyle.HeaderText = "Costo"
            cStyle.Width = 96
            tStyle.GridColumnStyles.Add(cStyle)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "Total"
            cStyle.HeaderText = "Total"
            cStyle.Width = 90
            tStyle.GridColumnStyles.Add(cStyle)
        Dim cStyleB As DataGridBoolColumn = New DataGridBoolColumn
            cStyleB.MappingName = "Checkear"
            cStyleB.HeaderText = "Checkear"
            cStyleB.Width = 80
            cStyleB.Alignment = HorizontalAlignment.Center
            ' Both the check column and the grid are read-only. Lines are changed only through the
            ' entry boxes and MakeDataSet.
            cStyleB.ReadOnly = True
            tStyle.GridColumnStyles.Add(cStyleB)
            cStyle = New DataGridTextBoxColumn
            cStyle.MappingName = "UsuarioCheck"
            cStyle.HeaderText = "Usuario"
            cStyle.Width = 90
            tStyle.GridColumnStyles.Add(cStyle)
            tStyle.SelectionBackColor = Color.PaleGreen
            dgDetalle.ReadOnly = True
            ' Existing styles are cleared first, because adding a second style with the same
            ' MappingName would throw on every later save.
            dgDetalle.TableStyles.Clear()
            dgDetalle.TableStyles.Add(tStyle)
    End Sub

    ''' <summary>
    ''' Prepares the entry boxes for a new line. The boxes are cleared but EstadoDetalle is left as
    ''' it is.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea, which is 1-based, into the entry boxes and recomputes totals. It sets
    ''' EstadoDetalle to 2 so that MakeDataSet overwrites this row. CheckBox1, TextBox13,
    ''' TxtMoneda18 and TxtMoneda30 are not loaded, so saving writes their current contents into the
    ''' row.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = dettransferencia.Rows(Linea - 1)("Codigo")
        TextBox10.Text = dettransferencia.Rows(Linea - 1)("Descripcion")
        ' Cantidad is stored as text, and here it is converted to Decimal. Text that cannot be
        ' converted throws.
        Dim f_cantidad As Decimal = dettransferencia.Rows(Linea - 1)("Cantidad")
        CType(TxtMoneda3, TextBox).Text = f_cantidad
        TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
        ' In modify mode the quantity is saved in CantidadTransferida before the user edits it.
        ' Thanks to Option Compare Text, the caption comparison ignores case.
        If cmdGrabar.Text = "&GrabarMod." Then
            CantidadTransferida = CType(TxtMoneda3, TextBox).Text
        End If
        Dim f_costo As Decimal = dettransferencia.Rows(Linea - 1)("Costo")
        CType(TxtMoneda4, TextBox).Text = f_costo
        TxtMoneda4.TextoSQL(CType(TxtMoneda4, TextBox).Text)
        CType(TxtMoneda6, TextBox).Text = dettransferencia.Rows(Linea - 1)("Total")
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        ' The checks run in this order: product first, then quantity, then cost. The first failure
        ' shows a message, moves focus to that field and stops without saving.
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
        Else
            ' Blank quantity or cost becomes 0 first, so the numeric comparisons below convert the
            ' text without failing. A value such as "0.00" also equals 0 and is rejected.
            If CType(TxtMoneda3, TextBox).Text = "" Then CType(TxtMoneda3, TextBox).Text = 0
            If CType(TxtMoneda4, TextBox).Text = "" Then CType(TxtMoneda4, TextBox).Text = 0
            If CType(TxtMoneda3, TextBox).Text = 0 Then
                Mensaje("Ingrese la cantidad")
                TxtMoneda3.Focus()
            Else
                If CType(TxtMoneda4, TextBox).Text = 0 Then
                    Mensaje("Ingrese el Costo")
                    TxtMoneda4.Focus()
                Else
                    If CType(TxtMoneda3, TextBox).Text = 0 And CType(TxtMoneda4, TextBox).Text = 0 Then
                        Mensaje("Debe cargar valores numéricos en una columna")
                        TxtMoneda3.Focus()
                    Else
                        ' The row is written first, then the grid style is rebuilt, and then the
                        ' table is bound. The table must already be in myDataSet, which
                        ' MakeDataSet ensures, before Tables("dettransferencia") can return it.
                        MakeDataSet()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.Tables("dettransferencia")
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
