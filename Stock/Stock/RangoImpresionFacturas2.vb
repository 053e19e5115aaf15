' Windows form that collects a range of electronic invoices, credit notes or delivery notes and
' prints them in bulk through Crystal Reports. The user picks a branch range, a document type, a
' number range and a date range; '*' in a field opens a lookup or fills today's date, while Enter
' and the arrow keys move between fields. The Validated handlers turn typed numbers into internal
' codes kept in each control's Tag, and TextBox7.Tag (the document type) decides which of three
' load-and-print paths runs. A print run loads the matching codes into a DataTable, asks for a
' printer, then prints each code the requested number of times. Window state and gradient colors
' are read from an XML settings file at load and written back on close.
Imports System.Windows
Imports MetroFramework
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class RangoImpresionFacturas2
    Inherits System.Windows.Forms.Form
    Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
    ''' <summary>
    ''' Filled by ArmarCondicion with a SQL fragment that begins with AND, so it can only follow an
    ''' existing WHERE condition; it is emptied at the start of each build.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As Funcion.Sistema = New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As DataSet = New DataSet
    Dim DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Color names recorded by ColorChanged; the Closing handler writes exactly these strings back
    ''' to the settings file, so they stay Nothing until a color picker raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim decimales, candecimales As Integer
    ''' <summary>
    ''' The invoice and delivery-note code list: CargarFacturasCobradas or CargarRemision rebuild
    ''' it, and ImprimirComprobante2 or ImpRemElectronico read it. Both objects are recreated on
    ''' every load, so a print run never reuses rows from an earlier one.
    ''' </summary>
    Dim dsCodVentas As DataSet
    Dim dtCodVentas As DataTable
    ''' <summary>
    ''' Credit-note code list, rebuilt by CargarFacturasCobradas2 through MakeTableNCE and read by
    ''' imprimirNCE.
    ''' </summary>
    Dim dsCodDevolucion As DataSet
    Dim dtCodDevolucion As DataTable
    ''' <summary>
    ''' codventa, coddevolucion and electronico pass values from the reader loops to
    ''' MakeDatasetFacturasCobradas and MakeDatasetNCE. Each loop step writes the current row here,
    ''' and the Make method copies the values into a new row, so these assignments must come before
    ''' that call.
    ''' </summary>
    Dim codventa As Long
    Dim coddevolucion As Long
    Dim electronico As Short
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region


    ''' <summary>
    ''' Runs when either color picker changes. Refresh repaints the gradient from the pickers
    ''' themselves, and the color names are stored only so the Closing handler can save them; they
    ''' play no part in painting.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the flat background with a diagonal gradient over the whole client area, from the
    ''' top-left picker color to the bottom-right one.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The empty Catch skips painting when the brush cannot be built, as happens when the
        ' client rectangle has zero width or height, for example while the form is minimized.
        Try
            Using g As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(g, ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so every resize forces a full repaint; otherwise
    ''' areas exposed by the resize would not match the new geometry.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies saved preferences from the XML settings file in the executable's folder. Under
    ''' configuration/Usuario, each add element is matched by its key attribute: a value of 1 for
    ''' the window key maximizes the form, any other value leaves it normal, and the two color keys
    ''' become picker colors by name. A missing file, a missing configuration/Usuario element or an
    ''' add element without key or value makes this method throw to its caller.
    ''' </summary>
    Public Sub Configuraciones()
        Dim anAssembly As System.Reflection.Assembly
        Dim anAppPath As String
        anAssembly = System.Reflection.Assembly.GetExecutingAssembly
        anAppPath = anAssembly.Location
        anAppPath = System.IO.Path.GetDirectoryName(anAppPath)

        ' FileInfo only supplies the full path; the file must already exist for Load to succeed.
        Dim dirInfo As IO.FileInfo = New IO.FileInfo(anAppPath & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument
        document.Load(dirInfo.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In document("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' On close, writes the window state (1 for maximized, 0 otherwise) and the recorded color
    ''' names back into the same file. Only add elements that already carry a matching key are
    ''' updated; no entries are created, so a key absent from the file is never saved.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim anAssembly As System.Reflection.Assembly
        Dim anAppPath As String
        anAssembly = System.Reflection.Assembly.GetExecutingAssembly
        anAppPath = anAssembly.Location
        anAppPath = System.IO.Path.GetDirectoryName(anAppPath)

        Dim dirInfo As IO.FileInfo = New IO.FileInfo(anAppPath & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument
        document.Load(dirInfo.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In document("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, leaving every other entry exactly as it was loaded.
        document.Save(dirInfo.FullName)
    End Sub

    ''' <summary>
    ''' Applies the shared font sizes and colors from Principal to the direct children of elControl
    ''' only; there is no recursion, so controls inside nested containers are not visited. Matching
    ''' uses the exact runtime type name, so a derived control with a different type name keeps its
    ''' designer styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Func As Funcion.Funcion = New Funcion.Funcion
        Dim TAMANO1 As Single
        Dim TAMANO2 As Single
        Dim TAMANO3 As Single
        Dim TAMANO4 As Single
        ' Each size is the Principal value plus a quarter point; a stored size of 8 gives 8.25
        ' points.
        TAMANO1 = CDbl(Principal.TAMANO1 + 0.25)
        TAMANO2 = CDbl(Principal.TAMANO2 + 0.25)
        TAMANO3 = CDbl(Principal.TAMANO3 + 0.25)
        TAMANO4 = CDbl(Principal.TAMANO4 + 0.25)
        Dim Ctrl As Control

        For Each Ctrl In elControl.Controls
            ' Input controls (TextBox, RadioButton, TxtConta, ComboBox) get TAMANO1 and CONCOLOR1.
            ' Labels and group boxes get TAMANO2 and CONCOLOR2, check boxes get TAMANO1 and
            ' CONCOLOR4, and buttons get TAMANO3 and CONCOLOR3.
            If Ctrl.GetType.Name = "TextBox" Or Ctrl.GetType.Name = "RadioButton" Or Ctrl.GetType.Name = "TxtConta" Or Ctrl.GetType.Name = "ComboBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 0)
                ' Each CONCOLOR value is split into red, green and blue by the Func helpers and
                ' rebuilt with FromArgb, which always yields a fully opaque color.
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(Principal.CONCOLOR1), Func.ColorGreen(Principal.CONCOLOR1), Func.ColorBlue(Principal.CONCOLOR1))
            End If
            If Ctrl.GetType.Name = "Label" Or Ctrl.GetType.Name = "GroupBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO2, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 0)
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(Principal.CONCOLOR2), Func.ColorGreen(Principal.CONCOLOR2), Func.ColorBlue(Principal.CONCOLOR2))
            End If
            If Ctrl.GetType.Name = "CheckBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 0)
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(Principal.CONCOLOR4), Func.ColorGreen(Principal.CONCOLOR4), Func.ColorBlue(Principal.CONCOLOR4))
            End If
            If Ctrl.GetType.Name = "Button" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 0)
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(Principal.CONCOLOR3), Func.ColorGreen(Principal.CONCOLOR3), Func.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows an auto-hiding popup with the given text. The text 0 counts as no message, so callers
    ''' can pass the string results of sentFuncion helpers straight in without checking them.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every selection field. The Tags of TextBox1, TextBox7, TextBox9 and TextBox10 go back
    ''' to 0, the value the number validation compares against. Campo_clave_tablas is cleared so an
    ''' earlier lookup choice cannot be picked up again.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox9.Tag = 0
        TextBox9.Text = ""
        TextBox10.Tag = 0
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        txtcantidad.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Campo_clave_tablas = 0
        fecha_ingreso = False
        TextBox1.Focus()
    End Sub

    Public Sub texto()
        Label1.Text = "Sucursal"
        Label4.Text = "Tipo Comprobante"
        Label5.Text = "Desde Número"
        Label2.Text = "Desde Fecha"
        cmdImprimir.Text = "&Imprimir"
        Tool.SetToolTip(cmdImprimir, "Emite los comprobantes")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Order matters here: styling runs first on the designer controls, Limpiar empties the fields
    ''' and focuses the first one, and texto sets the captions. Configuraciones then restores the
    ''' window state and colors, and Cargar_Impresora fills the printer list.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Cargar_Impresora()
        Me.Text = "Impresion Masiva de Facturas Electronicas"
    End Sub

#Region " Salto por las textbox con el Intro "

#Region " TextBox de Sucursal "
    ' Sucursal Desde
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Key codes shared by the lookup fields: 13 (Enter) moves focus on, 42 ('*') opens a
        ' search, and a null character is swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            ' Buscar_Tabla opens the branch search and returns the selected internal code through
            ' the shared Campo_clave_tablas, which the following calls read.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The old binding is removed first because a control cannot hold two bindings on Text.
            ' The new binding shows the NUMCODIGO column of the first table that DsRecorrerTabla
            ' returns for the chosen code.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' A description of 0 is shown as an empty label.
            If Label18.Text = "0" Then Label18.Text = ""
            ' Handled keeps the '*' from being typed into the box; TextBox1.Tag is not set here
            ' but later, by the Validated handler.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ' Sucursal Hasta
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Mirror of TextBox1_KeyPress for the upper branch bound; its description goes to Label30,
        ' and Enter also jumps to the document-type field.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then Label30.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region " TextBox de Tipo Comprobante "
    ' Tipo Comprobantes Desde
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Lookup for the lower document type. The result is bound into TextBox7, but TextBox7.Tag,
        ' which every later type check reads, is only set by the Validated handler.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then Label21.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ' Tipo Comprobantes Hasta
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Upper document-type lookup, described in Label33; Enter skips ahead to the number range.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then Label33.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region " TextBox de Presupuesto, Venta, Devolución, Entrega de Merca, etc. (Desde) "
    '''''''''''''''''''''''''''''' Presupuesto, Venta, Devolución, Entrega de Merca, etc. '''''''''''''''''''''''''
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Searches existing documents for the lower number bound. The table depends on the flags
        ' of the type in TextBox7.Tag, tested in this order: sales, credit notes, delivery notes,
        ' each also needing the electronic flag. If no branch matches, '*' is not marked handled
        ' and is typed into the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then

            ' VB's And evaluates both Validar_datos calls every time; both must return 1.
            If sentFuncion.Validar_datos("VENTAS", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                ' The search joins the document with its type and client, and shows the client
                ' name and the date in style 103 (dd/mm/yyyy). It is limited to the branch in
                ' TextBox1.Tag and the type in TextBox7.Tag; the filter text stops at CODEMPRESA
                ' =, so it is only a complete condition once a value follows it.
                Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE", "rtrim('FACTURA ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(V.NUMVENTA))", "V.CODVENTA", "rtrim(V.NUMVENTA)", "Buscar Comprobantes de Ventas", " V.CODSUCURSAL = " & TextBox1.Tag & " AND V.CODCOMPROBANTE = " & TextBox7.Tag & " and V.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
                ' With a key of 0 nothing is changed and the box keeps its previous number and
                ' Tag.
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    ' Text takes the document number from Campo_numero_tablas, and TextBox15
                    ' receives that document's date as the start of the date range.
                    TextBox9.Text = Campo_numero_tablas
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox9.Tag, EmpCodigo)
                End If
                e.Handled = True
            ElseIf sentFuncion.Validar_datos("NCREDITO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                Buscar_Tabla("DEVOLUCION D inner join TIPOCOMPROBANTE T on D.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on D.CODCLIENTE = C.CODCLIENTE", "rtrim('Nota de credito ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(D.NUMDEVOLUCION))", "D.CODDEVOLUCION", "rtrim(D.NUMDEVOLUCION)", "Buscar Comprobantes de Devolución", " D.CODSUCURSAL = " & TextBox1.Tag & " AND D.CODCOMPROBANTE = " & TextBox7.Tag & " and D.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), D.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox9.Tag, EmpCodigo)
                End If
                e.Handled = True
            ElseIf sentFuncion.Validar_datos("REMISION", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                Buscar_Tabla("REMISION R inner join TIPOCOMPROBANTE T on R.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on R.CODCLIENTE = C.CODCLIENTE", "rtrim('Nota de Remision ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(R.NUMREMISION))", "R.CODREMISION", "rtrim(R.NUMREMISION)", "Buscar Comprobantes de Remision", " R.CODSUCURSAL = " & TextBox1.Tag & " AND R.CODCOMPROBANTE = " & TextBox7.Tag & " and R.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), R.FECHAENTREGA, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAENTREGA,103)", "REMISION", "CODREMISION", TextBox9.Tag, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region " TextBox de Presupuesto, Venta, Devolución, Entrega de Merca, etc. (Hasta) "
    ' Presupuesto, Venta, Devolución, Entrega de Merca, etc.
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Upper number bound. Enter goes to the quantity field when the end date is already filled
        ' and to the start date otherwise.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox16.Text.Trim <> "" Then
                txtcantidad.Focus()
            Else
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Same three-way search as the lower bound, but the choice fills TextBox10 and the end
            ' date in TextBox16.
            If sentFuncion.Validar_datos("VENTAS", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE", "rtrim('FACTURA ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(V.NUMVENTA))", "V.CODVENTA", "rtrim(V.NUMVENTA)", "Buscar Comprobantes de Ventas", " V.CODSUCURSAL = " & TextBox1.Tag & " AND V.CODCOMPROBANTE = " & TextBox7.Tag & " and V.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox10.Tag, EmpCodigo)
                End If
                e.Handled = True
            ElseIf sentFuncion.Validar_datos("NCREDITO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                Buscar_Tabla("DEVOLUCION D inner join TIPOCOMPROBANTE T on D.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on D.CODCLIENTE = C.CODCLIENTE", "rtrim('Nota de credito ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(D.NUMDEVOLUCION))", "D.CODDEVOLUCION", "rtrim(D.NUMDEVOLUCION)", "Buscar Comprobantes de Devolución", " D.CODSUCURSAL = " & TextBox1.Tag & " AND D.CODCOMPROBANTE = " & TextBox7.Tag & " and D.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), D.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox10.Tag, EmpCodigo)
                End If
                e.Handled = True
            ElseIf sentFuncion.Validar_datos("REMISION", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 And sentFuncion.Validar_datos("ELECTRONICO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                Buscar_Tabla("REMISION R inner join TIPOCOMPROBANTE T on R.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on R.CODCLIENTE = C.CODCLIENTE", "rtrim('Nota de Remision ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(R.NUMREMISION))", "R.CODREMISION", "rtrim(R.NUMREMISION)", "Buscar Comprobantes de Remision", " R.CODSUCURSAL = " & TextBox1.Tag & " AND R.CODCOMPROBANTE = " & TextBox7.Tag & " and R.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), R.FECHAENTREGA, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAENTREGA,103)", "REMISION", "CODREMISION", TextBox10.Tag, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#End Region

#Region " Salto por las textbox con las flechas de dirección(arriba y abajo) "
    ''' <summary>
    ''' Up and Down walk a fixed ring of fields: TextBox1, 2, 7, 8, 9, 10, 15, 16 and back to
    ''' TextBox1. Each handler names only its two neighbors, so adding a field means editing both of
    ''' them.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

#End Region

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Printing needs a per-sheet quantity other than empty or 0, then a valid branch range. Only
    ''' after both checks are the condition built and the print run started.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            Mensaje("Ingrese cantidad de impresion por hoja")
            txtcantidad.Focus()
            Exit Sub
        End If
        If Validaciones() = True Then
            ArmarCondicion()
            ImprimeComprobantesDirecto()
        End If
    End Sub

    ''' <summary>
    ''' Chooses the print path from the flags of the type in TextBox7.Tag and requires the
    ''' electronic flag. Each path loads its code list, asks for a printer and passes the chosen
    ''' name on. Cancelling the dialog stops before anything is printed, although the list has
    ''' already been queried.
    ''' </summary>
    Public Sub ImprimeComprobantesDirecto()
        ' The sales test compares Validar_datos with the string 1, while the other two use
        ' Validar_Tabla. Because of this order, a type flagged for more than one kind is printed
        ' as the first kind that matches.
        If sentFuncion.Validar_datos("VENTAS", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = "1" Then
            If sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                CargarFacturasCobradas()
                Dim Ventana As PrintDialog = New PrintDialog
                ' The PrintDocument only gives the dialog printer settings to show; the actual
                ' printing goes through the report's PrintToPrinter.
                Dim Docimp As PrintDocument = New PrintDocument
                Ventana.Document = Docimp
                If Ventana.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' nomImpresora is set here and read by the print method called next.
                nomImpresora = Ventana.PrinterSettings.PrinterName

                ImprimirComprobante2(nomImpresora)

            Else
                Mensaje("Ingrese un comprobante tipo de comprobante electrónico")
            End If

        ElseIf sentFuncion.Validar_Tabla("NCREDITO", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
            If sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                CargarFacturasCobradas2()
                Dim Ventana As PrintDialog = New PrintDialog
                Dim Docimp As PrintDocument = New PrintDocument

                Ventana.Document = Docimp
                If Ventana.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                nomImpresora = Ventana.PrinterSettings.PrinterName
                imprimirNCE(nomImpresora)
            Else
                Mensaje("Ingrese un comprobante tipo de comprobante electrónico")
            End If

        ElseIf sentFuncion.Validar_Tabla("REMISION", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
            If sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                CargarRemision()
                Dim Ventana As PrintDialog = New PrintDialog
                Dim Docimp As PrintDocument = New PrintDocument

                Ventana.Document = Docimp
                If Ventana.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                nomImpresora = Ventana.PrinterSettings.PrinterName
                ImpRemElectronico(nomImpresora)
            Else
                Mensaje("Ingrese un comprobante tipo de comprobante electrónico")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Escapes single quotes in the type bounds by doubling them. With 1 in TextBox7 and 3 in
    ''' TextBox8 the result is AND T.NUMTIPOCOMPRO &gt;= '1' AND T.NUMTIPOCOMPRO &lt;= '3'. With one
    ''' bound only that side is added, and with neither the text stays empty. The values are quoted,
    ''' so they compare as strings.
    ''' </summary>
    Private Sub ArmarCondicion()
        'Arma la condición de la consulta a la tabla dependiendo
        'de los parámetros elegidos por el usuario
        condiciones = ""
        '************ TIPO DE COMPROBANTES  **************************
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' AND T.NUMTIPOCOMPRO <= '" & Replace(TextBox8.Text.Trim, "'", "''") & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & Replace(TextBox8.Text.Trim, "'", "''") & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks only the branch range, and only when both bounds are filled. Numeric pairs compare by
    ''' value and anything else as text: 10 and 9 fail numerically, while A2 and A10 fail as text
    ''' because 2 sorts after 1. It returns True when either bound is empty.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        Return True

    End Function


    ''' <summary>
    ''' After the lower branch field is left, shows any range messages, then resolves the typed
    ''' branch number to its internal code. Validar_Tabla's result serves both as the found test
    ''' (non-zero) and as the code kept in Tag. The text and label are then rewritten from that
    ''' code.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
        If sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo) Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        Else
            Mensaje("No existe la sucursal")
        End If
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
        If sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo) Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo)
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        Else
            Mensaje("No existe la sucursal")
        End If
    End Sub

    ''' <summary>
    ''' Resolves the lower document type only when the field is not empty, and requires the
    ''' electronic flag, returning focus otherwise. A type that fails either check leaves the
    ''' earlier TextBox7.Tag in place, and the number lookups, number validation and
    ''' ImprimeComprobantesDirecto all read that Tag.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
        If TextBox7.Text <> "" Then
            If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox7.Text.Trim, EmpCodigo) = 1 Then
                If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox7.Text.Trim, EmpCodigo) Then
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox7.Text.Trim, EmpCodigo)
                    TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox7.Tag, EmpCodigo)
                    Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox7.Tag, EmpCodigo)
                Else
                    Mensaje("No existe el comprobante")
                End If
            Else
                Mensaje("El comprobante no es electronico")
                TextBox7.Focus()
            End If
        End If
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
        If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text.Trim, EmpCodigo) Then
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text.Trim, EmpCodigo)
            TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox8.Tag, EmpCodigo)
            Label33.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox8.Tag, EmpCodigo)
        Else
            Mensaje("No existe el comprobante")
        End If
    End Sub

    ''' <summary>
    ''' Turns the typed lower number into its internal code in Tag and fills the start date. The
    ''' comparison argument carries an extra condition (CODCOMPROBANTE equal to the chosen type AND
    ''' the number column), so a number is only matched within the selected type. A result of 0
    ''' clears the number and date, shows a message and returns focus.
    ''' </summary>
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            If sentFuncion.Validar_datos("VENTAS", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox9.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMVENTA", TextBox9.Text.Trim, EmpCodigo)
                If TextBox9.Tag <> 0 Then
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox9.Tag, EmpCodigo)
                Else
                    TextBox9.Focus()
                    TextBox9.Tag = 0
                    TextBox9.Text = ""
                    TextBox15.Text = ""
                    Mensaje("Venta no existe")
                    Exit Sub
                End If
            ElseIf sentFuncion.Validar_datos("NCREDITO", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox9.Tag = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMDEVOLUCION", TextBox9.Text.Trim, EmpCodigo)
                If TextBox9.Tag <> 0 Then
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox9.Tag, EmpCodigo)
                Else
                    TextBox9.Focus()
                    TextBox9.Tag = 0
                    TextBox9.Text = ""
                    TextBox15.Text = ""
                    Mensaje("Devolución no existe")
                    Exit Sub
                End If
            ElseIf sentFuncion.Validar_datos("REMISION", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox9.Tag = sentFuncion.Validar_Tabla("CODREMISION", "REMISION", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMREMISION", TextBox9.Text.Trim, EmpCodigo)
                If TextBox9.Tag <> 0 Then
                    TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAENTREGA,103)", "REMISION", "CODREMISION", TextBox9.Tag, EmpCodigo)
                Else
                    TextBox9.Focus()
                    TextBox9.Tag = 0
                    TextBox9.Text = ""
                    TextBox15.Text = ""
                    Mensaje("Remisión no existe")
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same resolution for the upper number, writing that document's date into TextBox16 as the end
    ''' of the range.
    ''' </summary>
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim <> "" Then
            If sentFuncion.Validar_datos("VENTAS", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox10.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMVENTA", TextBox10.Text.Trim, EmpCodigo)
                If TextBox10.Tag <> 0 Then
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox10.Tag, EmpCodigo)
                Else
                    TextBox10.Focus()
                    TextBox10.Tag = 0
                    TextBox10.Text = ""
                    TextBox16.Text = ""
                    Mensaje("Venta no existe")
                    Exit Sub
                End If
            ElseIf sentFuncion.Validar_datos("NCREDITO", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox10.Tag = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMDEVOLUCION", TextBox10.Text.Trim, EmpCodigo)
                If TextBox10.Tag <> 0 Then
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox10.Tag, EmpCodigo)
                Else
                    TextBox10.Focus()
                    TextBox10.Tag = 0
                    TextBox10.Text = ""
                    TextBox16.Text = ""
                    Mensaje("Devolución no existe")
                    Exit Sub
                End If
            ElseIf sentFuncion.Validar_datos("REMISION", "TIPOCOMPROBANTE", "CodComprobante", TextBox7.Tag, EmpCodigo) = 1 Then
                TextBox10.Tag = sentFuncion.Validar_Tabla("CODREMISION", "REMISION", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMREMISION", TextBox10.Text.Trim, EmpCodigo)
                If TextBox10.Tag <> 0 Then
                    TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAENTREGA,103)", "REMISION", "CODREMISION", TextBox10.Tag, EmpCodigo)
                Else
                    TextBox10.Focus()
                    TextBox10.Tag = 0
                    TextBox10.Text = ""
                    TextBox16.Text = ""
                    Mensaje("Remisión no existe")
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' CDate parses with the current culture; text it cannot parse lands in the Catch, which
    ''' reports it and returns focus. The start date is compared only when the end date is also
    ''' filled.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                ' Assigning the Date back to Text rewrites the entry in the culture's short date
                ' form.
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    ' A Compare result below 0 means the end date is earlier than the start date.
                    If DateTime.Compare(CDate(TextBox16.Text), CDate(TextBox15.Text)) < 0 Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
                Exit Sub
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror check for the end date: a Compare result above 0 means the start date is later.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If DateTime.Compare(CDate(TextBox15.Text), CDate(TextBox16.Text)) > 0 Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the end date; '*' fills today's date from funFecha and is kept out of the
    ''' box.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox16.Focus()
        If KeyAscii = 42 Then
            TextBox15.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the quantity field; '*' fills today's date.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtcantidad.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox16.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year, separated by
    ''' slashes; day 7 of month 9 gives 07/09/ followed by the year. The Validated handlers later
    ''' read the text back with CDate.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
    ''' <summary>
    ''' Prints every invoice code in dtCodVentas on the given printer through one report object,
    ''' rebinding its data for each code. Each invoice is sent canImpresiones times as separate
    ''' one-copy jobs, so a quantity of 3 with 4 invoices gives 12 print calls in invoice order. The
    ''' report is closed and disposed after the loop.
    ''' </summary>
    Public Sub ImprimirComprobante2(ByVal nomImpresora As String)
        Dim AppPath As String
        Dim ConfigRpt As Funcion.Sistema = New Funcion.Sistema
        Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
        Dim Tienda As String = ""
        ' A trailing bin folder is cut off together with its separator (four characters) before
        ' the schema file name is appended. Substring needs at least three characters, and the Try
        ' has no Catch, so a shorter path raises an error to the caller.
        AppPath = ConfigRpt.AppPath(False)
        Try
            Dim x As String
            x = AppPath.Substring(AppPath.Length - 3, 3)
            If x = "bin" Then
                AppPath = AppPath.Substring(0, AppPath.Length - 4)
            End If
        Finally

        End Try

        AppPath = AppPath & "\DsBalance.xsd"

        Dim objrptVenta As New Reportes.Venta_multilinea

        Dim canImpresiones, totImpresiones As Integer

        ' An empty quantity or 0 means one copy.
        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            canImpresiones = 1
        Else
            ' Val reads the leading digits and skips spaces, so 2 5 gives 25. A lone '*' gives 0,
            ' and then the copy loop below runs zero times.
            canImpresiones = Val(txtcantidad.Text.Trim)
        End If

        ' DefaultView.ToTable yields a copy, so the loop does not enumerate the shared table
        ' itself.
        For Each dr As DataRow In dtCodVentas.DefaultView.ToTable().Rows
            codventa = dr("CodVenta")

            ' The codventa field holds the current code. The data built for that one invoice is
            ' bound to the report before its prints, so each job contains only that invoice.
            objrptVenta.SetDataSource(SentInformes.ImpfacturaautoimpresorDE(AppPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, candecimales, "", "", "", "", 0))
            objrptVenta.PrintOptions.PrinterName = nomImpresora

            For totImpresiones = 1 To canImpresiones
                ' PrintToPrinter(1, False, 0, 0) sends one uncollated copy; 0 for both page bounds
                ' prints every page.
                objrptVenta.PrintToPrinter(1, False, 0, 0)
            Next
        Next
        objrptVenta.Close()
        objrptVenta.Dispose()
    End Sub

    ''' <summary>
    ''' Credit-note counterpart of ImprimirComprobante2, reading dtCodDevolucion. The report data
    ''' takes CodSucursalTimbrado, converted with CLng, as the branch code instead of SucCodigo.
    ''' </summary>
    Public Sub imprimirNCE(ByVal NomImpresora As String)

        Dim ConfigRpt As Funcion.Sistema = New Funcion.Sistema
        Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
        Dim Tienda As String = ""
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim AppPath As String = ConfigRpt.AppPath(False)
        Dim canImpresiones, totImpresiones As Integer
        Try
            Dim x As String
            x = AppPath.Substring(AppPath.Length - 3, 3)
            If x = "bin" Then
                AppPath = AppPath.Substring(0, AppPath.Length - 4)
            End If
        Finally
        End Try
        AppPath = AppPath & "\DsBalance.xsd"
        rpt = New Reportes.impNotaCreditoElectronica()

        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            canImpresiones = 1
        Else
            canImpresiones = Val(txtcantidad.Text.Trim)
        End If

        For Each dr As DataRow In dtCodDevolucion.DefaultView.ToTable().Rows
            coddevolucion = dr("CodDevolucion")

            rpt.SetDataSource(SentInformes.ImpNotaDeCreditoDE(AppPath, EmpCodigo, EmpDescripcion, CLng(CodSucursalTimbrado), SucDescripcion, coddevolucion, candecimales, "", "", "", "", 0))
            rpt.PrintOptions.PrinterName = NomImpresora

            For totImpresiones = 1 To canImpresiones
                rpt.PrintToPrinter(1, False, 0, 0)
            Next
        Next
        rpt.Close()
        rpt.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then prints one invoice on the printer configured for this machine in
    ''' DETPC. That printer is found by the machine's IP, the current branch and the highest sales
    ''' type code set up for that IP and company. The codventa parameter hides the form field of the
    ''' same name.
    ''' </summary>
    Public Sub ImprimirComprobante3(ByVal codventa As Long)

        Dim Frm As frmMensaje = New frmMensaje
        Frm.lblMensaje.Text = "¿Desea imprimir este Comprobante?"
        Frm.TopMost = True
        Frm.ShowDialog()
        If Frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim AppPath As String
            Dim ConfigRpt As Funcion.Sistema = New Funcion.Sistema
            Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
            AppPath = ConfigRpt.AppPath(False)
            Try
                Dim x As String
                x = AppPath.Substring(AppPath.Length - 3, 3)
                If x = "bin" Then
                    AppPath = AppPath.Substring(0, AppPath.Length - 4)
                End If
            Finally

            End Try
            Dim nomimpresora As String = ""
            Dim codMax As Integer
            ' Quotes in the IP are doubled before it is placed in the SQL text.
            codMax = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")
            nomimpresora = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & Replace(IpMaquina, "'", "''") & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", codMax, EmpCodigo)
            AppPath = AppPath & "\DsBalance.xsd"
            'Venta Multilinea Factura Electronica 2
            Dim objrptVenta As New impFacturaElectronica2
            Dim itr As Integer

            objrptVenta.SetDataSource(SentInformes.ImpfacturaautoimpresorDE(AppPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, candecimales, "", "", "", "", 0))

            objrptVenta.PrintOptions.PrinterName = nomimpresora
            itr = 1
            ' Do...Loop While runs the body before testing, so starting at 1 and stopping once itr
            ' passes 1 prints exactly one copy.
            Do
                objrptVenta.PrintToPrinter(1, False, 0, 0)
                itr = itr + 1
            Loop While itr <= 1
        End If
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Prints every code in dtCodVentas with the delivery-note report. The printer is looked up in
    ''' DETPC only when no name is passed, using the highest electronic delivery-note type code for
    ''' this machine's IP; ISNULL turns a missing code into 0.
    ''' </summary>
    Public Sub ImpRemElectronico(ByVal nomImpresora As String)
        Dim AppPath As String
        Dim ConfigRpt As Funcion.Sistema = New Funcion.Sistema
        ' These locals hide the form fields sentFuncion and SentInformes.
        Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
        Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
        Dim rptRemision As New Reportes.impNotaRemisionUltimo
        AppPath = ConfigRpt.AppPath(False)
        Try
            Dim x As String
            x = AppPath.Substring(AppPath.Length - 3, 3)
            If x = "bin" Then
                AppPath = AppPath.Substring(0, AppPath.Length - 4)
            End If
        Finally
        End Try
        AppPath = AppPath & "\DsBalance.xsd"

        If nomImpresora = "" Then
            Dim codMax As Integer
            codMax = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
            nomImpresora = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & Replace(IpMaquina, "'", "''") & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", codMax, EmpCodigo)
        End If

        Dim canImpresiones, totImpresiones As Integer
        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            canImpresiones = 1
        Else
            canImpresiones = Val(txtcantidad.Text.Trim)
        End If

        ' Report connections are cleared once before the loop; each row's data then arrives
        ' through SetDataSource.
        rptRemision.DataSourceConnections.Clear()

        For Each dr As DataRow In dtCodVentas.DefaultView.ToTable().Rows
            ' The CodVenta column here holds the delivery-note codes that CargarRemision read from
            ' CODREMISION.
            coddevolucion = dr("CodVenta")

            rptRemision.SetDataSource(SentInformes.ImpEntregaMercaderiaElectronicoNew(AppPath, EmpCodigo, EmpDescripcion, coddevolucion, SucCodigo))
            rptRemision.PrintOptions.PrinterName = nomImpresora

            For totImpresiones = 1 To canImpresiones
                rptRemision.PrintToPrinter(1, False, 0, 0)
            Next
        Next
        rptRemision.Close()
        rptRemision.Dispose()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub txtcantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcantidad.TextChanged

    End Sub

    ''' <summary>
    ''' Queries the invoices that match the form's criteria and copies each code and its electronic
    ''' flag into a fresh dtCodVentas. The reader gets the type from TextBox7.Tag, the dates and
    ''' numbers as typed in TextBox15, TextBox16, TextBox9 and TextBox10, and the branch from
    ''' TextBox1.Tag.
    ''' </summary>
    Private Sub CargarFacturasCobradas()
        Dim rdr As SqlDataReader
        Dim funVentas As SentVentas.Ventas = New SentVentas.Ventas
        dsCodVentas = New DataSet
        rdr = funVentas.DsRecorrerFacturasCobradas_CNN2(Me.TextBox7.Tag, Me.TextBox15.Text, Me.TextBox16.Text, Me.TextBox1.Tag, Me.TextBox9.Text, Me.TextBox10.Text)

        ' The table must exist before the loop because MakeDatasetFacturasCobradas appends to
        ' dtCodVentas.
        MakeTableFacturasCobradas()

        Try
            Do While rdr.Read()
                ' Each row is staged in the shared fields and then appended.
                codventa = CLng(rdr("CODVENTA"))
                electronico = rdr("ELECTRONICO")
                MakeDatasetFacturasCobradas()

            Loop
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            rdr.Close()

        End Try
    End Sub
    ''' <summary>
    ''' Credit-note version: same criteria, but the reader comes from the returns module and the
    ''' codes go into dtCodDevolucion through MakeDatasetNCE.
    ''' </summary>
    Private Sub CargarFacturasCobradas2()
        Dim rdr As SqlDataReader
        Dim funVentas As SentDevolucion.Devolucion = New SentDevolucion.Devolucion
        dsCodDevolucion = New DataSet
        rdr = funVentas.DsRecorrerNCCobradas_CNN2(Me.TextBox7.Tag, Me.TextBox15.Text, Me.TextBox16.Text, Me.TextBox1.Tag, Me.TextBox9.Text, Me.TextBox10.Text)
        MakeTableNCE()

        Try
            Do While rdr.Read()
                coddevolucion = CLng(rdr("CODDEVOLUCION"))
                electronico = rdr("ELECTRONICO")
                MakeDatasetNCE()

            Loop
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            rdr.Close()

        End Try
    End Sub
    ''' <summary>
    ''' Delivery-note version: it makes the same reader call as CargarFacturasCobradas but reads the
    ''' CODREMISION column. Each code is stored in the CodVenta column of dtCodVentas for
    ''' ImpRemElectronico.
    ''' </summary>
    Private Sub CargarRemision()
        Dim rdr As SqlDataReader
        Dim funVentas As SentVentas.Ventas = New SentVentas.Ventas
        dsCodVentas = New DataSet
        rdr = funVentas.DsRecorrerFacturasCobradas_CNN2(Me.TextBox7.Tag, Me.TextBox15.Text, Me.TextBox16.Text, Me.TextBox1.Tag, Me.TextBox9.Text, Me.TextBox10.Text)

        MakeTableFacturasCobradas()

        Try
            Do While rdr.Read()
                codventa = CLng(rdr("CODREMISION"))
                electronico = rdr("ELECTRONICO")
                MakeDatasetFacturasCobradas()

            Loop
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            rdr.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Creates a new, empty dtCodVentas with integer CodVenta and Electronico columns; a new
    ''' instance drops any rows left from an earlier run.
    ''' </summary>
    Private Sub MakeTableFacturasCobradas()
        dtCodVentas = New DataTable("dtFacturasCobradas")
        dtCodVentas.Clear()
        ' The column is Integer while codventa is Long, so a code outside the Integer range cannot
        ' be stored.
        Dim id_Column As New DataColumn("CodVenta", GetType(Integer))
        Dim electronico As New DataColumn("Electronico", GetType(Integer))
        dtCodVentas.Columns.Add(id_Column)
        dtCodVentas.Columns.Add(electronico)
    End Sub
    ''' <summary>
    ''' Same layout for credit notes, in a table named dtNCE.
    ''' </summary>
    Private Sub MakeTableNCE()
        dtCodDevolucion = New DataTable("dtNCE")
        dtCodDevolucion.Clear()
        Dim id_Column As New DataColumn("CodDevolucion", GetType(Integer))
        Dim electronico As New DataColumn("Electronico", GetType(Integer))
        dtCodDevolucion.Columns.Add(id_Column)
        dtCodDevolucion.Columns.Add(electronico)
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    ''' <summary>
    ''' Appends one row with the staged codventa and electronico, attaching the table to dsCodVentas
    ''' by name on the first call only. canFilas equals the row count after the add, so index
    ''' canFilas - 1 is the new row: with two existing rows canFilas is 3 and index 2 is written.
    ''' </summary>
    Private Sub MakeDatasetFacturasCobradas()
        If Not dsCodVentas.Tables.Contains("dtFacturasCobradas") Then
            dsCodVentas.Tables.Add(dtCodVentas)
        End If
        Dim newRow As DataRow
        Dim canFilas As Integer = dtCodVentas.Rows.Count + 1
        newRow = dtCodVentas.NewRow()
        dtCodVentas.Rows.Add(newRow)
        dtCodVentas.Rows(canFilas - 1)("CodVenta") = codventa
        dtCodVentas.Rows(canFilas - 1)("Electronico") = electronico
    End Sub

    ''' <summary>
    ''' Credit-note equivalent, writing coddevolucion into dtCodDevolucion.
    ''' </summary>
    Private Sub MakeDatasetNCE()
        If Not dsCodDevolucion.Tables.Contains("dtNCE") Then
            dsCodDevolucion.Tables.Add(dtCodDevolucion)
        End If
        Dim newRow As DataRow
        Dim canFilas As Integer = dtCodDevolucion.Rows.Count + 1
        newRow = dtCodDevolucion.NewRow()
        dtCodDevolucion.Rows.Add(newRow)
        dtCodDevolucion.Rows(canFilas - 1)("CodDevolucion") = coddevolucion
        dtCodDevolucion.Rows(canFilas - 1)("Electronico") = electronico
    End Sub

    Private Sub txtcantidad_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcantidad.Validated
    End Sub

    ''' <summary>
    ''' Limits the quantity field to digits, backspace, Enter, space and '*'. Any other character is
    ''' given code 0 and marked handled, so it never reaches the box; Enter moves focus to the print
    ''' button.
    ''' </summary>
    Private Sub txtcantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcantidad.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strValidKeyChars As Object = "0123456789" & vbBack & vbCr & " " & "*"

        If KeyAscii = 13 Then cmdImprimir.Focus()

        If InStr(strValidKeyChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills cmb_Impresora with the name of every printer installed on this machine, in the order
    ''' the system lists them.
    ''' </summary>
    Private Sub Cargar_Impresora()
        Dim pd As New System.Drawing.Printing.PrintDocument()
        Dim strDefaultPrinter As String = pd.PrinterSettings.PrinterName
        Dim impresora As String

        'Agrego todas las impresoras instaladas al combobox
        For Each impresora In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmb_Impresora.Items.Add(impresora)
        Next

    End Sub

    Private Sub TextBox9_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles TextBox9.HelpRequested

    End Sub
End Class
End Namespace
