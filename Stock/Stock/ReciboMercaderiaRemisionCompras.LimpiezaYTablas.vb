' Supports a goods-receipt form by styling its child controls, closing the form on Escape, showing
' popup messages and painting a diagonal gradient background. It also clears the entry fields and
' data bindings, switches the buttons between a browse state and an edit state, and builds three
' in-memory DataTables for receipt detail. Detail rows are written from the entry fields into
' detRecepcion by MakeDataSet or MakeDataSet2. These share form state: EstadoDetalle = 2 means
' overwrite the row at Linea (1-based), and any other value appends a row. detRecepcion must
' already exist (MakeTable) before limpiar or either writer touches its Rows.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports Funcion.Cadena
Imports Funcion.VariablesCompartidas
Imports Funcion.UnMsgBox
Imports System.Drawing.Drawing2D

Imports System.Windows.Forms

Imports System.Drawing.Printing


Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles only the direct children of elControl, not controls nested deeper, which is why _Load
    ''' calls it once for the form and again for GroupBox1. Controls are matched by their exact
    ''' runtime type name, so a subclass with a different class name gets no font or color. Each
    ''' font is 0.25 point above its TAMANO value; for example, TAMANO1 = 8 gives 8.25 pt text
    ''' boxes.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        ' Used only to split each stored color setting into red, green and blue components for
        ' Color.FromArgb.
        Dim signos As Funcion.Funcion = New Funcion.Funcion
        Dim tamaño1, tamaño2, tamaño3, tamaño4 As Single
        tamaño1 = TAMANO1 + 0.25
        tamaño2 = TAMANO2 + 0.25
        tamaño3 = TAMANO3 + 0.25
        tamaño4 = TAMANO4 + 0.25
        Dim c As Control
        For Each c In elControl.Controls
            ' Every child gets the Escape handler, whatever its type; calling this twice on the
            ' same container attaches Salir twice.
            AddHandler c.KeyPress, AddressOf Me.Salir 'AddHandler sirve para darle eventos a lo que se extrajo
            ' GroupBox and DataGrid share the input-field size and color; Or evaluates every
            ' comparison, which only costs time.
            If (c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or c.GetType.Name = "DataGrid" Or c.GetType.Name = "GroupBox") Then
                c.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(signos.ColorRed(CONCOLOR1), signos.ColorGreen(CONCOLOR1), signos.ColorBlue(CONCOLOR1))
            End If
            If (c.GetType.Name = "Label" Or c.GetType.Name = "Panel") Then
                c.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(signos.ColorRed(CONCOLOR2), signos.ColorGreen(CONCOLOR2), signos.ColorBlue(CONCOLOR2))
            End If
            ' FlatCheckBox is matched by name alongside CheckBox so both get CONCOLOR4.
            If (c.GetType.Name = "CheckBox" Or c.GetType.Name = "FlatCheckBox") Then
                c.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(signos.ColorRed(CONCOLOR4), signos.ColorGreen(CONCOLOR4), signos.ColorBlue(CONCOLOR4))
            End If
            ' Buttons get their own size and color (tamaño3, CONCOLOR3); tamaño4 is computed above
            ' but not applied here.
            If (c.GetType.Name = "Button") Then
                c.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(signos.ColorRed(CONCOLOR3), signos.ColorGreen(CONCOLOR3), signos.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Key code 27 is the ASCII Escape character, so pressing Esc in any styled control closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' The string "0" acts as a no-message value, and nothing is shown. Any other text, including
    ''' an empty string, goes to WinPopup1 with auto show and auto hide enabled.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If (mensaje_desplegar <> "0") Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Repaints first so the new gradient shows at once, then keeps each color's Name. That is the
    ''' known-color name, or a hex ARGB string for custom colors, in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Replaces the default background entirely, since the base method is not called.
    ''' LinearGradientBrush throws on a zero-width or zero-height rectangle (for example, a
    ''' minimized form), and the inner Catch lets such a paint pass leave the background unfilled.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim MyLinearGradientBrush As System.Drawing.Brush = Nothing
        Try
            Try
                MyLinearGradientBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(MyLinearGradientBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' Disposal sits in Finally so the GDI+ brush is released even when the fill fails.
            If MyLinearGradientBrush IsNot Nothing Then MyLinearGradientBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to an empty entry state, clearing header fields, detail grid, detail table,
    ''' totals and labels, and resets which fields the user may edit.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' TextBox3 to TextBox5 keep their contents while generaremision is non-zero.
        If generaremision = 0 Then
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
        End If

        TextBox6.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ' Numeric fields reset to "0" rather than empty, and TextBox17 to "001". limpiar_informe
        ' below writes the same values again for TextBox14 to TextBox22.
        TextBox13.Text = "0"
        TextBox17.Text = "001"
        TextBox14.Text = "0"

        TextBox15.Text = "0"

        TextBox16.Text = "0"

        TextBox18.Text = "0"
        TextBox19.Text = "0"
        TextBox20.Text = "0"
        TextBox21.Text = "0"
        TextBox22.Text = "0"

        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox35.Text = ""
        ' Table styles are dropped before unbinding so a later binding starts without earlier
        ' column layouts.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        ' Only rows are removed and the columns stay. The writers number new rows as Count + 1, so
        ' the next appended line gets Lin = 1.
        detRecepcion.Rows.Clear()

        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        limpiar_informe()
        Label19.Text = ""
        Label20.Text = ""
        Label31.Text = ""
        Label57.Text = ""

        cmdGrabar.Text = ""
        ' Edit permissions after clearing: TextBox17 editable, TextBox2, TextBox6 and TextBox35
        ' locked, CheckBox1 unchecked but usable, TxtMoneda11 and TxtMoneda12 hidden.
        TextBox17.Enabled = True
        TextBox2.Enabled = False
        TextBox6.Enabled = False
        CheckBox1.Checked = False
        CheckBox1.Enabled = True
        TextBox35.Enabled = False
        TxtMoneda11.Visible = False
        TxtMoneda12.Visible = False
    End Sub
    ''' <summary>
    ''' Blanks the summary labels, restores the fixed captions on Label13, Label14 and Label21, and
    ''' zeroes the counters. TextBox17 returns to "001".
    ''' </summary>
    Public Sub limpiar_informe()
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label22.Text = ""
        Label23.Text = ""


        Label13.Text = "LINEA"
        Label14.Text = "RUBRO"
        Label21.Text = "COMPRA"

        TextBox14.Text = "0"
        TextBox15.Text = "0"
        TextBox16.Text = "0"

        TextBox17.Text = "001"
        TextBox18.Text = "0"
        TextBox19.Text = "0"
        TextBox20.Text = "0"
        TextBox21.Text = "0"
        TextBox22.Text = "0"

    End Sub

    ''' <summary>
    ''' Removing the bindings lets these boxes be bound again. WinForms throws if a second binding
    ''' is added to the same property of a control.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()

        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same purpose for the header text boxes, labels and both check boxes. This must run before
    ''' their bindings are re-added to the same properties.
    ''' </summary>
    Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox17.DataBindings.Clear()
        Me.TextBox29.DataBindings.Clear()
        Me.TextBox30.DataBindings.Clear()
        Me.TextBox31.DataBindings.Clear()
        Me.TextBox35.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()
        Me.Label57.DataBindings.Clear()

        Me.CheckBox2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Resets only the product-line entry (TextBox9 text and Tag, TextBox10, four currency boxes),
    ''' puts Volcar1 in front of Volcar2, and leaves the header untouched.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox9.Tag() = ""

        TextBox10.Text = ""

        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda13.Text = ""
    End Sub
    ''' <summary>
    ''' Sets fixed captions and initial layout: two decimals on five currency boxes, several helper
    ''' fields hidden, and CheckBox2 bold red.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Proveedor"

        Label2.Text = "Tipo de Comprobante "
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Motivo"
        Label24.Text = "Pendientes"
        Label10.Text = "Comprados"
        Label11.Text = "Recibidos"
        Label32.Text = "Sucursal"

        Button2.Text = "MOSTRAR!!!"


        ' TxtMonedaDecimales takes a string, hence CStr.
        TxtMoneda1.TxtMonedaDecimales = CStr(2)
        TxtMoneda2.TxtMonedaDecimales = CStr(2)
        TxtMoneda3.TxtMonedaDecimales = CStr(2)
        TxtMoneda4.TxtMonedaDecimales = CStr(2)
        TxtMoneda13.TxtMonedaDecimales = CStr(2)
        txtFocus.Visible = True
        ' The integer becomes the text "0". TxtMoneda1 stays hidden, but MakeDataSet uses it to
        ' format the total before storing it.
        TxtMoneda1.Text = 0
        TxtMoneda1.Visible = False
        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox13.Visible = False
        TextBox11.Visible = False
        GroupBox2.Visible = False
        CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        CheckBox2.ForeColor = System.Drawing.Color.Red

    End Sub
    ''' <summary>
    ''' Browse state: new, delete, search and navigation are on; modify, save and cancel are off;
    ''' the save button's caption is emptied.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False

        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = True
        Volcar2.Visible = True

        cmdGrabar.Text = ""
    End Sub
    ''' <summary>
    ''' Edit state, the reverse of HabilitarBotones. Only save and cancel are active, and the
    ''' "&amp;" in "&amp;Grabar" makes Alt+G the save shortcut.
    ''' </summary>
    Sub DeshabilitarBotones()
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        cmdGrabar.Text = "&Grabar"
    End Sub

#Region "evento load"

    ''' <summary>
    ''' Styling runs first so later steps work on already-styled controls. The form and GroupBox1
    ''' are styled separately because AsignarEventos is not recursive.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)

        AsignarEventos(GroupBox1)

        ' Browse state is set before Configuraciones and before the fields are cleared.
        HabilitarBotones()
        Configuraciones()

        cmdImprimir.Visible = False
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        RecepcionTotal()
        ' Read-only is set last so that TxtMoneda2, TxtMoneda3 and TxtMoneda4 take values only
        ' from code, not from typing.
        TxtMoneda3.ReadOnly = True
        TxtMoneda2.ReadOnly = True
        TxtMoneda4.ReadOnly = True

    End Sub
#End Region
    'Formato para Fecha
    Private Function funFecha() As String
        ' Builds a day/month/year string with two-digit day and month and four-digit year. The
        ' slashes are joined literally, so the result does not depend on the culture's date
        ' format.
        Dim lsFecha As String
        lsFecha = Format(Now, "dd")
        lsFecha = lsFecha & "/" & Format(Now, "MM")
        lsFecha = lsFecha & "/" & Format(Now, "yyyy")
        funFecha = lsFecha
    End Function

#Region "Tablas"
    ''' <summary>
    ''' Creates a new, empty detRecepcion with 15 columns, replacing any earlier instance. The
    ''' columns are added in a different order from their declarations (CodProducto after Eliminado,
    ''' TotalRecepcion before Pendientes), and that order is what positional access and default grid
    ''' columns see. Quantities and costs are held as strings, while Lin, CodProducto and Eliminado
    ''' are numeric.
    ''' </summary>
    Private Sub MakeTable()
        detRecepcion = New DataTable("detRecepcion")

        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colCodProd As New DataColumn("Codigo", GetType(String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim colCantCompra As New DataColumn("CantidadCompra", GetType(String))
        Dim colCantRecibida As New DataColumn("CantidadRecibida", GetType(String))
        Dim colCantRecibir As New DataColumn("CantidadARecibir", GetType(String))
        Dim colCodRemision As New DataColumn("CodRemision", GetType(String))
        Dim colEliminado As New DataColumn("Eliminado", GetType(Short))
        Dim colUltimoC As New DataColumn("CostoUltimo", GetType(String))
        Dim colPromedioC As New DataColumn("CostoPromedio", GetType(String))
        Dim colPorcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim colPendientes As New DataColumn("Pendientes", GetType(String))
        Dim colTotalRecepcion As New DataColumn("TotalRecepcion", GetType(String))
        Dim colLINEAPEDIDO As New DataColumn("LINEAPEDIDO", GetType(String))
        With detRecepcion
            .Columns.Add(colLin)
            .Columns.Add(colCodProd)
            .Columns.Add(colDescripcion)
            .Columns.Add(colCantCompra)
            .Columns.Add(colCantRecibida)
            .Columns.Add(colCantRecibir)
            .Columns.Add(colCodRemision)
            .Columns.Add(colEliminado)
            .Columns.Add(colCodProducto)
            .Columns.Add(colUltimoC)
            .Columns.Add(colPromedioC)
            .Columns.Add(colPorcencomi)
            .Columns.Add(colTotalRecepcion)
            .Columns.Add(colPendientes)
            .Columns.Add(colLINEAPEDIDO)
        End With
    End Sub
    ''' <summary>
    ''' Builds the 9-column DetRecepcionCompras table. In it CodRemision is Long, whereas
    ''' detRecepcion holds it as String.
    ''' </summary>
    Private Sub MakeTableDetRecepciones()
        DetRecepcionCompras = New DataTable("DetRecepcionCompras")

        Dim colRecepción As New DataColumn("Recep", GetType(Long))
        Dim colCodProd As New DataColumn("Codigo", GetType(String))
        Dim colCodRemision As New DataColumn("CodRemision", GetType(Long))

        Dim colCodSucursal As New DataColumn("CodSucursal", GetType(String))
        Dim colDesSucursal As New DataColumn("DesSucursal", GetType(String))
        Dim colCantRecibida As New DataColumn("CantidadRecibida", GetType(String))
        Dim FechaRecepcion As New DataColumn("FechaRecepcion", GetType(String))
        Dim NumRemision As New DataColumn("NumRemision", GetType(String))
        Dim colLINEAPEDIDO As New DataColumn("LINEAPEDIDO", GetType(String))
        With DetRecepcionCompras
            .Columns.Add(colRecepción)

            .Columns.Add(colCodProd)
            .Columns.Add(colCantRecibida)
            .Columns.Add(colCodSucursal)
            .Columns.Add(colDesSucursal)
            .Columns.Add(colCodRemision)
            .Columns.Add(FechaRecepcion)
            .Columns.Add(NumRemision)
            .Columns.Add(colLINEAPEDIDO)

        End With
    End Sub




    ''' <summary>
    ''' Builds the 12-column detRecepcionDetCompras table, numbered by "Com". It has no
    ''' CantidadARecibir, CostoPromedio or LINEAPEDIDO columns, and TotalRecepcion is Decimal.
    ''' </summary>
    Private Sub MakeTableDetCompra()
        detRecepcionDetCompras = New DataTable("detRecepcionDetCompras")

        Dim colLin As New DataColumn("Com", GetType(Long))
        Dim colCodProd As New DataColumn("Codigo", GetType(String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim colCantCompra As New DataColumn("CantidadCompra", GetType(String))
        Dim colCantRecibida As New DataColumn("CantidadRecibida", GetType(String))
        Dim colCodRemision As New DataColumn("CodRemision", GetType(String))
        Dim colEliminado As New DataColumn("Eliminado", GetType(Short))
        Dim colUltimoC As New DataColumn("UltimoCosto", GetType(String))
        Dim colPorcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim colPendientes As New DataColumn("Pendientes", GetType(String))
        Dim colTotalRecepcion As New DataColumn("TotalRecepcion", GetType(Decimal))

        With detRecepcionDetCompras
            .Columns.Add(colLin)
            .Columns.Add(colCodProd)
            .Columns.Add(colDescripcion)
            .Columns.Add(colCantCompra)
            .Columns.Add(colCantRecibida)

            .Columns.Add(colCodRemision)
            .Columns.Add(colEliminado)
            .Columns.Add(colCodProducto)
            .Columns.Add(colUltimoC)

            .Columns.Add(colPorcencomi)
            .Columns.Add(colPendientes)
            .Columns.Add(colTotalRecepcion)
        End With
    End Sub

#End Region

#Region "MakeDataSet"

    ''' <summary>
    ''' Writes the current entry fields into detRecepcion, like MakeDataSet but without first
    ''' attaching the table to myDataSet. With EstadoDetalle = 2 it overwrites line Linea; otherwise
    ''' it appends a new line numbered Count + 1. lineaPedido defaults to 0.
    ''' </summary>
    Private Sub MakeDataSet2(Optional ByVal lineaPedido As Integer = 0)
        Dim FilaDetalle As DataRow
        If EstadoDetalle = 2 Then
            ' Linea is 1-based, so Linea = 3 edits Rows(2). A Linea of 0 or beyond the row count
            ' throws.
            detRecepcion.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadCompra") = TxtMoneda3.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Pendientes") = cantPendiente
            ' The edited row stores cantRecibida + cantRecepcion as CantidadRecibida, cantRecibida
            ' as CantidadARecibir and TotalRecepcion, and cantPendiente as Pendientes.
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadRecibida") = (cantRecibida + cantRecepcion)
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadARecibir") = cantRecibida
            detRecepcion.Rows(Me.Linea - 1).Item("LINEAPEDIDO") = lineaPedido

            detRecepcion.Rows(Me.Linea - 1).Item("CodRemision") = TextBox12.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Eliminado") = 0
            ' The product key comes from Validar_Tabla, looked up with TextBox9 as the CODIGOBARRA
            ' value for EmpCodigo.
            detRecepcion.Rows(Me.Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

            detRecepcion.Rows(Me.Linea - 1).Item("TotalRecepcion") = cantRecibida
            ' The edited index is kept in ultimaLinea (Linea 3 gives 2). Linea and EstadoDetalle
            ' then go back to 0, so the next call appends unless edit mode is set again.
            ultimaLinea = Me.Linea - 1
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' With 4 rows loaded, cant = 5: the new row gets Lin 5 and sits at index 4, because
            ' Rows.Add appends at the end.
            Dim cant As Integer = detRecepcion.Rows.Count + 1 ' obtenemos la cantidad de Registros cargados en la tabla
            Dim Total As String

            FilaDetalle = detRecepcion.NewRow               'CReamos una nueva fila 
            FilaDetalle("Lin") = cant
            detRecepcion.Rows.Add(FilaDetalle)              ' agregamos la fila
            detRecepcion.Rows(cant - 1).Item("Codigo") = TextBox9.Text
            detRecepcion.Rows(cant - 1).Item("Descripcion") = TextBox10.Text
            detRecepcion.Rows(cant - 1).Item("CantidadCompra") = TxtMoneda3.Text
            detRecepcion.Rows(cant - 1).Item("CantidadRecibida") = TxtMoneda2.Text
            detRecepcion.Rows(cant - 1).Item("CantidadARecibir") = TxtMoneda13.Text

            detRecepcion.Rows(cant - 1).Item("CodRemision") = TextBox12.Text
            detRecepcion.Rows(cant - 1).Item("Eliminado") = 0
            detRecepcion.Rows(cant - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

            ' CLng throws if TextBox1 is empty or not numeric. The total is fetched only after
            ' CodProducto is stored, because it is read back from the new row.
            Total = sentRecepcionMercaderia.Producto_TotalEnt(CLng(TextBox1.Text), detRecepcion.Rows(cant - 1).Item("CodProducto"), EmpCodigo)
            ' Dots become commas before the total passes through TxtMoneda1, for example "12.5" to
            ' "12,5". The comma-form text is what is saved in TotalRecepcion.
            TxtMoneda1.Text = Total.Replace(".", ",")
            detRecepcion.Rows(cant - 1).Item("TotalRecepcion") = TxtMoneda1.Text
            detRecepcion.Rows(cant - 1).Item("Pendientes") = TxtMoneda4.Text

            detRecepcion.Rows(cant - 1).Item("LINEAPEDIDO") = lineaPedido
            ' ultimaLinea is set to 0 after an append, so it holds an edited row's index only when
            ' the last call was an edit.
            ultimaLinea = 0


        End If

    End Sub

    ''' <summary>
    ''' Same row writer as MakeDataSet2, but it first makes sure detRecepcion belongs to myDataSet.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        Dim FilaDetalle As DataRow
        ' The check is by table name. Adding a table whose name already exists in the DataSet
        ' throws, so repeated calls add it only once.
        If Me.myDataSet.Tables.Contains("detRecepcion") = False Then

            Me.myDataSet.Tables.Add(detRecepcion)


        End If
        If EstadoDetalle = 2 Then
            detRecepcion.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadCompra") = TxtMoneda3.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Pendientes") = cantPendiente
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadRecibida") = (cantRecibida + cantRecepcion)
            ' In this writer the edited row stores cantRecepcion as CantidadARecibir and
            ' cantRecibida as TotalRecepcion.
            detRecepcion.Rows(Me.Linea - 1).Item("CantidadARecibir") = cantRecepcion
            detRecepcion.Rows(Me.Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            detRecepcion.Rows(Me.Linea - 1).Item("CodRemision") = TextBox12.Text
            detRecepcion.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detRecepcion.Rows(Me.Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            detRecepcion.Rows(Me.Linea - 1).Item("TotalRecepcion") = cantRecibida
            ' Records the edited index and leaves edit mode, so the next call without
            ' EstadoDetalle = 2 appends.
            ultimaLinea = Me.Linea - 1
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' New lines are numbered by position: Lin equals the row count after the add, and cant
            ' - 1 addresses the row just appended.
            Dim cant As Integer = detRecepcion.Rows.Count + 1 ' obtenemos la cantidad de Registros cargados en la tabla
            Dim Total As String

            FilaDetalle = detRecepcion.NewRow               'CReamos una nueva fila 
            FilaDetalle("Lin") = cant
            detRecepcion.Rows.Add(FilaDetalle)              ' agregamos la fila
            detRecepcion.Rows(cant - 1).Item("Codigo") = TextBox9.Text
            detRecepcion.Rows(cant - 1).Item("Descripcion") = TextBox10.Text
            detRecepcion.Rows(cant - 1).Item("CantidadCompra") = TxtMoneda3.Text
            detRecepcion.Rows(cant - 1).Item("CantidadRecibida") = TxtMoneda2.Text
            detRecepcion.Rows(cant - 1).Item("CantidadARecibir") = TxtMoneda13.Text
            detRecepcion.Rows(cant - 1).Item("CodRemision") = TextBox12.Text
            ' Eliminado is not set on appended rows here, so it stays DBNull until written
            ' elsewhere.
            detRecepcion.Rows(cant - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

            ' Needs the CodProducto just stored, and a numeric TextBox1; CLng throws on empty or
            ' non-numeric text.
            Total = sentRecepcionMercaderia.Producto_TotalEnt(CLng(TextBox1.Text), detRecepcion.Rows(cant - 1).Item("CodProducto"), EmpCodigo)
            TxtMoneda1.Text = Total.Replace(".", ",")
            detRecepcion.Rows(cant - 1).Item("TotalRecepcion") = TxtMoneda1.Text
            detRecepcion.Rows(cant - 1).Item("Pendientes") = TxtMoneda4.Text
            detRecepcion.Rows(cant - 1).Item("LINEAPEDIDO") = lineaPedido
            ultimaLinea = 0
        End If
    End Sub
#End Region


End Class
End Namespace
