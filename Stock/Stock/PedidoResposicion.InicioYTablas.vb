' Prepares a Windows Forms form that holds a product grid with columns SUC1 to SUC34 plus a total,
' and a second grid of per-SUCURSAL quantities and dates. _Load fixes the order of setup:
' AsignarEventos styles the direct child controls and wires Escape to close, Limpiar resets inputs
' and working tables, texto builds the detConci and detVencimiento schemas and sets captions,
' Configuraciones applies per-user settings from ElriVo.xml, and Nuevo runs last. The colors that
' Configuraciones stores in TopLeftColor and BottomRightColor are the ones OnPaintBackground draws
' with, so the background follows the file once loading finishes.
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the add elements under
    ''' configuration/Usuario. A ConciliacionDebitos key maximizes the window, and the two color
    ''' keys set the gradient ends by color name. Keys that match nothing are ignored. If
    ''' configuration or Usuario is absent, or an add element has no key attribute, a
    ''' NullReferenceException is raised.
    ''' </summary>
    Public Sub Configuraciones()
        Dim m_Assembly As System.Reflection.Assembly

        m_Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim m_FileProducto As FileInfo

        m_FileProducto = New FileInfo(System.IO.Path.GetDirectoryName(m_Assembly.Location) & "\ElriVo.xml")
        Dim m_xmld As XmlDocument
        Dim m_node As XmlNode
        'Creamos una nueva instancia del objeto XmlDocument pasándole la ruta del fichero
        m_xmld = New XmlDocument()
        ' With no resolver, Load does not fetch external resources such as DTDs or entity files
        ' that the document refers to.
        m_xmld.XmlResolver = Nothing

        m_xmld.Load(m_FileProducto.FullName)
        'Leemos cada nodo de la lista
        For Each m_node In m_xmld.Item("configuration").Item("Usuario")

            'buscamos nodos con nombre add
            If m_node.Name = "add" Then
                ' Each key is tested separately, so repeated add elements apply in file order and
                ' the last value for a key wins.
                If m_node.Attributes.GetNamedItem("key").Value = "ConciliacionDebitos" Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                If m_node.Attributes.GetNamedItem("key").Value = "ConciliacionDebitosColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(m_node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If m_node.Attributes.GetNamedItem("key").Value = "ConciliacionDebitosColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(m_node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, in place of the default background fill. Any exception
    ''' while painting is swallowed, and the brush is always disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl. Controls nested inside a GroupBox or panel are
    ''' not styled and do not get the Escape handler. Types are matched by exact class name, so a
    ''' subclass with a different name is skipped. Calling this twice on the same container attaches
    ''' Salir twice.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim unControl As Control
        Dim fun As New Funcion.Funcion

        Dim f1, f2, f3, f4 As Single
        ' Each font size is the configured size plus a quarter point, so a TAMANO1 of 8 gives
        ' 8.25. The sum is computed as Double and stored as Single.
        f1 = CDbl(TAMANO1) + 0.25
        f2 = CDbl(TAMANO2) + 0.25
        f3 = CDbl(TAMANO3) + 0.25
        f4 = CDbl(TAMANO4) + 0.25
        For Each unControl In elControl.Controls

            ' Every direct child gets the handler, so pressing Escape in any of them closes the
            ' form.
            AddHandler unControl.KeyPress, AddressOf Salir

            ' Input-style controls share size f1 and color CONCOLOR1. CheckBox uses f1 with
            ' CONCOLOR4, labels and group boxes use f2 with CONCOLOR2, and buttons use f3 with
            ' CONCOLOR3. f4 is computed but goes to no control.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Or unControl.GetType.Name = "TxtMoneda" Or unControl.GetType.Name = "DataGrid" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The form's Funcion helper splits the stored color value into red, green and
                ' blue, which FromArgb rebuilds as an opaque color.
                unControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", f2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))

            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", f3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when the pressed character is ASCII 27 (Escape). Every other key passes
    ''' through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Limpiar needs dtStock, dtDetalle, dtVenta, dtSaldo and dtVencimiento to exist before it
    ''' clears their rows. Configuraciones runs after AsignarEventos, so window and gradient
    ''' settings are applied once the controls are styled.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Nuevo()
    End Sub
    Private Sub _Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Closed
        ' Disposes the form's resources as soon as it has closed, so the instance cannot be shown
        ' again.
        Me.Dispose(True)
    End Sub
    ''' <summary>
    ''' The text "0" means there is nothing to show. Any other text appears in WinPopup1 under a
    ''' fixed title, showing and hiding itself with a fade speed of 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo Stock"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds detConci and detVencimiento on each call, which discards earlier rows, then sets
    ''' the captions. Labels marked with an asterisk indicate required fields.
    ''' </summary>
    Public Sub texto()

        MakeTable()
        MakeTableVencimiento()

        Label21.Text = "Laboratorio/Proveedor*"
        Label1.Text = "Comprobante *"
        Label3.Text = "Numero"
        Label14.Text = "Fecha de Pedido"
        Label7.Text = "Buscar Producto"

        CheckBox1.Text = "Laboratorio"

        cmdGrabar.Text = "&Procesar"
        cmdCancelar.Text = "&Cancelar"


    End Sub


#Region "Funciones Privadas"


    ''' <summary>
    ''' Builds a fresh detConci table, so the Clear that follows acts on an empty table. Column
    ''' order sets the column indexes: SUC13 is added after SUC34 and before TOTAL even though it is
    ''' declared later, and CONFIRMAR is last. TOTAL is Decimal and CONFIRMAR is Boolean, while
    ''' every SUC column holds text.
    ''' </summary>
    Private Sub MakeTable()

        Dim nume As New DataColumn("Lin", GetType(System.Int64))
        Dim COD As New DataColumn("CODESTADISTICO", GetType(System.Int64))
        Dim COdProducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim CodigoBarra As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim DesProd As New DataColumn("DESPRODUCTO", GetType(System.String))
        Dim Suc1 As New DataColumn("SUC1", GetType(System.String))
        Dim Suc2 As New DataColumn("SUC2", GetType(System.String))
        Dim Suc3 As New DataColumn("SUC3", GetType(System.String))
        Dim Suc4 As New DataColumn("SUC4", GetType(System.String))
        Dim Suc5 As New DataColumn("SUC5", GetType(System.String))
        Dim Suc6 As New DataColumn("SUC6", GetType(System.String))
        Dim Suc7 As New DataColumn("SUC7", GetType(System.String))
        Dim Suc8 As New DataColumn("SUC8", GetType(System.String))
        Dim Suc9 As New DataColumn("SUC9", GetType(System.String))
        Dim Suc10 As New DataColumn("SUC10", GetType(System.String))
        Dim Suc31 As New DataColumn("SUC31", GetType(System.String))
        Dim Suc32 As New DataColumn("SUC32", GetType(System.String))
        Dim Suc34 As New DataColumn("SUC34", GetType(System.String))
        Dim Total As New DataColumn("TOTAL", GetType(System.Decimal))
        Dim Suc13 As New DataColumn("SUC13", GetType(System.String))
        Dim dtcConfirmar As New DataColumn("CONFIRMAR", GetType(System.Boolean))

        detConci = New DataTable("detConci")
        detConci.Clear()
        detConci.Columns.Add(nume)
        detConci.Columns.Add(COD)
        detConci.Columns.Add(COdProducto)
        detConci.Columns.Add(CodigoBarra)
        detConci.Columns.Add(DesProd)
        detConci.Columns.Add(Suc1)
        detConci.Columns.Add(Suc2)
        detConci.Columns.Add(Suc3)


        detConci.Columns.Add(Suc4)
        detConci.Columns.Add(Suc5)
        detConci.Columns.Add(Suc6)
        detConci.Columns.Add(Suc7)
        detConci.Columns.Add(Suc8)
        detConci.Columns.Add(Suc9)
        detConci.Columns.Add(Suc10)
        detConci.Columns.Add(Suc31)
        detConci.Columns.Add(Suc32)
        detConci.Columns.Add(Suc34)
        detConci.Columns.Add(Suc13)
        detConci.Columns.Add(Total)
        detConci.Columns.Add(dtcConfirmar)

    End Sub

    ''' <summary>
    ''' Resets the form for a new entry: it empties the text boxes, the TxtMoneda fields and the
    ''' labels, clears the rows of the working tables, sets acumulado, cant and EstadoDetalle to
    ''' zero, unbinds dgDetalle and hides TxtMoneda2 and CheckBox5. Row clearing keeps each table's
    ''' columns.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' TextBox3 is cleared again further down, so only TextBox7 keeps today's date in the
        ' current culture's short format.
        TextBox3.Text = Today().ToShortDateString()
        TextBox7.Text = Today().ToShortDateString()
        Label2.Text = ""
        Label4.Text = ""
        TextBox5.Text = ""
        Label22.Text = ""
        dtStock.Rows.Clear()
        dtDetalle.Rows.Clear()
        dtVenta.Rows.Clear()
        dtSaldo.Rows.Clear()
        dtVencimiento.Rows.Clear()
        acumulado = 0
        Me.cant = 0
        TxtMoneda2.Visible = False
        CheckBox5.Visible = False
        ' Unbinding dgDetalle before its table is refilled keeps the grid from showing stale rows.
        Me.dgDetalle.DataSource = Nothing
        Me.TextBox2.Focus()
        EstadoDetalle = 0
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox6.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda60.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda60.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda23.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda26.Text = ""
        TxtMoneda27.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda59.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda37.Text = ""
        TxtMoneda38.Text = ""
        TxtMoneda39.Text = ""
        TxtMoneda40.Text = ""
        TxtMoneda41.Text = ""
        TxtMoneda42.Text = ""
        TxtMoneda43.Text = ""
        TxtMoneda44.Text = ""
        TxtMoneda45.Text = ""
        TxtMoneda46.Text = ""
        TxtMoneda61.Text = ""
        TxtMoneda47.Text = ""
        TxtMoneda48.Text = ""
        TxtMoneda49.Text = ""
        TxtMoneda50.Text = ""
        TxtMoneda51.Text = ""
        TxtMoneda52.Text = ""
        TxtMoneda53.Text = ""
        TxtMoneda54.Text = ""
        TxtMoneda55.Text = ""
        TxtMoneda56.Text = ""
        TxtMoneda57.Text = ""
        TxtMoneda58.Text = ""

    End Sub
#End Region

    ''' <summary>
    ''' Builds an unnamed dtDetalle with the same product and SUC columns as detConci, but without
    ''' Lin or CONFIRMAR, and with TOTAL stored as text rather than Decimal.
    ''' </summary>
    Private Sub MakeTableDetalle()

        Dim CODSTADISTICO As New DataColumn("CODESTADISTICO", GetType(System.Int64))
        Dim coddprod As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim codBar As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim desc As New DataColumn("DESPRODUCTO", GetType(System.String))
        Dim SUC1 As New DataColumn("SUC1", GetType(System.String))
        Dim SUC2 As New DataColumn("SUC2", GetType(System.String))
        Dim SUC3 As New DataColumn("SUC3", GetType(System.String))
        Dim SUC4 As New DataColumn("SUC4", GetType(System.String))
        Dim SUC5 As New DataColumn("SUC5", GetType(System.String))
        Dim SUC6 As New DataColumn("SUC6", GetType(System.String))
        Dim SUC7 As New DataColumn("SUC7", GetType(System.String))
        Dim SUC8 As New DataColumn("SUC8", GetType(System.String))
        Dim SUC9 As New DataColumn("SUC9", GetType(System.String))
        Dim SUC10 As New DataColumn("SUC10", GetType(System.String))
        Dim SUC31 As New DataColumn("SUC31", GetType(System.String))
        Dim SUC32 As New DataColumn("SUC32", GetType(System.String))
        Dim SUC34 As New DataColumn("SUC34", GetType(System.String))
        Dim SUC13 As New DataColumn("SUC13", GetType(System.String))
        Dim TOTALES As New DataColumn("TOTAL", GetType(System.String))

        dtDetalle = New DataTable
        dtDetalle.Clear()
        dtDetalle.Columns.Add(CODSTADISTICO)
        dtDetalle.Columns.Add(coddprod)
        dtDetalle.Columns.Add(codBar)
        dtDetalle.Columns.Add(desc)

        dtDetalle.Columns.Add(SUC1)
        dtDetalle.Columns.Add(SUC2)
        dtDetalle.Columns.Add(SUC3)

        dtDetalle.Columns.Add(SUC4)
        dtDetalle.Columns.Add(SUC5)
        dtDetalle.Columns.Add(SUC6)
        dtDetalle.Columns.Add(SUC7)
        dtDetalle.Columns.Add(SUC8)
        dtDetalle.Columns.Add(SUC9)
        dtDetalle.Columns.Add(SUC10)
        dtDetalle.Columns.Add(SUC31)
        dtDetalle.Columns.Add(SUC32)
        dtDetalle.Columns.Add(SUC34)
        dtDetalle.Columns.Add(SUC13)
        dtDetalle.Columns.Add(TOTALES)

    End Sub

    ''' <summary>
    ''' The table name detVencimiento must match the MappingName in MakeStyleVencimiento for the
    ''' grid style to apply. CANTIDAD and FECHAVCTO are stored as strings, so values are neither
    ''' checked nor sorted as numbers or dates.
    ''' </summary>
    Private Sub MakeTableVencimiento()

        Dim nume As New DataColumn("Linea", GetType(System.Int64))
        Dim COdProducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim Suc1 As New DataColumn("SUCURSAL", GetType(System.String))
        Dim Cantidad As New DataColumn("CANTIDAD", GetType(System.String))
        Dim Vto As New DataColumn("FECHAVCTO", GetType(System.String))

        detVencimiento = New DataTable("detVencimiento")

        detVencimiento.Clear()
        detVencimiento.Columns.Add(nume)
        detVencimiento.Columns.Add(COdProducto)
        detVencimiento.Columns.Add(Suc1)
        detVencimiento.Columns.Add(Cantidad)
        detVencimiento.Columns.Add(Vto)

    End Sub

    ''' <summary>
    ''' Builds one table style for dgVencimientos that shows Linea, SUCURSAL, CANTIDAD and FECHAVCTO
    ''' at fixed widths. CODPRODUCTO gets no column style, so it stays hidden while it remains in
    ''' the table.
    ''' </summary>
    Private Sub MakeStyleVencimiento()

        Dim myGridTableStyled As New DataGridTableStyle
        ' The style binds only when this name equals the TableName of the table bound to the grid,
        ' here detVencimiento.
        myGridTableStyled.MappingName = "detVencimiento"

        myGridTableStyled.AlternatingBackColor = Color.LightGray

        'aqui le digo el nombre de comluma donde debera verse
        Dim TStyleColumn1 As New DataGridTextBoxColumn
        TStyleColumn1 = New DataGridTextBoxColumn
        TStyleColumn1.MappingName = "Linea"
        TStyleColumn1.HeaderText = "Nº"
        TStyleColumn1.Width = 10
        myGridTableStyled.GridColumnStyles.Add(TStyleColumn1)

        'aqui le digo el nombre de comluma donde debera verse
        Dim TStyleColumn2 As New DataGridTextBoxColumn
        TStyleColumn2 = New DataGridTextBoxColumn
        TStyleColumn2.MappingName = "SUCURSAL"
        TStyleColumn2.HeaderText = "SUCURSAL"
        TStyleColumn2.Width = 150
        TStyleColumn2.ReadOnly = False
        myGridTableStyled.GridColumnStyles.Add(TStyleColumn2)

        Dim TStyleColumn3 As New DataGridTextBoxColumn
        TStyleColumn3 = New DataGridTextBoxColumn
        TStyleColumn3.MappingName = "CANTIDAD"
        TStyleColumn3.HeaderText = "CANTIDAD"
        TStyleColumn3.Width = 60
        TStyleColumn3.ReadOnly = False
        myGridTableStyled.GridColumnStyles.Add(TStyleColumn3)

        Dim TStyleColumn4 As New DataGridTextBoxColumn
        TStyleColumn4 = New DataGridTextBoxColumn
        TStyleColumn4.MappingName = "FECHAVCTO"
        TStyleColumn4.HeaderText = "FECHA"
        TStyleColumn4.Width = 90
        TStyleColumn4.ReadOnly = False
        myGridTableStyled.GridColumnStyles.Add(TStyleColumn4)

        myGridTableStyled.SelectionBackColor = Color.SteelBlue
        myGridTableStyled.HeaderFont = New Font("Microsoft Sans Serif", 7, FontStyle.Bold)
        ' Clearing first keeps the grid from holding a second style with the same MappingName,
        ' which the style collection would reject.
        Me.dgVencimientos.TableStyles.Clear()
        Me.dgVencimientos.TableStyles.Add(myGridTableStyled)
        ' A read-only grid blocks editing of every cell even though the column styles are set to
        ' ReadOnly = False.
        Me.dgVencimientos.ReadOnly = True
        ' The style object is already in the grid's collection, so this later setting still turns
        ' off header-click sorting.
        myGridTableStyled.AllowSorting = False

    End Sub

End Class
End Namespace
