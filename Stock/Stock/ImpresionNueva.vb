' Builds a list of products and label quantities, then prints barcode labels for it in one of two
' ways: through a Crystal Reports layout, or as raw printer command text written straight to the
' LPT1 port. A barcode typed in TextBox9 triggers lookups of the product key, size, color,
' tax-inclusive price and currency symbol. These results wait in fields until the quantity is
' confirmed, and then MakeDataSet writes them into the in-memory detDetalle table shown in
' dgDetalle. The hidden txtFocus box works as a dispatcher: handlers put a command word in its
' Text and move focus to it, and its GotFocus handler acts on that word. EstadoDetalle and Linea
' together decide whether a save appends a row or overwrites the row picked by a mouse click. The
' gradient background colors are loaded from, and saved back to, an XML file in the executing
' assembly's folder.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Xml
Imports System.Drawing.Printing
Imports System.Reflection


Namespace stock
Partial Public Class ImpresionNueva

    ''' <summary>
    ''' Lookup helper used by every product, size, color, price, tax and currency query in this
    ''' form, each built from the table, column and match pieces passed to it.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Its Reemplazar is called next to String.Replace when the typed barcode is cleaned up in
    ''' TextBox9_Validated.
    ''' </summary>
    Dim Cadenas As New Funcion.Cadenas

    ''' <summary>
    ''' Names of the two gradient corner colors, filled by ColorChanged and written back to the XML
    ''' file by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Linea is the 1-based number, taken from the Lin column, of the grid row picked with the
    ''' mouse; 0 means no row is picked, and EliminarDetalle checks for that before deleting.
    ''' </summary>
    Dim Linea As Integer

    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' EstadoDetalle 0 means the next save appends a row, and 2 means it overwrites row Linea;
    ''' CargarLinea sets 2, while MakeDataSet, EliminarDetalle and Limpiar set it back to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer

    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable


    ''' <summary>
    ''' detDetalle is the label list: MakeTable creates it once, dgDetalle displays it, and both
    ''' print paths read it row by row.
    ''' </summary>
    Dim detDetalle As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable

    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal

    Dim Candecimales As Integer
    Dim Decimales As Integer

    Public Telefono As String
    Dim codSucursalPertenece As Long
    ''' <summary>
    ''' TextBox9_Validated stages these for the current product, and MakeDataSet copies them into
    ''' the new or edited row; the LPT print loop also uses them as scratch values, so after
    ''' printing they hold the last printed row.
    ''' </summary>
    Private PrecioProducto As Decimal
    Private NumMone As String
    Private NumSimbolo As String

    ''' <summary>
    ''' Size and color descriptions, each looked up by number in TALLE or COLOR when a barcode is
    ''' validated.
    ''' </summary>
    Private DesTalle As String
    Private DesColor As String


    ''' <summary>
    ''' Passed ByRef to CreateFile; it is handed over with every member at its default value.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Private nLength As Integer
        Private lpSecurityDescriptor As Integer
        Private bInheritHandle As Integer
    End Structure
    ''' <summary>
    ''' The ANSI CreateFile from kernel32 opens the port name as a writable handle, which
    ''' Button1_Click_1 wraps in a FileStream and later releases with CloseHandle.
    ''' </summary>
    Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Flags for CreateFile: write access, shared writing, and opening only a device that already
    ''' exists rather than creating a file.
    ''' </summary>
    Public Const GENERIC_WRITE = &H40000000
    Public Const OPEN_EXISTING = 3
    Public Const FILE_SHARE_WRITE = &H2
    ''' <summary>
    ''' LPTPORT names the port to open, hPort keeps its raw handle until CloseHandle runs, and
    ''' retval keeps what CloseHandle returned.
    ''' </summary>
    Private LPTPORT As String
    Private hPort As Integer
    Private retval As Integer



    ''' <summary>
    ''' The order matters. MakeTable must create detDetalle before Limpiar clears its rows, and
    ''' Configuraciones then applies the saved gradient colors.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Handles both color pickers. Refresh repaints the gradient, and the chosen color names are
    ''' kept so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two picker colors instead of the
    ''' default background. Any drawing error is swallowed, and the brush is disposed whether or not
    ''' drawing worked.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradiente As Brush = Nothing
        Try
            Try 'the try is so that you don't get crashed when you mess up the color in the file
                gradiente = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradiente, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gradiente IsNot Nothing Then gradiente.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style whenever the form is resized; any error while rebuilding it is
    ''' ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the XML settings file in the assembly's folder and reads each add entry under
    ''' configuration/Usuario. For a form whose Name is X, the keys XColor1 and XColor2 set the two
    ''' corner colors by color name. A missing or malformed file makes Load throw, and that error
    ''' surfaces from the constructor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fulllocation As String = myAssembly.Location
        Dim filepath As String = fulllocation
        filepath = Path.GetDirectoryName(fulllocation)

        Dim MyFile As New FileInfo(filepath & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        doc.Load(MyFile.FullName)
        Dim myXmlNode As XmlNode
        ' The element indexers return the first child with each name; if either element is absent,
        ' the indexer gives Nothing and the loop throws.
        For Each myXmlNode In doc("configuration")("Usuario")
            If myXmlNode.Name = "add" Then
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Load runs after the constructor. Texto prepares tables, labels and the Escape handler, and
    ''' Nuevo clears the entry and primes txtFocus for its first use.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it overwrites the value of the matching Color1 and Color2 entries
    ''' with the names last picked, then saves the file. Keys that are not already present in the
    ''' file are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fulllocation As String = myAssembly.Location
        Dim filepath As String = fulllocation
        filepath = Path.GetDirectoryName(fulllocation)

        Dim MyFile As New FileInfo(filepath & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        'Añadir valores (Escritura)
        doc.Load(MyFile.FullName)
        Dim myXmlNode As XmlNode
        For Each myXmlNode In doc("configuration")("Usuario")
            If myXmlNode.Name = "add" Then
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(MyFile.FullName)
    End Sub

    ''' <summary>
    ''' Escape (character 27) asks for confirmation and then stops the whole application with End,
    ''' not only this form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asci As Short = Asc(e.KeyChar)
        If asci = 27 Then
            If MsgBox("¿Desea cancelar la carga y Salir?", _
            MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
            "Impresión de Código de Barra") = MsgBoxResult.Yes Then
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Full reset: empties every entry box and the label list, drops the grid style and binding,
    ''' returns to append mode and puts the cursor in the barcode box.
    ''' </summary>
    Sub Limpiar()
        TextBox9.Text = ""
        TextBox10.Text = ""
        ' This works only because MakeTable has already created the table.
        detDetalle.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub LimpiarDatabinds()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the line being typed (code, description, quantity and the hidden box) and puts
    ''' the normal add-button image back in front. The list, Linea and EstadoDetalle stay as they
    ''' are.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
    End Sub

    ''' <summary>
    ''' Called from Load. It creates the named lookup tables, sets label texts, takes the quantity
    ''' decimals from CANDECIMALESCANTIDAD, hides the price-related money boxes and enlarges the
    ''' total.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label18.Text = "Total"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Hooks Salir to the form's KeyPress so Escape can end the program.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Hides both images of the add and delete buttons.
    ''' </summary>
    Sub HabilitarBotones()
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Shows both images of the add and delete buttons; Nuevo calls this when a new list starts.
    ''' </summary>
    Sub DeshabilitarBotones()
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

#Region " Menu "


    ''' <summary>
    ''' Clears everything and writes agregarNuevoDetalle() into txtFocus, so the first time txtFocus
    ''' gets focus it only resets the entry fields.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
    End Sub


    Private Sub Imprimir()
        ImprimirComprobante()
    End Sub


    ''' <summary>
    ''' Report route. After a Yes, it locates DsBalance.xsd near the application, picks one of three
    ''' label layouts by RadioButton1 to RadioButton3, and feeds that layout detDetalle together
    ''' with Telefono. It then lets the user choose a printer and prints one copy. If none of those
    ''' three buttons is checked, nothing is printed.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If MsgBox("¿Desea imprimir los Códigos ingresados?", _
        MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
        "Impresión de Código de Barra") = MsgBoxResult.Yes Then
            Dim Direccion As String
            Dim objSistema As New Funcion.Sistema
            Dim Informes As New SentInformes.Informes
            Dim ver As New VerInformes
            Direccion = objSistema.AppPath(False)

            Try
                ' Example: an application path ending in \App\bin has the suffix bin, so its last
                ' four characters, \bin, are cut off and the schema path becomes
                ' ...\App\DsBalance.xsd.
                Dim sufijo As String = Direccion.Substring(Direccion.Length - 3, 3)
                If sufijo = "bin" Then
                    Direccion = Direccion.Substring(0, Direccion.Length - 4)
                End If
            Finally
            End Try
            Direccion += "\DsBalance.xsd"

            ver = New VerInformes
            If RadioButton1.Checked = True Then
                reporte = New impEtiqueta7
                Dim doc As New PrintDocument
                reporte.SetDataSource(Informes.ImpEtiqueta(detDetalle, Telefono, Direccion))

                ' The PrintDocument only gives the dialog a place to hold settings. Only the
                ' printer name is carried over; PrintToPrinter receives one copy, no collation,
                ' and 0 for both start and end page.
                PrintDialog1 = New PrintDialog
                PrintDialog1.Document = doc
                PrintDialog1.AllowSomePages = True

                If PrintDialog1.ShowDialog = DialogResult.OK Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    reporte.PrintToPrinter(1, False, 0, 0)
                End If


            End If


            ' Same steps as the first layout, using the second layout class.
            If RadioButton2.Checked = True Then
                reporte = New impEtiqueta6
                Dim doc As New PrintDocument
                reporte.SetDataSource(Informes.ImpEtiqueta(detDetalle, Telefono, Direccion))

                PrintDialog1 = New PrintDialog
                PrintDialog1.Document = doc
                PrintDialog1.AllowSomePages = True

                If PrintDialog1.ShowDialog = DialogResult.OK Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    reporte.PrintToPrinter(1, False, 0, 0)
                End If
            End If

            ' Same steps again, using the third layout class.
            If RadioButton3.Checked = True Then
                reporte = New impEtiqueta5
                Dim doc As New PrintDocument
                reporte.SetDataSource(Informes.ImpEtiqueta(detDetalle, Telefono, Direccion))

                PrintDialog1 = New PrintDialog
                PrintDialog1.Document = doc
                PrintDialog1.AllowSomePages = True

                If PrintDialog1.ShowDialog = DialogResult.OK Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    reporte.PrintToPrinter(1, False, 0, 0)
                End If
            End If

        End If
    End Sub

#End Region

#Region " TextBox "


    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    ''' <summary>
    ''' Adding goes through the dispatcher: the command linea makes txtFocus's GotFocus handler
    ''' validate and save the line.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Hover swap for the delete button: Borrar2 is the image shown while the pointer is over it,
    ''' and Borrar1 is the normal one.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for the add button, between Volcar1 and Volcar2.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Keys in the barcode box: * opens the product search, Enter moves to the quantity once a code
    ''' is present, and + creates a product when the code is not yet in PRODUCTOS. Setting e.Handled
    ''' keeps * and + out of the box's text.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim asci As Short = Asc(e.KeyChar)


        '*********************Buscar un Producto de la Tabla PRODUCTOS************************
        'Si es Asterisco 
        If asci = 42 Then

            'Bucar en Tabla PRODUCTOS
            Dim DsProductos As New DataSet
            ' Searches products joined to size and color, so each result reads as description -
            ' color - size; ISNULL keeps the text intact when color or size is missing. The chosen
            ' key, code and description come back in Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas.
            Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE AND T.CODEMPRESA = P.TAL_CODEMPRESA LEFT OUTER JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR", "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')", "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")

            ' A zero key leaves the code and description boxes unchanged.
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        'enter
        If asci = 13 Then

            'Poner el Focus en la cantidad
            If TextBox9.Text.Trim = "" Then
            Else
                TxtMoneda3.Focus()
            End If

        End If

        ''*********************Agregar un Producto de la Tabla PRODUCTOS************************
        'Si es mas "+"
        If asci = 43 Then

            'Sentencia para validar si el valor ingresado ya se encuentra en la tabla PRODUCTOS
            If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", _
            TextBox9.Text, EmpCodigo) = 0 Then

                ' Runs only when no product with this barcode exists for the company. The product
                ' form opens with Tag 5, and after it closes, its TextBox1 tag and text become
                ' this box's key and code; the description is then read back by barcode.
                Dim frmProducto As New Producto
                frmProducto.Tag = 5
                frmProducto.ShowDialog()

                TextBox9.Tag = frmProducto.TextBox1.Tag
                TextBox9.Text = frmProducto.TextBox1.Text

                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                frmProducto.TextBox1.Focus()
            End If


            e.Handled = True

        End If

        ' A character code of 0 is swallowed in this box and the next two.
        If asci = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter in the description box also moves straight to the quantity.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim asci As Short = Asc(e.KeyChar)
        'enter
        If asci = 13 Then
            TxtMoneda3.Focus()
        End If

        If asci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the quantity box writes linea into txtFocus and focuses it, and the dispatcher then
    ''' validates and stores the line.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim asci As Short = Asc(e.KeyChar)
        'enter
        If asci = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If asci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move between the code box and the quantity box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In the quantity box, both arrows go back to the code box.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the barcode box. A non-empty code is cleaned up and resolved to a
    ''' product, and its size, color, price and currency are staged for MakeDataSet; an unknown
    ''' code, or one already listed, is rejected. An empty box only clears the line.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then
            ' Apostrophes become hyphens, then hyphens become slashes, so both end up as /: for
            ' example AB'1-2 becomes AB/1/2.
            TextBox9.Text = TextBox9.Text.Replace("'", "-")
            TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text, "'", "-")
            TextBox9.Text = TextBox9.Text.Replace("-", "/")
            TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text, "-", "/")

            'Buscar el Código en la tabla Producto
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", _
            TextBox9.Text, EmpCodigo)

            ' TextBox9.Tag now holds the product key found by barcode and company, and every
            ' lookup below uses it. Size and color each take two steps: first the number stored on
            ' the product, then its description in TALLE or COLOR.
            Dim Num As String = funcion.Descripcion_Tabla("NUMTALLE", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            DesTalle = funcion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", Num, EmpCodigo)
            Dim NumColor As String = funcion.Descripcion_Tabla("NUMCOLOR", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            DesColor = funcion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", NumColor, EmpCodigo)

            ' Client type whose price list is read next, taken from TIPOCLIENTE.
            Dim CodTipoCliente As String
            CodTipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE = '2' OR NUMTIPOCLIENTE ", "DET", EmpCodigo)


            ' Sale price for this product, the client type above and the company, read from
            ' PRECIO; ISNULL turns a missing price into 0.
            PrecioProducto = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(P.PRECIOVENTA,0", "PRECIO P", _
            "P.CODPRODUCTO = " & TextBox9.Tag & " AND P.CODTIPOCLIENTE = " & CodTipoCliente & " AND CODEMPRESA = " & EmpCodigo & " --------", "OTRO(", 1)
            ' The product's tax code selects the IVA coefficient below, which also falls back to 0
            ' when it is null.
            Dim CodIva As Long = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            Dim ImporIva As Decimal = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(I.COHEFICIENTE,0", "IVA I", "I.CODIVA = " & CodIva & "  AND CODEMPRESA = " & EmpCodigo & " --------", "OTRO(", 1)


            'Buscar el Numero de Moneda
            Dim CodMoneda As Long
            ' Currency of the product's price row with CODPRIORIDAD 1. Its number and symbol come
            ' from MONEDA, and the symbol is what goes into the Moneda column.
            CodMoneda = funcion.Validar_Tabla("CODMONEDA", "PRECIO", "CODPRIORIDAD = 1 AND CODPRODUCTO", TextBox9.Tag, EmpCodigo)

            NumMone = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CodMoneda, EmpCodigo)
            NumSimbolo = funcion.Descripcion_Tabla("SIMBOLO", "MONEDA", "CODMONEDA", CodMoneda, EmpCodigo)
            ' The staged price includes tax and is rounded to whole units: 100 with a coefficient
            ' of 1.21 gives 121, and a coefficient of 0 gives a price of 0.
            If NumMone = "DL" Then
                PrecioProducto = Math.Round(PrecioProducto * ImporIva, 0)
            Else
                PrecioProducto = Math.Round(PrecioProducto * ImporIva, 0)
            End If


            ' A key of 0 means the barcode matched no product.
            If Val(TextBox9.Tag) <> 0 Then

                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

                ' Duplicate check shared with agregarDetalle, comparing Codigo with the cleaned
                ' text. In edit mode (2), row Linea is skipped so an edited row may keep its own
                ' code; in append mode (0), every row is compared.
                Dim i As Integer
                Dim filas As Integer = detDetalle.Rows.Count
                For i = 1 To filas
                    If EstadoDetalle = 2 And Not i = Linea Then
                        If detDetalle.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detDetalle.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next

            Else
                ' For an unknown code, the message is shown and the line is cleared before focus
                ' returns to the code box.
                Mensaje("El codigo de producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If TxtMoneda3.Text = "" Then Exit Sub

        Dim CantidadIngresada As Decimal
        CantidadIngresada = CDec(TxtMoneda3.Text)

        Dim Precio As Decimal
        Dim Total As Decimal


    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TxtMoneda3.Text = "" Then Exit Sub

        Dim CantidadIngresada As Decimal
        CantidadIngresada = CDec(TxtMoneda3.Text)

        Dim Precio As Decimal
        Dim Total As Decimal

    End Sub

#End Region


    ''' <summary>
    ''' Cantidad and Precio are string columns, so MakeTotales and the LPT loop convert them back
    ''' with CDec, CLng or a Decimal assignment. Every piece of code reaches these columns by name,
    ''' so the order in which they are added does not matter.
    ''' </summary>
    Private Sub MakeTable()
        detDetalle = New DataTable("detDetalle")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precio As New DataColumn("Precio", GetType(String))
        Dim Moneda As New DataColumn("Moneda", GetType(String))
        Dim Talle As New DataColumn("Talle", GetType(String))
        Dim Color As New DataColumn("Color", GetType(String))


        detDetalle.Columns.Add(Lin)
        detDetalle.Columns.Add(Codigo)
        detDetalle.Columns.Add(Descripcion)
        detDetalle.Columns.Add(ColCantidad)
        detDetalle.Columns.Add(CodProducto)
        detDetalle.Columns.Add(Precio)
        detDetalle.Columns.Add(Moneda)
        detDetalle.Columns.Add(Talle)
        detDetalle.Columns.Add(Color)
    End Sub

    ''' <summary>
    ''' Writes the staged entry into the table. With EstadoDetalle 2 it overwrites row Linea and
    ''' returns to append mode; otherwise it appends a row whose Lin is the count plus one, so a
    ''' fourth row gets Lin 4. Totals are recomputed either way.
    ''' </summary>
    Private Sub MakeDataSet()

        If EstadoDetalle = 2 Then
            detDetalle.Rows(Linea - 1).Item("Codigo") = RTrim(TextBox9.Text)
            detDetalle.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDetalle.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detDetalle.Rows(Linea - 1).Item("Precio") = PrecioProducto
            detDetalle.Rows(Linea - 1).Item("Moneda") = NumSimbolo
            detDetalle.Rows(Linea - 1).Item("Talle") = DesTalle
            detDetalle.Rows(Linea - 1).Item("Color") = DesColor
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim numFila As Integer
            Dim drDetalle As DataRow

            ' numFila is computed before Add, so after Add the new row sits at index numFila - 1.
            numFila = detDetalle.Rows.Count + 1
            drDetalle = detDetalle.NewRow
            drDetalle.Item("Lin") = numFila
            detDetalle.Rows.Add(drDetalle)

            detDetalle.Rows(numFila - 1).Item("Codigo") = RTrim(TextBox9.Text)
            detDetalle.Rows(numFila - 1).Item("Descripcion") = TextBox10.Text
            detDetalle.Rows(numFila - 1).Item("Cantidad") = TxtMoneda3.Text
            detDetalle.Rows(numFila - 1).Item("Precio") = PrecioProducto
            detDetalle.Rows(numFila - 1).Item("Moneda") = NumSimbolo
            detDetalle.Rows(numFila - 1).Item("Talle") = DesTalle
            detDetalle.Rows(numFila - 1).Item("Color") = DesColor
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' The style's MappingName must equal the DataTable's name, detDetalle, for the grid to use it.
    ''' Only six columns get a style, so CodProducto, Talle and Color stay in the table but are not
    ''' shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle

        TableStyle.MappingName = "detDetalle"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim Col As DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Lin"
        Col.HeaderText = "Nº"
        Col.Width = 50
        TableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Codigo"
        Col.HeaderText = "Producto"
        Col.Width = 150
        TableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Descripcion"
        Col.HeaderText = ""
        Col.Width = 200
        TableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Cantidad"
        Col.HeaderText = "Cantidad"
        Col.Width = 100
        Col.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Precio"
        Col.HeaderText = "Precio"
        Col.Width = 100
        Col.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Moneda"
        Col.HeaderText = "Moneda"
        Col.Width = 100
        Col.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Col)


        TableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; lines are changed only through the entry boxes after a row is
        ' clicked.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Public so the txtFocus dispatcher can call it after each save: it clears the line and
    ''' returns the cursor to the code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads row Linea into the entry boxes and switches to edit mode, so the next save overwrites
    ''' that row instead of adding one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detDetalle.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detDetalle.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detDetalle.Rows(Linea - 1).Item("Descripcion")
        ' The quantity text goes through CDec and back to text so TextoSQL shows it in the box's
        ' own format.
        TxtMoneda3.TextoSQL(CStr(CDec(detDetalle.Rows(Linea - 1).Item("Cantidad"))))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Public entry used by the dispatcher. Checks run in this order: a code is present, the
    ''' quantity is numeric, and the quantity is not zero; then the code must not already be listed.
    ''' </summary>
    Public Sub agregarDetalle()
        'Agrega un item al detalle


        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Both quantity failures write nolimpia into txtFocus, so the dispatcher keeps what was
        ' typed and focus stays on the quantity.
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' A duplicate code does not set nolimpia, so the dispatcher then clears the line.
        Dim i As Long
        Dim Filas As Long = detDetalle.Rows.Count
        For i = 1 To Filas
            If EstadoDetalle = 2 And Not i = Linea Then
                If detDetalle.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle")
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detDetalle.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' After saving, the style is rebuilt and the grid rebound, and the current cell moves to
        ' the last row so the newest line is in view.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detDetalle.Rows.Count > 0 Then
            dgDetalle.DataSource = detDetalle
            Dim ultimaFila As Integer = detDetalle.Rows.Count - 1
            Dim celda As New DataGridCell(ultimaFila, 0)
            dgDetalle.CurrentCell = celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Deletes row Linea after confirmation. Answering No drops the selection and leaves edit mode.
    ''' With Linea at 0, only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", _
            MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
            "Ajuste") = MsgBoxResult.Yes Then

                Dim dstemp As New DataSet
                Dim dtrTemp As Long
                Dim i As Integer

                ' The index is taken before Linea is reset, because Linea is 1-based and the table
                ' index is 0-based.
                i = Linea - 1
                Linea = 0
                Try
                    ' Rows still in the Added state leave the collection at once when deleted, and
                    ' nothing in this class accepts changes.
                    detDetalle.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")

                End Try

                ' Renumbers Lin from 1, so deleting Lin 2 from rows 1, 2, 3 leaves rows numbered 1
                ' and 2, and future Linea values match positions again.
                For i = 0 To detDetalle.Rows.Count - 1
                    detDetalle.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                Linea = 0
                EstadoDetalle = 0
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        ' Rows.Count is used as a Boolean: any non-zero count rebinds the grid, and zero clears
        ' the style and the binding.
        If detDetalle.Rows.Count Then
            dgDetalle.DataSource = detDetalle
            Dim ultimaFila As Integer = detDetalle.Rows.Count - 1
            Dim celda As New DataGridCell(ultimaFila, 0)
            dgDetalle.CurrentCell = celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Picks a row by mouse click: the hit test gives the row index, and column 0 of that row is
    ''' its Lin value, which becomes Linea.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim ds As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = ds.HitTest(e.X, e.Y)
            ' Clicks outside a data row make this lookup throw, and the empty Catch ignores them.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling the grid sends the cursor back to the code box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Adds up Cantidad as decimals: the values 2 and 3.5 give 5.5, which TxtMoneda12 shows through
    ''' TextoSQL. An empty list shows 0.
    ''' </summary>
    Private Sub MakeTotales()

        Dim cantFila As Decimal
        Dim Total As Decimal
        Dim i As Integer
        Dim Filas As Integer = detDetalle.Rows.Count
        For i = 1 To Filas
            cantFila = CDec(detDetalle.Rows(i - 1).Item("Cantidad"))
            Total += cantFila
        Next
        TxtMoneda12.Text = CStr(Total)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' Dispatcher that acts on the command word stored in txtFocus.Text.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' The word is switched to agregarNuevoDetalle() before agregarDetalle runs. Unless
        ' validation rewrites it to nolimpia, the second If below also runs and clears the line
        ' for the next product.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        ' Also reached on its own when Nuevo has primed the word.
        If txtFocus.Text = "agregarNuevoDetalle()" Then 'luego de guardar un detalle reinicia los datos del detalle
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' Reached when focus returns to txtFocus after a failed quantity: the typed data is kept
        ' and only the focus moves.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the whole list, not just the current line.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Same route as pressing Enter in the quantity box.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the row picked in the grid, if there is one.
    ''' </summary>
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Generic search dialog. The table and column names travel through shared variables, and the
    ''' dialog is shown modally. Campo_clave_tablas is reset to 0 first, so a search that does not
    ''' end in OK reads as 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, _
 ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscador As New BuscarProducto
        Dim funcion As New Funcion.Funcion

        Campo_clave_tablas = 0
        'Asigna el nombre del campo Decripcion
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        'Asignamos el Titulo del buscador
        buscador.Text = nombre_tabla
        buscador.ShowDialog()

        ' Only an OK result copies the chosen key; the dialog is disposed in both cases.
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ds As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = ds.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the text in the auto-hiding, fading popup. The exact text "0" is treated as no
    ''' message.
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
    ''' Same as buscar_tabla, but the dialog is also given a filter on the current company.
    ''' </summary>
    Public Sub buscar_producto(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscador As New BuscarProducto
        Dim funcion As New Funcion.Funcion

        Campo_clave_tablas = 0
        'Asigna el nombre del campo Decripcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscador.sentencia_where = "P.CODEMPRESA=" & EmpCodigo & "'-------"
        'Asignamos el Titulo del buscador
        buscador.Text = nombre_tabla
        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ds As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = ds.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    Private Sub btnImprimirSimple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirSimple.Click

    End Sub

    ''' <summary>
    ''' Draws three lines of printer command text in bold 18-point Arial, each one line height below
    ''' the previous one. The first line sits one line height below the page's top edge rather than
    ''' at the top margin.
    ''' </summary>
    Private Sub print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim printFont As Font
        Dim leftMargin As Single = e.MarginBounds.Left
        printFont = New Font("Arial", 18, FontStyle.Bold)
        Dim lineheight As Single
        lineheight = printFont.GetHeight(e.Graphics)
        e.Graphics.DrawString("N" & ControlChars.Cr, printFont, Brushes.Black, leftMargin, lineheight)
        lineheight = lineheight + printFont.GetHeight(e.Graphics)
        '' TipoLetra(Trad/Boldf), Rotación(0/1), Horizontal(75), Vertical(10), Numero de picht(1), Rotacion(1),Y,código, 
        e.Graphics.DrawString("A50,0,0,1,1,1,N,'EJEMPLO'" & ControlChars.Cr, printFont, _
        Brushes.Black, e.MarginBounds.Left, lineheight)
        lineheight = lineheight + printFont.GetHeight(e.Graphics)

        e.Graphics.DrawString("P1" & ControlChars.Cr, printFont, _
        Brushes.Black, e.MarginBounds.Left, lineheight)

        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Raw route. It opens LPT1 and writes one block of label commands per unit of quantity for
    ''' every row, with size, color and price lines chosen by the radio buttons. Writer, stream and
    ''' handle are closed in the Finally block even if writing fails.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LPTPORT = "LPT1"
        Dim mstr As String
        'HERE WE SPECIFY THE CONNECTION TO THE PRINTER BY OPENING A STREAM 
        ''TO THE LPT1 PORT
        Dim mySecAttr As SECURITY_ATTRIBUTES
        mstr = RichTextBox1.Text
        ' Opens the existing port device for writing; the result is an Integer handle.
        hPort = CreateFile(LPTPORT, GENERIC_WRITE, FILE_SHARE_WRITE, mySecAttr, OPEN_EXISTING, 0, 0)
        ' Wraps the handle so .NET streams can write to it. Passing False means the FileStream
        ' does not own the handle, which is why CloseHandle is called in the Finally block.
        Dim hFile As New IntPtr(hPort)
        Dim myFileStr As New FileStream(hFile, FileAccess.Write, False)
        Dim myStrWriter As New StreamWriter(myFileStr)
        Try
        If detDetalle.Rows.Count > 0 Then
            Dim o As Long
            Dim i As Long
            Dim contador As Object = 0
            Dim Valor As Long
            ' Rows are handled in table order, so labels come out in the order of the list.
            For i = 0 To detDetalle.Rows.Count - 1
                ' CLng rounds a fractional quantity to the nearest whole number, halves to even:
                ' 2.5 gives 2 labels and 3.5 gives 4. A quantity of 0 prints nothing for that row.
                Valor = CLng((detDetalle.Rows(i).Item("CANTIDAD")))
                For o = 1 To Valor
                    ' Each label starts with a blank line and N, then a B line carrying the code
                    ' in double quotes. Every later line ends with an explicit CR LF, and the
                    ' block finishes with P1.
                    myStrWriter.WriteLine(" ")
                    myStrWriter.WriteLine("N")
                    myStrWriter.Write("B100,10,0,1B,2,4,50,B,")
                    myStrWriter.Write(Chr(34))
                    ' The code and description pass through TextBox9 and TextBox10, so after
                    ' printing those boxes show the last row printed.
                    TextBox9.Text = RTrim(detDetalle.Rows(i).Item("CODIGO"))
                    myStrWriter.Write(TextBox9.Text)
                    myStrWriter.Write(Chr(34))
                    myStrWriter.Write(Chr(13))
                    myStrWriter.Write(Chr(10))

                    myStrWriter.Write("A100,100,0,2,1,1,N,")
                    myStrWriter.Write(Chr(34))
                    TextBox10.Text = RTrim(detDetalle.Rows(i).Item("DESCRIPCION"))
                    ' A description longer than 56 characters is cut to its first 56.
                    If TextBox10.Text.Trim.Length > 56 Then
                        TextBox10.Text = TextBox10.Text.Substring(0, 56)
                    End If
                    myStrWriter.Write(TextBox10.Text.Trim)
                    myStrWriter.Write(Chr(34))
                    myStrWriter.Write(Chr(13))
                    myStrWriter.Write(Chr(10))

                    ' The checked radio button picks the third text line: a fixed prefix followed
                    ' by the row's color and size. RadioButton2 and RadioButton3 use a different A
                    ' command prefix from the others.
                    If RadioButton1.Checked = True Then

                        myStrWriter.Write("A10,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))

                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Soviet " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))


                    End If

                    If RadioButton2.Checked = True Then
                        myStrWriter.Write("A100,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))

                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Mc Gregor " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    If RadioButton3.Checked = True Then
                        myStrWriter.Write("A100,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Shopping Brit. " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    ' RadioButton4 writes an empty quoted text here and gets no currency or price
                    ' lines below.
                    If RadioButton4.Checked = True Then
                        myStrWriter.Write("A10,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    If RadioButton5.Checked = True Then
                        myStrWriter.Write("A10,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Barcelona " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    If RadioButton6.Checked = True Then
                        myStrWriter.Write("A10,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Manchester " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    If RadioButton7.Checked = True Then
                        myStrWriter.Write("A10,130,0,2,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        DesTalle = RTrim(detDetalle.Rows(i).Item("TALLE"))
                        DesColor = RTrim(detDetalle.Rows(i).Item("COLOR"))
                        myStrWriter.Write("Brasil " + DesColor.Trim() + " " + DesTalle.Trim())
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If

                    ' Every option except RadioButton4 adds two more lines: the currency symbol
                    ' from Moneda, then the price from Precio.
                    If RadioButton1.Checked = True Or RadioButton2.Checked = True Or RadioButton3.Checked = True Or RadioButton5.Checked = True Or RadioButton6.Checked = True Or RadioButton7.Checked = True Then
                        myStrWriter.Write("A100,160,0,4,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        NumMone = RTrim(detDetalle.Rows(i).Item("MONEDA"))


                        myStrWriter.Write(NumMone)
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))

                        myStrWriter.Write("A140,160,0,4,1,1,N,")
                        myStrWriter.Write(Chr(34))
                        ' Precio is stored as a string, and assigning it to the Decimal field
                        ' converts it. TxtMoneda1.TextoSQL then gives it the display format that
                        ' is written out.
                        PrecioProducto = RTrim(detDetalle.Rows(i).Item("PRECIO"))
                        TxtMoneda1.TextoSQL(CStr(PrecioProducto))

                        myStrWriter.Write(TxtMoneda1.Text)
                        myStrWriter.Write(Chr(34))
                        myStrWriter.Write(Chr(13))
                        myStrWriter.Write(Chr(10))
                    End If
                    ' P1 closes the block, so one block is sent per loop pass.
                    myStrWriter.WriteLine("P1")

                Next
                contador += 1
            Next
        End If
        ' Pushes any buffered text to the port before the Finally block closes everything.
        myStrWriter.Flush()
        Finally
        ' The writer is closed first, then the stream, and the raw handle last.
        myStrWriter.Close()
        myFileStr.Close()
        ' Releases the port handle, since the FileStream was created without owning it.
        retval = CloseHandle(hPort)
        End Try
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub


    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

End Class
End Namespace
