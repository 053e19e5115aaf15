' Runs the header and detail entry of a stock transfer between an origin and a destination branch.
' On load it styles the controls, sets captions and decimal places, clears the form and reads the
' window state and gradient colours from ElriVo.xml. Detail lines are typed into the entry fields.
' agregarDetalle checks them, MakeDataSet writes them into the dettransferencia table inside
' myDataSet, and MakeDataStyle binds that table to dgDetalle. The shared fields Linea and
' EstadoDetalle tie CargarLinea to MakeDataSet, so that an edited line overwrites its row instead
' of being appended. Option Compare Text makes every string "=" and InStr in this file ignore
' case.
Option Compare Text

Imports vb = Microsoft.VisualBasic

Imports System.Data
Imports System.Data.OleDb

Imports System.Configuration.ConfigurationSettings

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Xml

Imports System.Drawing.Drawing2D

Imports LaMarvin.Windows.Forms

Imports System.Drawing.Printing
Imports System.IO
Namespace stock
Partial Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pops up a notice with the fixed title "ElriVo" that appears by itself and hides again.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    ''' <summary>
    ''' The repaint reads TopLeftColor.Color and BottomRightColor.Color directly, so it does not
    ''' depend on Color1 and Color2 being set first. Color.Name gives a known colour's name or, for
    ''' a custom colour, its ARGB as hex text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim loBrush As Brush = Nothing
        Try
            ' A zero-sized client area, as when the form is minimized, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then leaves the background
            ' unpainted and lets Finally run.
            loBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(loBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not loBrush Is Nothing Then loBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only the direct children of elControl are visited; controls inside a GroupBox or panel are
    ''' not reached because there is no recursion. Each call adds another Salir handler, so calling
    ''' it twice on the same parent makes Escape fire Salir twice.
    ''' </summary>
    Private Shadows Sub AsignarEventos(ByVal elControl As Control)
        Dim miFuncion As New Funcion.Funcion
        Dim miTamano1 As Single
        Dim miTamano2 As Single
        Dim miTamano3 As Single
        Dim miTamano4 As Single
        ' Each configured size is enlarged by a quarter point, e.g. TAMANO1 = 8 gives an 8.25 pt
        ' font.
        miTamano1 = TAMANO1 + 0.25
        miTamano2 = TAMANO2 + 0.25
        miTamano3 = TAMANO3 + 0.25
        miTamano4 = TAMANO4 + 0.25
        Dim c As Control
        For Each c In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir

            ' The match is on the exact runtime type name, so a subclass with a different name
            ' gets no styling even if it derives from TextBox.
            If c.GetType.Name = "TextBox" Or
                c.GetType.Name = "RadioButton" Or
                c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or
                c.GetType.Name = "DataGrid" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", miTamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each colour component is converted to Byte, so a component outside 0 to 255
                ' throws an OverflowException here.
                c.ForeColor = System.Drawing.Color.FromArgb(CType(CType(miFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(miFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(miFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If

            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then

                c.Font = New System.Drawing.Font("Microsoft Sans Serif", miTamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(CType(miFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(miFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(miFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", miTamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(CType(miFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(miFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(miFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", miTamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(CType(miFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(miFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(miFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Asc of the Escape character is 27, which equals Keys.Escape, so the character code can be
    ''' compared with the Keys value.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Tecla As Int16
        'Obtenemos el valor ASCII de la tecla presionada (e.KeyChar)
        Tecla = CShort(Microsoft.VisualBasic.Asc(e.KeyChar))

        'Preguntamos si la tecla presionada fue ESC

        If Tecla = Keys.Escape Then
            'Si la tecla es ESC cerramos el formulario
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Puts the whole form back to its empty state: header and detail fields, labels, bindings and
    ''' the visibility of optional fields.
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
        TextBox18.Text = ""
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
        ' With late binding the Integer 0 is stored as the text "0", so this field starts at zero
        ' instead of empty.
        TxtMoneda30.Text = 0

        Label1.Text = ""
        Label6.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        lblUsuario.Text = ""
        cmdGrabar.Text = ""
        TextBox12.Text = ""
        TextBox32.Text = ""
        TextBox39.Text = ""
        TextBox40.Text = ""
        TextBox41.Text = ""
        TextBox42.Text = ""
        Label53.Text = ""

        ' Clearing the bindings lets them be added again later. Adding a second binding for the
        ' same property of a control throws.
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

        CargarFormaPago = 3

        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the detail entry fields (code, description, quantity, cost and line total), so
    ''' the header and the grid stay as they are.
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

    End Sub

    ''' <summary>
    ''' Label captions are set here in code. The first three quantity fields and TxtMoneda26 use the
    ''' quantity precision; TxtMoneda20 is fixed at two decimals; the others use the amount
    ''' precision.
    ''' </summary>
    Private Sub Texto()

        Label5.Text = "Sucursal Origen"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha Inicio"
        Label7.Text = "Sucursal Destino"

        'Detalle
        Label8.Text = "Codigo"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Total"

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

    End Sub

    ''' <summary>
    ''' The "/" separator is joined in by hand, so the result is always dd/MM/yyyy with zero-padded
    ''' day and month, whatever the culture's date separator.
    ''' </summary>
    Private Function funFecha() As String

        Dim miFecha As String

        miFecha = Format(Now, "dd")
        miFecha = miFecha & "/" & Format(Now, "MM")
        miFecha = miFecha & "/" & Format(Now, "yyyy")

        funFecha = miFecha
    End Function

    ''' <summary>
    ''' Browse mode. The enabled state of every button here is the exact opposite of
    ''' DeshabilitarBotones, and the detail action pictures are hidden.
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
        btnEliminarRemision.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit mode. Navigation, search, new, modify and delete are locked; only Save and Cancel are
    ''' active, and the detail action pictures are shown.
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
        btnEliminarRemision.Enabled = False

    End Sub

    ''' <summary>
    ''' Order matters. Styling and captions come before limpiar, which then blanks fields and hides
    ''' optional ones. Configuraciones can throw if ElriVo.xml cannot be read, which stops the rest
    ''' of the load, including Nuevo.
    ''' </summary>
    Private Sub transferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)

        CargarDatos = True

        Configuraciones()

        MonedaPredeterminada()
        Nuevo()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. A missing file or a missing
    ''' configuration/Usuario element makes this throw. Each "add" node needs a key attribute.
    ''' </summary>
    Public Sub Configuraciones()
        Dim miXMl As Xml.XmlNode
        Dim dir As System.Reflection.Assembly
        Dim Ruta As String
        Dim Ruta_Final As String

        dir = Reflection.Assembly.GetExecutingAssembly
        Ruta = dir.Location
        Ruta_Final = Ruta

        Ruta_Final = Path.GetDirectoryName(Ruta)
        Dim ArchivoXml As New IO.FileInfo(Ruta_Final + "\ElriVo.xml")
        Dim ConArchivos As New XmlDocument

        ConArchivos.Load(ArchivoXml.FullName)
        Dim nodos1 As XmlElement = ConArchivos.Item("configuration").Item("Usuario")

        ' Recorro todos los nodos siguientes
        For Each miXMl In nodos1
            ' Because of Option Compare Text, key and value comparisons ignore case, so
            ' "transferencia" also matches. A matching key with no value attribute throws a
            ' NullReferenceException.
            If miXMl.Name = "add" Then
                If miXMl.Attributes.GetNamedItem("key").Value = "Transferencia" Then
                    If miXMl.Attributes.GetNamedItem("value").Value = "1" Then
                        ' Only the exact value "1" maximizes the form; any other text leaves it in
                        ' normal size.
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If miXMl.Attributes.GetNamedItem("key").Value = "TransferenciaColor1" Then
                    ' Known colour names resolve by name. The hex ARGB text that ColorChanged
                    ' stores for a custom colour is read back as ARGB.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(miXMl.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If miXMl.Attributes.GetNamedItem("key").Value = "TransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(miXMl.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Each call creates a new table and replaces the dettransferencia reference. The numeric
    ''' columns are typed String, so they hold the formatted text of the entry fields rather than
    ''' numbers. Lin holds the 1-based line number.
    ''' </summary>
    Private Sub MakeTable()

        dettransferencia = New DataTable("dettransferencia")

        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As DataColumn = New DataColumn("Eliminado", GetType(Int16))
        Dim UltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim CostoPromedio As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim Costo As DataColumn = New DataColumn("Costo", GetType(String))
        Dim Total As DataColumn = New DataColumn("Total", GetType(String))

        dettransferencia.Columns.Add(Lin)
        dettransferencia.Columns.Add(Codigo)
        dettransferencia.Columns.Add(Descripcion)
        dettransferencia.Columns.Add(Cantidad)
        dettransferencia.Columns.Add(Eliminado)
        dettransferencia.Columns.Add(CodProducto)
        dettransferencia.Columns.Add(CostoPromedio)
        dettransferencia.Columns.Add(UltimoCosto)
        dettransferencia.Columns.Add(Costo)
        dettransferencia.Columns.Add(Total)

    End Sub

    ''' <summary>
    ''' Needs numeric text in TxtMoneda3, TxtMoneda4, TxtMoneda18 and TxtMoneda30, because CDec
    ''' throws on empty or non-numeric text. agregarDetalle fills only the first two with 0 when
    ''' they are empty.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad, Costo, Total, Costopromedio As Decimal

        Cantidad = CDec(TxtMoneda3.Text)
        Costo = CDec(TxtMoneda4.Text)
        Costopromedio = CDec(TxtMoneda18.Text)
        Costopromedio = CDec(TxtMoneda30.Text)

        ' The line total is quantity times cost. For example, 3 × 12.50 gives 37.50, which is
        ' written back to TxtMoneda6 before being stored.
        Total = Cantidad * Costo
        TxtMoneda6.Text = CStr(Total)

        TxtMoneda3.TextoText(CStr(Cantidad))
        TxtMoneda4.TextoText(CStr(Costo))
        TxtMoneda6.TextoText(CStr(Total))

        If TextBox10.Tag <> TextBox6.Tag Then

        End If

        ' The table is attached to myDataSet only when no table with that name is present yet, so
        ' later calls reuse the table that is already attached.
        If myDataSet.Tables.Contains("dettransferencia") = False Then

            myDataSet.Tables.Add(dettransferencia)

        End If

        ' EstadoDetalle 2 is set by CargarLinea. Linea is then the 1-based line being edited, and
        ' row Linea - 1 is overwritten. Both fields are reset to 0 so that the next entry is
        ' appended.
        If EstadoDetalle = 2 Then

            dettransferencia.Rows(Linea - 1)("Codigo") = TextBox9.Text
            dettransferencia.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            dettransferencia.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            dettransferencia.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            dettransferencia.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text
            dettransferencia.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            dettransferencia.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            dettransferencia.Rows(Linea - 1)("Eliminado") = 0
            dettransferencia.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            Linea = 0
            EstadoDetalle = 0

        Else

            Dim Fila As DataRow
            Dim registro As Int32
            ' Rows.Add appends at the end, so the new row always sits at index Count - 1, which is
            ' registro - 1. With two rows already present, the new row gets Lin 3 and index 2.
            registro = dettransferencia.Rows.Count + 1
            Fila = dettransferencia.NewRow()
            Fila("Lin") = registro
            dettransferencia.Rows.Add(Fila)
            dettransferencia.Rows(registro - 1)("Codigo") = TextBox9.Text
            dettransferencia.Rows(registro - 1)("Descripcion") = TextBox10.Text
            dettransferencia.Rows(registro - 1)("Cantidad") = TxtMoneda3.Text
            dettransferencia.Rows(registro - 1)("UltimoCosto") = TxtMoneda18.Text
            dettransferencia.Rows(registro - 1)("Costopromedio") = TxtMoneda30.Text
            dettransferencia.Rows(registro - 1)("Costo") = TxtMoneda4.Text
            dettransferencia.Rows(registro - 1)("Total") = TxtMoneda6.Text
            dettransferencia.Rows(registro - 1)("Eliminado") = 0
            ' CodProducto stores whatever sentFuncion.Validar_Tabla returns for the code typed in
            ' TextBox9.
            dettransferencia.Rows(registro - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

        End If

        MakeTotales()

    End Sub

    ''' <summary>
    ''' A DataGrid applies a table style only when its MappingName equals the bound table's name.
    ''' Only the six columns added here are shown, so Eliminado, CodProducto, UltimoCosto and
    ''' Costopromedio stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tsAsiento As New DataGridTableStyle

        tsAsiento.MappingName = "dettransferencia"
        tsAsiento.AlternatingBackColor = Color.LightGray
        tsAsiento.AllowSorting = False

        Dim lin As New DataGridTextBoxColumn
        lin.MappingName = "Lin"
        lin.HeaderText = "Lin"
        lin.Width = 20
        tsAsiento.GridColumnStyles.Add(lin)


        Dim Codigo As New DataGridTextBoxColumn
        Codigo.MappingName = "Codigo"
        Codigo.HeaderText = "Codigo"
        Codigo.Width = 90
        tsAsiento.GridColumnStyles.Add(Codigo)

        Dim Descripcion As New DataGridTextBoxColumn
        Descripcion.MappingName = "Descripcion"
        Descripcion.HeaderText = "Descripción"
        Descripcion.Width = 215
        tsAsiento.GridColumnStyles.Add(Descripcion)

        Dim Cantidad As New DataGridTextBoxColumn
        Cantidad.MappingName = "Cantidad"
        Cantidad.HeaderText = "Cantidad"
        Cantidad.Width = 104
        tsAsiento.GridColumnStyles.Add(Cantidad)

        Dim Costo As New DataGridTextBoxColumn
        Costo.MappingName = "Costo"
        Costo.HeaderText = "Costo"
        Costo.Width = 96
        tsAsiento.GridColumnStyles.Add(Costo)

        Dim Total As New DataGridTextBoxColumn
        Total.MappingName = "Total"
        Total.HeaderText = "Total"
        Total.Width = 90
        tsAsiento.GridColumnStyles.Add(Total)

        tsAsiento.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' The styles are cleared first because this runs on every added line, and a second style
        ' with the same MappingName cannot be added to the grid.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsAsiento)

    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea must be a valid 1-based row number before this runs. Loading the row into the entry
    ''' fields and setting EstadoDetalle to 2 makes the next MakeDataSet overwrite this row instead
    ''' of adding a new one.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = dettransferencia.Rows(Linea - 1)("Codigo")
        TextBox10.Text = dettransferencia.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = CDec(dettransferencia.Rows(Linea - 1)("Cantidad"))
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        ' The comparison ignores case. In modify mode the quantity loaded from the row is kept in
        ' CantidadTransferida, which preserves the amount the line held before it was edited.
        If cmdGrabar.Text = "&GrabarMod." Then
            CantidadTransferida = TxtMoneda3.Text
        End If
        TxtMoneda4.Text = CDec(dettransferencia.Rows(Linea - 1)("Costo"))
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda6.Text = dettransferencia.Rows(Linea - 1)("Total")
        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub

    Public Sub agregarDetalle()

        ' Checks run in order and the first failure shows a popup, moves focus to the field and
        ' stops. Empty quantity or cost becomes 0 first, so the zero checks below compare numbers.
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        ' The text is compared with 0 as a number through late binding, so non-numeric text in the
        ' field throws an InvalidCastException here.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = 0 And TxtMoneda4.Text = 0 Then
            Mensaje("Debe cargar valores numéricos en una columna")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' The row is written first, then the style is rebuilt and the grid rebound, so the grid
        ' shows the row that was just added or changed.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("dettransferencia")

    End Sub

    ''' <summary>
    ''' Keeps, in their original order, only the characters of text that appear in ValidChars,
    ''' ignoring case. For example, "12-34a" with "0123456789" gives "1234". If text is empty or no
    ''' character matches, Cont is never assigned and Nothing is returned. Neither ByRef argument is
    ''' changed.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String

        Dim Validchar, c As Integer
        Dim Cont As String = Nothing

        c = Len(text)

        For Validchar = 1 To c
            If InStr(ValidChars, Mid(text, Validchar, 1), CompareMethod.Text) Then
                Cont = Cont & Mid(text, Validchar, 1)
            End If
        Next Validchar

        Return Cont

    End Function

    ''' <summary>
    ''' The requested action is stored as a command string in txtFocus, and focusing that box runs
    ''' it through txtFocus_GotFocus.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub


    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
        ' After adding the line, the command text is changed, so the second check in this same
        ' call also runs agregarNuevoDetalle. This does not depend on the extra Focus call raising
        ' GotFocus again.
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            ' Moving focus away from txtFocus lets the next txtFocus.Focus() raise GotFocus again.
            TextBox9.Focus()
            Exit Sub
        End If
    End Sub


End Class
End Namespace
