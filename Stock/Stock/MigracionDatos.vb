' Migrates data from DBF tables, read through an OLE DB provider, into the SQL Server database
' opened by BD.ABD, and paints the form with a two-color gradient whose colors are saved between
' sessions. The migrate button calls GenerarProductos. That method copies every PRODUCTO row into
' the Detalle table of a DataSet built from DsBalance.xsd, then calls GenerarTablasMenores to
' insert or update the reference tables and the fixed "999" placeholder rows, and finally passes
' each buffered row to GrabarProducto, which writes PRODUCTOS and PRECIO in one transaction per
' product. The methods share form-level fields instead of passing parameters: the problema flag,
' the SqlCommand cmd, the sql text, the connection strings and the per-record scratch values.
' Order matters, because GrabarProducto falls back to "999" codes that only GenerarTablasMenores
' creates.
Imports System.ComponentModel
Imports System.Xml

Namespace Stock
Partial Public Class MigracionDatos
    Dim ImagenEncabezado = New System.Windows.Forms.PictureBox
    Dim btnMaximizar1 = New System.Windows.Forms.PictureBox
    Dim btnCerrar = New System.Windows.Forms.PictureBox
    Dim btnMinimizar = New System.Windows.Forms.PictureBox
    Dim btnMaximizar2 = New System.Windows.Forms.PictureBox
    Dim PanBtn = New System.Windows.Forms.Panel
    Dim lblNombre = New System.Windows.Forms.Label
    Dim PictureBox6 = New System.Windows.Forms.PictureBox
    Dim Linea1 = New System.Windows.Forms.Label
    Dim Linea2 = New System.Windows.Forms.Label
    Dim Linea3 = New System.Windows.Forms.Label
    ''' <summary>
    ''' Hold the color names recorded by ColorChanged. The closing handler writes them into the XML
    ''' configuration, and only ColorChanged assigns them, so they stay Nothing until one of the
    ''' color pickers changes.
    ''' </summary>
    Dim color1, color2 As String
    Dim max As New Funcion.Funcion
    ''' <summary>
    ''' Supplies Validar_Tabla and Maximo for every lookup and every new key in this form. A
    ''' Validar_Tabla result of zero is treated throughout as "not found". Maximo plus one is used
    ''' as the next key value.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies AllTrim and Reemplazar, which are applied to the DBF values before they are
    ''' buffered or written to SQL.
    ''' </summary>
    Dim cadenas As New Funcion.Cadenas
    Dim fecmov As String
    Dim vexiste As Integer
    ''' <summary>
    ''' Reader for the PRECIO existence check in GrabarProducto. It runs on the transactional
    ''' command and has to be closed before any other command runs on the same connection.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim detsucursal As New DataTable("detsucursal")
    Dim ds As DataSet
    Dim da As SqlClient.SqlDataAdapter
    Dim conectar As New Funcion.Funcion
    ''' <summary>
    ''' Folders that hold the DBF tables. Dirmovim feeds the connection string built by the migrate
    ''' button, and GenerarProductos and GenerarTablasMenores rebuild that string from Dirtemporal
    ''' before opening their connections. All three fields hold the same folder.
    ''' </summary>
    Dim Dirmovim As String = "D:\ELRIVO\TELVELIA"
    Dim Dirtemporal As String = "D:\ELRIVO\TELVELIA"
    Dim Dirtemporal1 As String = "D:\ELRIVO\TELVELIA"
    Dim objFSO
    Dim FSO
    Dim a As String = Dirtemporal & "\NORRADOR.DBF"
    Dim b As String = Dirtemporal1 & "\NORRADOR.DBF"
    Dim c As String = Dirtemporal & "\SHOPPING.DBF"
    Dim d As String = Dirtemporal1 & "\SHOPPING.DBF"
    Dim e As String = Dirtemporal & "\MIGRACIO.DBF"
    Dim f As String = Dirtemporal1 & "\MIGRACIO.DBF"
    ''' <summary>
    ''' Shared SqlCommand. GrabarProducto and GenerarTablasMenores each recreate it on their own SQL
    ''' connection, so one method's command must never be reused by the other. For this reason
    ''' GenerarTablasMenores finishes completely before the product save loop starts.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim strFecha As String
    ''' <summary>
    ''' Culture used by GrabarProducto when it parses the current time into fecha.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    ''' <summary>
    ''' Form-level SQL text used by GenerarTablasMenores. GenerarProductos and GrabarProducto each
    ''' declare a local sql that hides this field.
    ''' </summary>
    Dim sql As String
    Dim sql2 As String
    Dim ocmd As OleDb.OleDbCommand
    Dim odr As OleDb.OleDbDataReader, odr2 As OleDb.OleDbDataReader
    ''' <summary>
    ''' OLE DB connection owned by GenerarTablasMenores. It is opened at the start of that method,
    ''' reopened before the client import and closed at the end.
    ''' </summary>
    Dim oOLEDBConnection As OleDb.OleDbConnection
    Dim dirpaht As String
    Dim items As Integer
    Dim codigo As String
    Dim codigoali As String
    Dim descripcion As String
    'variables para la migracion de productos
    Dim ultcos As Decimal
    ''' <summary>
    ''' Scratch values for one product row, overwritten for every PRODUCTO record. Each txt variant
    ''' holds the Str form of its number, which is the text concatenated into SQL.
    ''' </summary>
    Dim ultcostxt As String
    Dim costpp As Decimal
    Dim costpptxt As String
    Dim cosant As Decimal
    Dim cosanttxt As String
    Dim premayo As Decimal
    Dim premayotxt As String
    Dim premayo1 As Decimal
    Dim premayo1txt As String
    Dim predeta As Decimal
    Dim predetatxt As String
    Dim stnormal, staveriado As Decimal
    Dim stininormal, stiniaveriado As Decimal
    ''' <summary>
    ''' OLE DB connection string. The migrate button sets it, and GenerarProductos and
    ''' GenerarTablasMenores each rebuild it before they open a connection, so its last value
    ''' depends on which method ran most recently.
    ''' </summary>
    Dim sConnString As String
    ''' <summary>
    ''' Results of Validar_Tabla in GenerarTablasMenores. Zero leads to an insert with a new
    ''' Maximo-plus-one key; any other value is taken as the existing key and leads to an update of
    ''' that row.
    ''' </summary>
    Dim existeFamilia, existeLinea, existeRubro, existeestado, existeiva, existeMedida, existeDescuento As Long
    Dim existemoneda, existepriori, existetipocliente, existecolor, existetalle As Long
    Dim existeBanco, existeCategoria, existeSubCategoria, existeMarca, existeLista, existeAutor As Long
    Dim codfamilia, codfamilia1, codfamilia2, codcategoria, codsubcategoria, codmarca, codlista, codlinea, codrubro, codproducto, codbanco As Long
    Dim codAutor1, codAutor2, codAutor3 As Long
    Dim codestadoProducto1, codestadoProducto2 As Long
    Dim codIVA1, codiva2 As Long
    Dim codMedida As Long
    Dim codDescuento As Long
    Dim codmoneda1, codmoneda2, codprioridad As Long
    Dim codtipocliente1, codtipocliente2, familia As Long
    Dim numfamilia, numlinea, numrubro, numestado, numiva, numMedida, numDescuento, nummoneda, numprioridad, numtipocliente, numcolor, numtalle, numbanco, numcategoria, numsubcategoria, nummarca, numlista As String
    Dim numAutor1, numAutor2, numAutor3 As String
    Dim desfamilia, deslinea, desrubro, desestado, desiva, desMedida, desmoneda, simbolo, desprioridad, destipocliente, descolor, destalle As String
    Dim desbanco, descategoria, dessubcategoria, desmarca, deslista As String
    Dim desAutor1, desAutor2, desAutor3 As String
    Dim porcentaje As Decimal
    Dim UNAVEZ As Integer
    Dim codigobarra As String
    Dim codigooriginal As String
    Dim esConsignado As String
    Dim Mensaje, fechaingreso As String
    ''' <summary>
    ''' Failure flag. A caught exception during the product read, the provider import or a product
    ''' save sets it. The migrate button reads it to choose the final message, and GenerarProductos
    ''' resets and restores it around its save loop.
    ''' </summary>
    Dim problema As Boolean
    Dim poriva As Decimal
    Dim numporiva, numunidad, numproced, nummonori, nummonpre As String
    Dim prodTamano, prodAedicion, prodIsbn, prodUbicacion, prodCanPag As String
    Dim prodPeso As Decimal
    Dim stockmin, stockmax As Decimal
    Dim prodPesotxt, stockmintxt, stockmaxtxt, pordes As String
    Dim fecing As String
    Dim porcencomi As String
    Dim activo As String
    Dim ordpre As Long
    Dim numproveedor, desproveedor, numcliente, descliente, numTimbrado, validezTimbrado, ruc, direc, telef, fax, cedula, nomprop, Pais, correo, dirint As String
    Dim existeprove, codproveedor, codsucursal, existesucursal As Long
    Dim numsucursal, dessucursal As String
    Dim codvendedor, existevendedor As Long
    Dim numvendedor, desvendedor As String
    Dim codcobrador, existecobrador As Long
    Dim numcobrador, descobrador As String
    Dim codciudad, existeciudad, codzona As Long
    Dim numciudad, desciudad, numzona, deszona As String
    Dim limcre As Decimal, derenvio As String
    Dim existecliente, codcliente, existezona As Long
    Dim stkact As Decimal
    Dim stkacttxt As String
    Dim codpro, codsuc As Long
    Dim numsuc As String
    Dim depositoZZZ As Boolean
    Dim codcompro, existecompro As Long
    Dim numcompro, descompro As String
    Dim reserva As Boolean
    Dim observacion As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints so OnPaintBackground uses the new pair of colors, then records both color names so
    ''' the closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' replacing the default background. Any drawing exception is swallowed, and the brush is
    ''' disposed in Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A resize changes ClientRectangle, so the gradient has to be redrawn to stretch across the
    ''' new area.
    ''' </summary>
    Private Sub MigracionDatos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#Region "ASIGNARLE NUEVAMENTE LOS COLORES A LAS OTRAS VENTANAS"
    ''' <summary>
    ''' Styles the direct children of elControl and attaches the Escape handler to each one.
    ''' Controls are matched by their exact runtime type name, so a subclass with a different name
    ''' keeps its default look. The method does not recurse, so controls nested inside panels or
    ''' group boxes are not visited. Every font size is 0.25 points above the matching Principal
    ''' value: with Principal.TAMANO1 at 8, text boxes, combos and check boxes get 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        Dim TAMANO1 As Single = Principal.TAMANO1 + 0.25
        Dim TAMANO2 As Single = Principal.TAMANO2 + 0.25
        Dim TAMANO3 As Single = Principal.TAMANO3 + 0.25
        Dim TAMANO4 As Single = Principal.TAMANO4 + 0.25
        Dim ctl As Control
        For Each ctl In elControl.Controls
            ' Attached before the type checks, so every direct child closes the form on Escape,
            ' whether or not it is styled below.
            AddHandler ctl.KeyPress, AddressOf Salir

            If ctl.GetType.Name = "TextBox" Or _
             ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Or ctl.GetType.Name = "TxtMoneda" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The fore color is built from the red, green and blue parts that Funcion derives
                ' from Principal.CONCOLOR1. CByte throws OverflowException if any part falls
                ' outside 0 to 255, and that would abort the form load.
                ctl.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR1)), CByte(Funcion.ColorGreen(Principal.CONCOLOR1)), CByte(Funcion.ColorBlue(Principal.CONCOLOR1)))
            End If
            ' Labels and panels get the second size and color. Buttons get the third size and
            ' color. Check boxes get the first size with the fourth color.
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "Panel" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR2)), CByte(Funcion.ColorGreen(Principal.CONCOLOR2)), CByte(Funcion.ColorBlue(Principal.CONCOLOR2)))
            End If
            If ctl.GetType.Name = "CheckBox" Or ctl.GetType.Name = "FlatCheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR4)), CByte(Funcion.ColorGreen(Principal.CONCOLOR4)), CByte(Funcion.ColorBlue(Principal.CONCOLOR4)))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR3)), CByte(Funcion.ColorGreen(Principal.CONCOLOR3)), CByte(Funcion.ColorBlue(Principal.CONCOLOR3)))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when the pressed key has character code 27, Escape. All other keys pass
    ''' through unchanged.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then Me.Close()
    End Sub
#End Region
    Private Sub Texto()
        Me.Label1.Text = "MIGRACIÓN DE DATOS"
    End Sub
    Public Sub Limpiar()
    End Sub
    ''' <summary>
    ''' End stops the whole application at once, not just this form, and runs no further code, so
    ''' the closing handler's color save does not happen on this path.
    ''' </summary>
    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' Styling runs before the text and color setup. The saved colors are loaded next, and the
    ''' database connection helper is called last.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        conectar.Conectar()
    End Sub
#Region "CONFIGURAR COLORES"
    ''' <summary>
    ''' Reads the XML configuration file that sits next to the executing assembly. For each add node
    ''' under configuration/Usuario whose key is this form's Name followed by Color1 or Color2, it
    ''' applies the value as a named color. Keys for other forms are ignored. If the file cannot be
    ''' loaded, or the section is absent, the exception propagates out of the form load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim APP As String = ensamblado.Location
        Dim APPath As String = APP
        APPath = System.IO.Path.GetDirectoryName(APP)
        Dim LoadedFileInfo1 As New System.IO.FileInfo((APPath & "\ElriVo.xml"))
        Dim Configuration As New XmlDocument
        Configuration.Load(LoadedFileInfo1.FullName)
        ' Only add elements are considered; any other node type under Usuario is skipped.
        For Each nodo As Xml.XmlNode In Configuration("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It opens the same file, overwrites the value attribute of this
    ''' form's Color1 and Color2 entries with the names recorded by ColorChanged, and saves. Entries
    ''' are only updated, never created, so a file without these keys stays unchanged apart from
    ''' being rewritten.
    ''' </summary>
    Private Sub MigraProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim APP As String = ensamblado.Location
        Dim APPath As String = APP
        APPath = System.IO.Path.GetDirectoryName(APP)
        Dim LoadedFileInfo1 As New System.IO.FileInfo((APPath & "\ElriVo.xml"))
        Dim Configuration As New XmlDocument
        Configuration.Load(LoadedFileInfo1.FullName)
        For Each nodo As Xml.XmlNode In Configuration("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        Configuration.Save(LoadedFileInfo1.FullName)
    End Sub
#End Region

    'COLOCA LA FECHA DEL SISTEMA
    Private Function funFecha() As String
        ' Builds today's date as a two-digit day, a two-digit month and a four-digit year, joined
        ' by literal slashes. The slashes are added outside Format, so the result does not depend
        ' on the current culture's date separator.
        Dim resp As String
        resp = Format(Now, "dd")
        resp = resp & "/" & Format(Now, "MM")
        resp = resp & "/" & Format(Now, "yyyy")
        funFecha = resp
    End Function

    ''' <summary>
    ''' Configures WinPopup1 to appear on its own with mensaje_desplegar under a fixed title, fade
    ''' at the given speed and hide automatically.
    ''' </summary>
    Public Sub Mensaje2(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Replaces detsucursal with a fresh, empty table of five columns: a text code, a Long branch
    ''' number and three stock values kept as text. It is a Function with no Return, so any caller
    ''' receives Nothing.
    ''' </summary>
    Private Function MakeTableSucursal()
        detsucursal = New DataTable("detsucursal")
        Dim codigo As New DataColumn("codigo", GetType(String))
        Dim sucursal As New DataColumn("sucursal", GetType(Long))
        Dim stkant As New DataColumn("stkant", GetType(String))
        Dim stkanc As New DataColumn("stkanc", GetType(String))
        Dim stkini As New DataColumn("stkini", GetType(String))

        detsucursal.Columns.Add(codigo)
        detsucursal.Columns.Add(sucursal)
        detsucursal.Columns.Add(stkant)
        detsucursal.Columns.Add(stkanc)
        detsucursal.Columns.Add(stkini)

    End Function
    ''' <summary>
    ''' Entry point of the migration. It clears the result state, builds an OLE DB connection string
    ''' over Dirmovim, runs the whole process through GenerarProductos, and shows a single success
    ''' or failure message based on problema.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMigrar.Click
        Mensaje = ""
        problema = False
        dirpaht = Dirmovim
        sConnString = "Provider=vfpoledb.1;;Data Source=" & dirpaht
        GenerarProductos()
        If problema Then
            Mensaje = "PROBLEMAS, NO HA CONCLUIDO EL PROCESO DE MIGRACION DE DATOS !!"
        Else : Mensaje = "FINALIZO SATISFACTORIAMENTE LA MIGRACION DE DATOS !!"
        End If
        MessageBox.Show(Mensaje)
    End Sub

    ''' <summary>
    ''' Runs the product migration in three steps. It buffers all PRODUCTO rows into the Detalle
    ''' table, refreshes the reference tables through GenerarTablasMenores, then saves each buffered
    ''' row with GrabarProducto. Buffering first lets the product source close before the SQL work
    ''' begins. The save loop stops at the first product that fails.
    ''' </summary>
    Public Sub GenerarProductos()
        'AQUI EMPIEZA LA MIGRACION DE PRODUCTOS

        '************obtener la ruta del la aplicacion y darle los permisos de escritura**************
        Dim sRuta As String
        Dim sist As Funcion.Sistema = New Funcion.Sistema
        ' AppPath(False) gives the application folder. When that folder ends in "bin", the last
        ' four characters (the separator and "bin") are cut so the schema is read from the parent
        ' folder; for example "...\Stock\bin" becomes "...\Stock". The Try has no Catch, so a path
        ' shorter than three characters still throws out of the method.
        sRuta = sist.AppPath(False)
        Dim ultimo As String
        Try
            ultimo = sRuta.Substring(sRuta.Length - 3, 3)
            If ultimo = "bin" Then
                sRuta = sRuta.Substring(0, sRuta.Length - 4)
            End If
        Finally
        End Try
        sRuta += "\DsBalance.xsd"
        '*****fin**********obtener la ruta del la aplicacion y darle los permisos de escritura**************

        Dim dsBal As New DataSet
        dsBal = New DataSet
        ' Loads the schema file into dsBal. The code below relies on it defining a Detalle table
        ' with columns Campo1 to Campo29; without that table or its columns, the first row fails.
        dsBal.ReadXml(sRuta)
        Dim item As Long
        Dim r As Integer
        Dim sql As String

        Dim sPath As String = Dirtemporal
        ' Replaces the connection string built by the migrate button, so the product read always
        ' uses Dirtemporal.
        sConnString = "Provider=vfpoledb.1;;Data Source=" & sPath
        Dim oleConnection As New OleDb.OleDbConnection(sConnString)

        sql = ""
        ' Reads 26 columns from every PRODUCTO row, with no filter or ordering. Rows are buffered
        ' in the order the provider returns them.
        sql = "select P.CODIGO, P.DESCRIPCIO, P.PROVEEDOR, P.GENERO, P.EDITORIAL, P.COLECCION, P.CLASIFICA1, P.CLASIFICA2, P.PRECIO, P.IVACOMPRA, P.UNIDADMED, P.MONEDA, P.ULTIMOCOST, P.STOCK_MIN, P.STOCK, P.FECHACARGA, P.PESO, P.TAMANO, P.AEDICION, P.ISBN, P.FILA, P.CAN_PAGINA, P.CONSIGNADO, P.AUTOR, P.AUTOR2, P.AUTOR3 from PRODUCTO as P "

        oleConnection.Open()
        Dim command As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim r2 As Integer
        Dim valor_row As String
        Dim valor_col As String
        Dim valornum As Decimal
        Dim codigobarra, descripcion As String
        Dim fila As DataRow
        Dim linea As String
        Try
            command = New OleDb.OleDbCommand(sql, oleConnection)
            reader = command.ExecuteReader()
            Try
                While reader.Read = True
                    ' CODIGO and DESCRIPCIO have no null check. A null in either makes CStr throw,
                    ' which ends the read loop in the inner Catch and leaves only the earlier rows
                    ' buffered.
                    codigobarra = cadenas.AllTrim(CStr(reader("CODIGO")))
                    descripcion = cadenas.AllTrim(CStr(reader("DESCRIPCIO")))
                    ' Apostrophes in the description are replaced by Chr(180), so the text never
                    ' carries a single quote into the SQL statements.
                    descripcion = cadenas.Reemplazar(descripcion, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter

                    ' A null code becomes "999". GenerarTablasMenores creates a row with that
                    ' number, described as INDEFINIDO, in each matching table, and GrabarProducto
                    ' falls back to "999" when a lookup finds nothing.
                    If IsDBNull(reader("PROVEEDOR")) Then
                        numproveedor = "999"
                    Else : numproveedor = cadenas.AllTrim(CStr(reader("PROVEEDOR")))
                    End If

                    If IsDBNull(reader("EDITORIAL")) Then
                        numfamilia = "999"
                    Else : numfamilia = cadenas.AllTrim(CStr(reader("EDITORIAL")))
                    End If

                    If IsDBNull(reader("COLECCION")) Then
                        numlinea = "999"
                    Else : numlinea = cadenas.AllTrim(CStr(reader("COLECCION")))
                    End If

                    If IsDBNull(reader("GENERO")) Then
                        numrubro = "999"
                    Else : numrubro = cadenas.AllTrim(CStr(reader("GENERO")))
                    End If

                    If IsDBNull(reader("CLASIFICA1")) Then
                        numcategoria = "999"
                    Else : numcategoria = cadenas.AllTrim(CStr(reader("CLASIFICA1")))
                    End If

                    If IsDBNull(reader("CLASIFICA2")) Then
                        numsubcategoria = "999"
                    Else : numsubcategoria = cadenas.AllTrim(CStr(reader("CLASIFICA2")))
                    End If

                    ' A null price becomes 0, and GrabarProducto then skips writing PRECIO for
                    ' this product.
                    If IsDBNull(reader("PRECIO")) Then
                        predeta = 0
                    Else : predeta = CDec(reader("PRECIO"))
                    End If

                    'Necesito el porcentaje de iva
                    poriva = CDec(reader("IVACOMPRA"))
                    numporiva = Str(poriva)

                    ' Removes VAT from the stored gross price. A rate of 0 leaves the price as is,
                    ' a rate of 10 divides it by 1.1, and any other rate divides it by 1.05. For
                    ' example, 11000 at rate 10 becomes 10000, and 10500 at rate 5 also becomes
                    ' 10000.
                    If poriva = 0 Then
                        predeta = predeta
                    Else
                        If poriva = 10 Then
                            predeta = predeta / 1.1
                        Else : predeta = predeta / 1.05
                        End If
                    End If
                    ' Str always uses a period as the decimal separator, whatever the culture, so
                    ' its text can go straight into SQL as a number. For example, 10000 becomes "
                    ' 10000" and 9523.8 becomes " 9523.8".
                    predetatxt = Str(predeta)

                    ' UNIDADMED and MONEDA are read without a null check, so a null in either ends
                    ' the read loop like a null code does.
                    numunidad = cadenas.AllTrim(CStr(reader("UNIDADMED")))

                    nummoneda = cadenas.AllTrim(CStr(reader("MONEDA")))

                    If IsDBNull(reader("ULTIMOCOST")) Then
                        ' The string "0" converts implicitly to the Decimal zero. The stock and
                        ' weight defaults below work the same way.
                        ultcos = "0"
                    Else : ultcos = CDec(cadenas.AllTrim(CStr(reader("ULTIMOCOST"))))
                    End If
                    ' The single last cost feeds all three cost fields: last cost, average cost
                    ' and previous cost.
                    ultcostxt = Str(ultcos)
                    costpptxt = Str(ultcos)
                    cosanttxt = Str(ultcos)

                    If IsDBNull(reader("STOCK_MIN")) Then
                        stockmin = "0"
                    Else : stockmin = CDec(cadenas.AllTrim(CStr(reader("STOCK_MIN"))))
                    End If
                    stockmintxt = Str(stockmin)

                    If IsDBNull(reader("STOCK")) Then
                        ' The source's STOCK value is kept as the maximum stock, not as a current
                        ' quantity.
                        stockmax = "0"
                    Else : stockmax = CDec(cadenas.AllTrim(CStr(reader("STOCK"))))
                    End If

                    stockmaxtxt = Str(stockmax)

                    If IsDBNull(reader("FECHACARGA")) Then
                        fecing = ""
                    Else : fecing = cadenas.AllTrim(CStr(reader("FECHACARGA")))
                    End If

                    If IsDBNull(reader("PESO")) Then
                        prodPeso = "0"
                    Else : prodPeso = CDec(cadenas.AllTrim(CStr(reader("PESO"))))
                    End If
                    prodPesotxt = Str(prodPeso)

                    If IsDBNull(reader("TAMANO")) Then
                        prodTamano = ""
                    Else : prodTamano = cadenas.AllTrim(CStr(reader("TAMANO")))
                    End If

                    If IsDBNull(reader("AEDICION")) Then
                        prodAedicion = ""
                    Else : prodAedicion = cadenas.AllTrim(CStr(reader("AEDICION")))
                    End If
                    If IsDBNull(reader("ISBN")) Then
                        prodIsbn = ""
                    Else : prodIsbn = cadenas.AllTrim(CStr(reader("ISBN")))
                    End If
                    If IsDBNull(reader("FILA")) Then
                        prodUbicacion = ""
                    Else : prodUbicacion = cadenas.AllTrim(CStr(reader("FILA")))
                    End If
                    If IsDBNull(reader("CAN_PAGINA")) Then
                        prodCanPag = ""
                    Else : prodCanPag = cadenas.AllTrim(CStr(reader("CAN_PAGINA")))
                    End If

                    ' No source column supplies the original code, so every product is saved with
                    ' an empty one.
                    codigooriginal = ""

                    If IsDBNull(reader("CONSIGNADO")) Then
                        esConsignado = "0"
                    Else : esConsignado = cadenas.AllTrim(CStr(reader("CONSIGNADO")))
                    End If

                    If IsDBNull(reader("AUTOR")) Then
                        numAutor1 = ""
                    Else : numAutor1 = cadenas.AllTrim(CStr(reader("AUTOR")))
                    End If

                    If IsDBNull(reader("AUTOR2")) Then
                        numAutor2 = ""
                    Else : numAutor2 = cadenas.AllTrim(CStr(reader("AUTOR2")))
                    End If

                    If IsDBNull(reader("AUTOR3")) Then
                        numAutor3 = ""
                    Else : numAutor3 = cadenas.AllTrim(CStr(reader("AUTOR3")))
                    End If
                    'PASA LOS DATOS DEL PRODUCTO A UN DATAROW 
                    fila = dsBal.Tables("Detalle").NewRow

                    'COLOCA LOS DATOS EN LA TABLA DETALLE DEL DATASET
                    fila("Campo1") = codigobarra
                    fila("Campo2") = descripcion
                    fila("Campo3") = numproveedor
                    fila("Campo4") = numfamilia
                    fila("Campo5") = numlinea
                    fila("Campo6") = numrubro
                    fila("Campo7") = numcategoria
                    fila("Campo8") = numsubcategoria
                    fila("Campo9") = numporiva
                    fila("Campo10") = numunidad
                    fila("Campo11") = nummoneda
                    fila("Campo12") = ultcostxt
                    fila("Campo13") = costpptxt
                    fila("Campo14") = cosanttxt
                    fila("Campo15") = stockmintxt
                    fila("Campo16") = stockmaxtxt
                    fila("Campo17") = fecing
                    ' Campo18 receives the Decimal weight, not its text. The save loop reads it
                    ' back as a Decimal and formats it with Str before passing it on.
                    fila("Campo18") = prodPeso
                    fila("Campo19") = prodTamano
                    fila("Campo20") = prodAedicion
                    fila("Campo21") = prodIsbn
                    fila("Campo22") = prodUbicacion
                    fila("Campo23") = prodCanPag
                    fila("Campo24") = codigooriginal
                    fila("Campo25") = predetatxt
                    fila("Campo26") = numAutor1
                    fila("Campo27") = numAutor2
                    fila("Campo28") = numAutor3
                    fila("Campo29") = esConsignado

                    'AGREGA EL DATAROW AL DATASET
                    dsBal.Tables("Detalle").Rows.Add(fila)


                End While
                linea = "Es un punto de depuracion"
            Catch exc As Exception
                ' Shows the error together with the last barcode read and sets problema. The
                ' reader is still closed in Finally, and rows buffered before the failure stay in
                ' Detalle and are saved below.
                MsgBox(exc.Message.ToString & " " & codigobarra)
                problema = True
            Finally
                reader.Close()
            End Try

        Catch exc As Exception
            MsgBox(exc.Message.ToString & " " & codigobarra)
            problema = True
        Finally

        End Try
        ' The product source is closed before the reference step, which opens its own OLE DB
        ' connection to the same folder.
        oleConnection.Close()
        ' Has to run before the save loop, so that every reference code and each "999" placeholder
        ' already exists when GrabarProducto resolves a product's references.
        GenerarTablasMenores()

        Dim a As Long
        ' problema is reset for every product so the loop can detect a single save failure.
        ' problemaPrevio carries any failure from the read or the reference step through to the
        ' final message.
        Dim problemaPrevio As Boolean = problema
        ' Conexion con Base de datos SqlServer
        codproducto = 0
        sql = ""
        ' Walks the buffered rows in read order. Each value is copied from the row into the form
        ' fields through an implicit conversion from Object, then passed to GrabarProducto.
        For a = 0 To dsBal.Tables("Detalle").Rows.Count - 1
            'inicio de carga de datos
            problema = False

            codigobarra = dsBal.Tables("Detalle").Rows(a).Item("Campo1")
            descripcion = dsBal.Tables("Detalle").Rows(a).Item("Campo2")
            numproveedor = dsBal.Tables("Detalle").Rows(a).Item("Campo3")
            numfamilia = dsBal.Tables("Detalle").Rows(a).Item("Campo4")
            numlinea = dsBal.Tables("Detalle").Rows(a).Item("Campo5")
            numrubro = dsBal.Tables("Detalle").Rows(a).Item("Campo6")
            numcategoria = dsBal.Tables("Detalle").Rows(a).Item("Campo7")
            numsubcategoria = dsBal.Tables("Detalle").Rows(a).Item("Campo8")
            numporiva = dsBal.Tables("Detalle").Rows(a).Item("Campo9")
            numunidad = dsBal.Tables("Detalle").Rows(a).Item("Campo10")
            nummoneda = dsBal.Tables("Detalle").Rows(a).Item("Campo11")
            ultcostxt = dsBal.Tables("Detalle").Rows(a).Item("Campo12")
            costpptxt = dsBal.Tables("Detalle").Rows(a).Item("Campo13")
            cosanttxt = dsBal.Tables("Detalle").Rows(a).Item("Campo14")
            stockmintxt = dsBal.Tables("Detalle").Rows(a).Item("Campo15")
            stockmaxtxt = dsBal.Tables("Detalle").Rows(a).Item("Campo16")
            fecing = dsBal.Tables("Detalle").Rows(a).Item("Campo17")
            prodPeso = dsBal.Tables("Detalle").Rows(a).Item("Campo18")
            prodPesotxt = Str(prodPeso)
            prodTamano = dsBal.Tables("Detalle").Rows(a).Item("Campo19")
            prodAedicion = dsBal.Tables("Detalle").Rows(a).Item("Campo20")
            prodIsbn = dsBal.Tables("Detalle").Rows(a).Item("Campo21")
            prodUbicacion = dsBal.Tables("Detalle").Rows(a).Item("Campo22")
            prodCanPag = dsBal.Tables("Detalle").Rows(a).Item("Campo23")
            codigooriginal = dsBal.Tables("Detalle").Rows(a).Item("Campo24")
            predetatxt = dsBal.Tables("Detalle").Rows(a).Item("Campo25")
            numAutor1 = dsBal.Tables("Detalle").Rows(a).Item("Campo26")
            numAutor2 = dsBal.Tables("Detalle").Rows(a).Item("Campo27")
            numAutor3 = dsBal.Tables("Detalle").Rows(a).Item("Campo28")
            esConsignado = dsBal.Tables("Detalle").Rows(a).Item("Campo29")

            ' Passes prodPesotxt, the text of the weight, not the Decimal. After codigooriginal
            ' the arguments follow GrabarProducto's order: price, consignment flag, then the three
            ' authors.
            GrabarProducto(codigobarra, descripcion, numproveedor, numfamilia, numlinea, numrubro, numcategoria, numsubcategoria, numporiva, numunidad, nummoneda, _
                           ultcostxt, costpptxt, cosanttxt, stockmintxt, stockmaxtxt, fecing, prodPesotxt, prodTamano, prodAedicion, prodIsbn, prodUbicacion, prodCanPag, _
                           codigooriginal, predetatxt, esConsignado, numAutor1, numAutor2, numAutor3)
            ' Stops at the first product whose save failed. Products saved before it stay
            ' committed, and problema stays True so the button reports failure.
            If problema Then
                Exit Sub
            End If
        Next
        ' Brings back a failure from the read or reference step when every product saved without
        ' error.
        If problemaPrevio Then problema = True
    End Sub

    ''' <summary>
    ''' Saves one product and its retail price inside a single SQL transaction. References are
    ''' resolved to codes with Validar_Tabla, falling back to "999" when a value is unknown. The
    ''' product is inserted with key Maximo plus one, or updated by its existing key, and a price
    ''' above zero is inserted or updated in PRECIO. Any exception rolls back the whole product,
    ''' shows the message and sets problema, which makes GenerarProductos stop.
    ''' </summary>
    Public Sub GrabarProducto(ByVal codigobarra As String, ByVal descripcion As String, ByVal numproveedor As String, ByVal numfamilia As String, ByVal numlinea As String, ByVal numrubro As String, ByVal numcategoria As String, ByVal numsubcategoria As String, ByVal numporiva As String, ByVal numunidad As String, ByVal nummoneda As String, ByVal ultcostxt As String, ByVal costpptxt As String, ByVal cosanttxt As String, ByVal stockmintxt As String, ByVal stockmaxtxt As String, ByVal fecingreso As String, ByVal prodPesotxt As String, ByVal prodTamano As String, ByVal prodAedicion As String, ByVal prodIsbn As String, ByVal prodUbicacion As String, ByVal prodCanPag As String, ByVal codigooriginal As String, ByVal preciodetalle As String, ByVal esConsignado As String, ByVal autorNro1 As String, ByVal autorNro2 As String, ByVal autorNro3 As String)
        Dim codigoProducto As Long
        Dim sql As String
        Dim codigobal As String

        Dim adb As BD.ABD
        adb = New BD.ABD
        Dim cn As SqlClient.SqlConnection
        cn = New SqlClient.SqlConnection
        ' BeginTransaction needs an open connection, so Abrir has to return one that is already
        ' open. The connection created on the line before is replaced here.
        cn = adb.Abrir()
        cmd = New SqlClient.SqlCommand(sql, cn)
        Dim sistema As New Funcion.Sistema
        Dim trans As SqlClient.SqlTransaction
        ' The transaction is given a name so that the Rollback below can refer to it by the same
        ' name.
        trans = cn.BeginTransaction(IsolationLevel.ReadCommitted, "MigracionProductos")

        cmd.Connection = cn
        ' SqlClient rejects a command on a connection with a pending local transaction unless the
        ' command carries that transaction, so cmd is bound to trans before any statement runs.
        cmd.Transaction = trans

        ' Now is converted to text and parsed back with the es-PY culture. strFecha then receives
        ' the text form of that date, and it is written as a quoted literal into PRECIO.FECGRA.
        fecha = Date.Parse(Now, formato)
        strFecha = fecha
        'validaciones temporales para que no vayan a tener problemas al mostrar los datos
        numestado = 1
        porcencomi = 0
        ordpre = 0
        codDescuento = 1
        activo = 1
        codtipocliente1 = 1
        codtipocliente2 = 2
        codprioridad = 1
        codmoneda2 = 1

        ' Each lookup passes the code column, the table, the number column, the value and the
        ' company. A zero result means unknown and triggers a second lookup with "999". If "999"
        ' is missing as well, the code stays 0 and is written as 0.
        Try
            'Aqui validamos si ya existen los registros de las tablas relacionadas al articulo
            codfamilia = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", numfamilia, Principal.EmpCodigo)
            If codfamilia = 0 Then
                numfamilia = "999"
                codfamilia = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", numfamilia, Principal.EmpCodigo)

            End If
            codlinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, Principal.EmpCodigo)
            If codlinea = 0 Then
                numlinea = "999"
                codlinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, Principal.EmpCodigo)

            End If
            codrubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, Principal.EmpCodigo)
            If codrubro = 0 Then
                numrubro = "999"
                codrubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, Principal.EmpCodigo)
            End If
            ' The three authors map to category, subcategory and marca. GenerarTablasMenores
            ' stores every author in all three tables under the same number, so any author number
            ' resolves in each of them. The CLASIFICA1 value passed in as numcategoria plays no
            ' part in these lookups.
            codAutor1 = sentFuncion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", autorNro1, Principal.EmpCodigo)
            If codAutor1 = 0 Then 'Aqui validamos el registro de la categoria
                autorNro1 = "999"
                codAutor1 = sentFuncion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", autorNro1, Principal.EmpCodigo)
            End If
            codAutor2 = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", autorNro2, Principal.EmpCodigo)
            If codAutor2 = 0 Then 'Aqui validamos el registro de la subcategoria
                autorNro2 = "999"
                codAutor2 = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", autorNro2, Principal.EmpCodigo)
            End If

            codAutor3 = sentFuncion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", autorNro3, Principal.EmpCodigo)
            If codAutor3 = 0 Then
                autorNro3 = "999"
                codAutor3 = sentFuncion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", autorNro3, Principal.EmpCodigo)

            End If
            ' A CONSIGNADO value of exactly "1" selects the state numbered CONS. Any other value,
            ' including the "0" default used for a null, selects PROP.
            If esConsignado = "1" Then
                codestadoProducto1 = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", "CONS", Principal.EmpCodigo)
            Else : codestadoProducto1 = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", "PROP", Principal.EmpCodigo)
            End If

            ' The unit has no "999" fallback, so an unknown unit leaves codMedida at whatever
            ' Validar_Tabla returns.
            codMedida = sentFuncion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", numunidad, Principal.EmpCodigo)

            ' Here the third argument holds a whole condition on PORCENTAJEIVA and CODEMPRESA
            ' ending in "--", and the value and company arguments are empty. numporiva comes from
            ' Str, so a rate of 10 arrives as " 10".
            codIVA1 = sentFuncion.Validar_Tabla("CODIVA", "IVA", "PORCENTAJEIVA = " & numporiva & " and CODEMPRESA = " & Principal.EmpCodigo & " --", "", "")

            codproveedor = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, Principal.EmpCodigo)
            If codproveedor = 0 Then
                numproveedor = "999"
                codproveedor = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, Principal.EmpCodigo)
            End If

            ' COLOR rows have no code column, so CODEMPRESA is requested only to test whether the
            ' row exists. When the CLASIFICA2 value exists, it becomes the provenance number
            ' stored in NUMCOLOR; otherwise "999" is used.
            codsubcategoria = sentFuncion.Validar_Tabla("CODEMPRESA", "COLOR", "NUMCOLOR", numsubcategoria, Principal.EmpCodigo)
            If codsubcategoria = 0 Then
                numproced = "999"
            Else : numproced = numsubcategoria
            End If

            ' Size and price list are fixed at "999" and 1. Those are the rows
            ' GenerarTablasMenores makes sure exist.
            numtalle = "999"
            codlista = 1
            ' An ISBN shorter than nine characters after trimming is stored as empty.
            If prodIsbn.Trim().Length() < 9 Then
                prodIsbn = ""
            End If


            ' Products are matched by trimmed barcode within the company. vexiste then selects an
            ' insert (0) or an update (1).
            codproducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigobarra.Trim, Principal.EmpCodigo)
            If codproducto = 0 Then
                codproducto = sentFuncion.Maximo("CODPRODUCTO", "PRODUCTOS") + 1
                vexiste = 0

            Else : vexiste = 1
            End If

            If vexiste = 0 Then
                ' The new key is the current maximum plus one. Nothing is inserted into PRODUCTOS
                ' between the earlier Maximo call and this insert.
                codproducto = sentFuncion.Maximo("CODPRODUCTO", "PRODUCTOS") + 1
                sql = ""

                ' Numbers are concatenated as Str text, which always uses a period, while free
                ' text goes through parameters. Both weight columns receive the weight: PESOMINIMO
                ' as a literal and PESOMAXIMO as the text parameter. The currency is always
                ' codmoneda2, so the MONEDA value read from the source does not reach this row.
                sql = "insert into PRODUCTOS(CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODFAMILIA, CODLINEA, CODRUBRO, CODCATEGORIA, CODSUBCATEGORIA, CODMARCA, CODIVA, CODMEDIDA, CODMONEDA, CODPROVEEDOR, CODESTADOPRODUCTO, CODDESCUENTO, PRODUCTOACTIVO, CODUSUARIO, CODEMPRESA, FECGRA, " & _
                        "COSTOANTERIOR, ULTIMOCOSTO, COSTOPP, STOCKMINIMO, STOCKMAXIMO, FECHAINGRESO, CODIGOORIGINAL, NUMCOLOR, NUMTALLE, ORDPRE, PORCENCOMI, COL_CODEMPRESA, TAL_CODEMPRESA, CANTIDADMAYORISTA, ACTUALIZARSTOCK, STOCKPAQUETE, CANTIDAD, PORCENCANTIDAD, GARANTIA, PESOMINIMO, PESOMAXIMO, TAMANO, AEDICION, ISBN, CANTPAGINAS, UBICACION) " & _
                        "values(" & codproducto & ", @codigobarra, @descripcion, " & _
                        codfamilia & ", " & codlinea & ", " & codrubro & ", " & _
                        codAutor1 & ", " & codAutor2 & ", " & codAutor3 & ", " & _
                        codIVA1 & ", " & codMedida & ", " & codmoneda2 & ", " & codproveedor & ", " & _
                        codestadoProducto1 & ", " & codDescuento & ", " & activo & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", getdate(), " & _
                        cosanttxt & ", " & ultcostxt & ", " & costpptxt & ", " & stockmintxt & ", " & stockmaxtxt & ", @fecingreso, @codigooriginal, @numproced, '" & numtalle & "', " & ordpre & ", " & porcencomi & ", " & Principal.EmpCodigo & ", " & Principal.EmpCodigo & ", " & _
                        " 0, 1, 0, 0, 0, 0, " & prodPesotxt & ", @prodPesotxt, @prodTamano, @prodAedicion, @prodIsbn, @prodCanPag, @prodUbicacion)"
                cmd.CommandText = sql
                ' cmd is reused for every statement, so the previous parameters are cleared before
                ' the new ones are added.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codigobarra", codigobarra)
                cmd.Parameters.AddWithValue("@descripcion", descripcion)
                cmd.Parameters.AddWithValue("@fecingreso", fecingreso)
                cmd.Parameters.AddWithValue("@codigooriginal", codigooriginal)
                cmd.Parameters.AddWithValue("@numproced", numproced)
                cmd.Parameters.AddWithValue("@prodPesotxt", prodPesotxt)
                cmd.Parameters.AddWithValue("@prodTamano", prodTamano)
                cmd.Parameters.AddWithValue("@prodAedicion", prodAedicion)
                cmd.Parameters.AddWithValue("@prodIsbn", prodIsbn)
                cmd.Parameters.AddWithValue("@prodCanPag", prodCanPag)
                cmd.Parameters.AddWithValue("@prodUbicacion", prodUbicacion)

                cmd.ExecuteNonQuery()
            Else
                sql = ""
                ' An existing product only has its descriptive fields, reference codes,
                ' provenance, user and timestamp refreshed. Costs, stock limits, VAT, unit,
                ' currency and provider keep their stored values.
                sql = "update PRODUCTOS set CODIGOBARRA= @codigobarra, DESPRODUCTO= @descripcion, ISBN= @prodIsbn, CODIGOORIGINAL= @codigooriginal, CODESTADOPRODUCTO= " & codestadoProducto1 & ", TAMANO= @prodTamano, AEDICION= @prodAedicion, CANTPAGINAS= @prodCanPag, UBICACION= @prodUbicacion, CODFAMILIA= " & codfamilia & ", CODLINEA= " & codlinea & ", CODRUBRO= " & codrubro & ", CODCATEGORIA= " & codAutor1 & ", CODSUBCATEGORIA= " & codAutor2 & ", CODMARCA= " & codAutor3 & ", NUMCOLOR= @numproced /*Esta es la PROCEDENCIA (CLAS2)*/, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= getdate() where CODPRODUCTO= " & codproducto & " "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codigobarra", codigobarra)
                cmd.Parameters.AddWithValue("@descripcion", descripcion)
                cmd.Parameters.AddWithValue("@prodIsbn", prodIsbn)
                cmd.Parameters.AddWithValue("@codigooriginal", codigooriginal)
                cmd.Parameters.AddWithValue("@prodTamano", prodTamano)
                cmd.Parameters.AddWithValue("@prodAedicion", prodAedicion)
                cmd.Parameters.AddWithValue("@prodCanPag", prodCanPag)
                cmd.Parameters.AddWithValue("@prodUbicacion", prodUbicacion)
                cmd.Parameters.AddWithValue("@numproced", numproced)

                cmd.ExecuteNonQuery()
            End If
            ' A price of zero, including one that came from a null PRECIO, leaves the PRECIO table
            ' untouched for this product.
            If CDbl(predetatxt) > 0 Then
                sql = ""

                ' The filter selects the retail price entry: this branch, company, client type 1,
                ' the fixed currency and priority, and list 1.
                sql = "select " & _
                    "isnull(codproducto,0) as existe from PRECIO where codsucursal = " & Principal.SucCodigo & " and codproducto = " & codproducto & _
                    " AND CODEMPRESA = " & Principal.EmpCodigo & _
                    " AND CODTIPOCLIENTE = 1 AND CODMONEDA = " & codmoneda2 & " AND CODPRIORIDAD = " & codprioridad & " AND CODLISTA = " & codlista
                cmd.CommandText = sql
                dr = cmd.ExecuteReader()
                vexiste = 0
                Try
                    ' When no PRECIO row exists, Read returns False and reading "existe" throws.
                    ' The empty Catch leaves vexiste at 0, so a missing row leads to an insert.
                    dr.Read()
                    If dr("existe") = 0 Then
                        vexiste = 0
                    Else : vexiste = 1
                    End If
                Catch
                Finally
                    ' The reader is closed before the next ExecuteNonQuery, because the connection
                    ' cannot run another command while a reader is open on it.
                    dr.Close()
                End Try
                If vexiste = 0 Then
                    sql = ""
                    ' A new price row gets percentage, rounding and state 0, the price in Str form
                    ' and the date text held in strFecha.
                    sql = "insert into PRECIO(CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, CODPRIORIDAD, CODMONEDA, CODUSUARIO, " & _
                          "CODEMPRESA, PRECIOVENTA, FECGRA, CODLISTA, PORCENTAJE, REDONDEO, ESTADO) " & _
                          "values(" & codproducto & ", " & Principal.SucCodigo & ", 1, " & codprioridad & ", " & _
                          codmoneda2 & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", " & predetatxt & ", '" & strFecha & "', " & codlista & ", 0, 0, 0)"
                Else
                    sql = ""
                    sql = "UPDATE PRECIO " & _
                        "SET PRECIOVENTA=  " & predetatxt & ", FECGRA= '" & strFecha & "' where CODSUCURSAL= " & Principal.SucCodigo & " and CODPRODUCTO= " & codproducto & _
                        " AND CODEMPRESA= " & Principal.EmpCodigo & _
                        " AND CODTIPOCLIENTE= 1 AND CODMONEDA= " & codmoneda2 & " AND CODPRIORIDAD= " & codprioridad & " AND CODLISTA= " & codlista
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' Commit comes only after both the product and its price are written, so both are
            ' kept, or, through the Catch, neither is.
            trans.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
            problema = True
            Try
                ' Rolls back by the transaction's name. A SqlException raised by the rollback
                ' itself is caught and leads to no further action.
                trans.Rollback("MigracionProductos")
            Catch ex2 As SqlClient.SqlException
                If Not trans.Connection Is Nothing Then
                End If

            End Try

        Finally
            ' Closes the connection on every path, after either a commit or a rollback.
            cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the reference tables from DBF into SQL and makes sure the fixed default rows exist.
    ''' Each source table is read in turn, and each record is inserted with key Maximo plus one or
    ''' updated under its existing key, directly on the shared cmd with no transaction, so records
    ''' already written stay if a later one fails. A failure ends only the current table: it shows a
    ''' message and moves on, and only the provider section sets problema. The fixed "999"
    ''' INDEFINIDO, PROP, priority and list rows are written after all source tables.
    ''' </summary>
    Public Sub GenerarTablasMenores()
        'PROVEEDOR
        Dim r As OleDb.OleDbDataReader
        Dim adb As New BD.ABD
        Dim cn As New SqlClient.SqlConnection
        cn = adb.Abrir
        ' cmd is created with whatever text the sql field holds at this point. Every statement
        ' below sets CommandText before it executes.
        cmd = New SqlClient.SqlCommand(sql, cn)
        items = 0
        dirpaht = Dirtemporal
        ' Rebuilds the connection string from Dirtemporal for the reference sources.
        sConnString = "Provider=vfpoledb.1;;Data Source=" & dirpaht
        oOLEDBConnection = New OleDb.OleDbConnection(sConnString)
        oOLEDBConnection.Open()
        ' PROVEEDO rows become PROVEEDOR rows, using the source code as NUMPROVEEDOR.
        sql = "select P.CODIGO, P.DENOMINACI, P.RUCACTUAL, P.DIRECCION, P.TELEFONO, P.OBSERVACIO, P.TIMBRADO from PROVEEDO P"
        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numproveedor = cadenas.AllTrim((r("CODIGO")))
                    If IsDBNull(r("DENOMINACI")) Then
                        desproveedor = ""
                    Else : desproveedor = r("DENOMINACI")
                    End If
                    desproveedor = cadenas.Reemplazar(desproveedor, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter


                    If IsDBNull(r("RUCACTUAL")) Then
                        ruc = ""

                    Else : ruc = r("RUCACTUAL")

                    End If
                    If IsDBNull(r("DIRECCION")) Then
                        direc = ""
                    Else : direc = r("DIRECCION")
                    End If
                    direc = cadenas.Reemplazar(direc, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter

                    If IsDBNull(r("TELEFONO")) Then
                        telef = ""
                    Else : telef = r("TELEFONO")

                    End If
                    If IsDBNull(r("TIMBRADO")) Then
                        numTimbrado = ""

                    Else : numTimbrado = r("TIMBRADO")

                    End If
                    If IsDBNull(r("OBSERVACIO")) Then
                        observacion = ""

                    Else : observacion = r("OBSERVACIO")

                    End If
                    fax = ""
                    correo = ""
                    dirint = ""
                    validezTimbrado = "NULL"
                    ' Providers are matched by number within the company. When one is found, its
                    ' code is reused as the key of the update.
                    existeprove = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, Principal.EmpCodigo)
                    If existeprove = 0 Then
                        codproveedor = sentFuncion.Maximo("CODPROVEEDOR", "PROVEEDOR") + 1
                        sql = ""

                        ' The source name goes into APELLIDO and NOMBRE is left empty. Fax, e-mail
                        ' and web come from empty strings, and the zone is NULL.
                        sql = "insert into PROVEEDOR(CODPROVEEDOR, CODUSUARIO, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC, DIRECCION, " & _
                            "TELEFONO, OBSERVACION, NROTIMBRADO, FAX, EMAIL, WEB, CODZONA, FecGra) " & _
                        "values( " & codproveedor & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numproveedor, @desproveedor, '', @ruc, @direc, " & _
                            "@telef, @observacion, @numTimbrado, '" & fax & "', '" & correo & " ', '" & dirint & "', NULL, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numproveedor", numproveedor)
                        cmd.Parameters.AddWithValue("@desproveedor", desproveedor)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@observacion", observacion)
                        cmd.Parameters.AddWithValue("@numTimbrado", numTimbrado.Trim)

                        cmd.ExecuteNonQuery()
                    Else
                        codproveedor = existeprove
                        sql = ""
                        ' The update rewrites every imported field, including the number itself,
                        ' for the row with this code and company.
                        sql = "update PROVEEDOR set NUMPROVEEDOR = @numproveedor, APELLIDO = @desproveedor, " & _
                            "RUC = @ruc, DIRECCION = @direc, NROTIMBRADO = @numTimbrado, OBSERVACION = @observacion, " & _
                            "TELEFONO = @telef, FAX = '" & fax & "', EMAIL = '" & correo & "', WEB = '" & dirint & "', " & _
                            "CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                            "where CODPROVEEDOR = " & codproveedor & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numproveedor", numproveedor)
                        cmd.Parameters.AddWithValue("@desproveedor", desproveedor)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@numTimbrado", numTimbrado.Trim)
                        cmd.Parameters.AddWithValue("@observacion", observacion)
                        cmd.Parameters.AddWithValue("@telef", telef)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
                problema = True
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
            problema = True
        End Try
        ' r is only assigned once ExecuteReader succeeds, so the check avoids closing a reader
        ' that was never created.
        If Not r Is Nothing Then r.Close()

        'GRUPOS - EDITORIAL
        sql = "select CODIGO, DENOMINACI from EDITORIA"

        ' Editorials from EDITORIA become FAMILIA rows. DENOMINACI has no null check, so a null
        ' name throws and ends this table's loop without setting problema.
        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numfamilia = cadenas.AllTrim((r("CODIGO")))
                    desfamilia = r("DENOMINACI")

                    existeFamilia = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", numfamilia, Principal.EmpCodigo)

                    If existeFamilia = 0 Then
                        codfamilia = sentFuncion.Maximo("CODFAMILIA", "FAMILIA") + 1
                        sql = ""
                        sql = "insert into FAMILIA(CODFAMILIA, CODUSUARIO, CODEMPRESA, NUMFAMILIA, DESFAMILIA, FECGRA) " & _
                              "values(" & codfamilia & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numfamilia, @desfamilia, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numfamilia", numfamilia)
                        cmd.Parameters.AddWithValue("@desfamilia", desfamilia)

                        cmd.ExecuteNonQuery()
                    Else
                        codfamilia = existeFamilia
                        sql = ""

                        sql = "update FAMILIA set DESFAMILIA= @desfamilia, " & _
                            "CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                            "where CODFAMILIA = " & codfamilia & " and CODEMPRESA = " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desfamilia", desfamilia)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        ' The reader is closed without a Nothing check. If ExecuteReader failed above, r still
        ' refers to the provider reader, which is already closed.
        r.Close()


        'GRUPOS
        sql = "select CODIGO, DENOMINACI from COLECCIO"

        ' Collections from COLECCIO become LINEA rows, matched by number and company, using the
        ' same insert-or-update pattern.
        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numlinea = cadenas.AllTrim(CStr(r("CODIGO")))
                    deslinea = r("DENOMINACI")

                    existeLinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, Principal.EmpCodigo)

                    If existeLinea = 0 Then
                        codlinea = sentFuncion.Maximo("CODLINEA", "LINEA") + 1
                        sql = ""

                        sql = "insert into LINEA(CODLINEA, CODUSUARIO, CODEMPRESA, NUMLINEA, DESLINEA, FECGRA) " & _
                              "values(" & codlinea & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numlinea, @deslinea, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numlinea", numlinea)
                        cmd.Parameters.AddWithValue("@deslinea", deslinea)

                        cmd.ExecuteNonQuery()
                    Else
                        codlinea = existeLinea
                        sql = ""

                        sql = "update LINEA set DESLINEA= @deslinea, " & _
                            "CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                            "where CODLINEA = " & codlinea & " and CODEMPRESA = " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@deslinea", deslinea)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()
        'AQUI GUARDAMOS = GENERO DEL PRODUCTO
        sql = "select CODIGO, DENOMINACI from GENEROS"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numrubro = cadenas.AllTrim((r("CODIGO")))
                    desrubro = r("DENOMINACI")

                    existeRubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, Principal.EmpCodigo)

                    If existeRubro = 0 Then
                        codrubro = sentFuncion.Maximo("CODRUBRO", "RUBRO") + 1
                        sql = ""

                        ' Genres from GENEROS become RUBRO rows with no parent line, so CODLINEA
                        ' is written as NULL.
                        sql = "insert into RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) "
                        sql = sql & "values(" & codrubro & ", NULL, " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numrubro, @desrubro, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numrubro", numrubro)
                        cmd.Parameters.AddWithValue("@desrubro", desrubro)

                        cmd.ExecuteNonQuery()
                    Else
                        codrubro = existeRubro
                        sql = ""

                        sql = "update RUBRO set DESRUBRO= @desrubro, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= GETDATE () "
                        sql = sql & "where CODRUBRO= " & codrubro & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desrubro", desrubro)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()

        'AQUI GUARDAMOS AUTOR - NIVEL 1 DEL PRODUCTO categoria, subcategoria y marca
        sql = "select CODIGO, DENOMINACI from AUTORES"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numAutor1 = cadenas.AllTrim((r("CODIGO")))
                    desAutor1 = r("DENOMINACI")

                    existeAutor = sentFuncion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", numAutor1, Principal.EmpCodigo)

                    ' A new author is inserted into three tables at once. Each table gets its own
                    ' Maximo-plus-one key, and all three rows share the author's number and name.
                    ' GrabarProducto relies on this when it looks up AUTOR, AUTOR2 and AUTOR3 in
                    ' category, subcategory and marca respectively.
                    If existeAutor = 0 Then
                        codAutor1 = sentFuncion.Maximo("CODCATEGORIA", "CATEGORIAPRODUCTO") + 1
                        codAutor2 = sentFuncion.Maximo("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO") + 1
                        codAutor3 = sentFuncion.Maximo("CODMARCA", "MARCA") + 1
                        sql = ""

                        ' The three inserts go in one batch, and the same two parameters feed all
                        ' three statements.
                        sql = "insert into CATEGORIAPRODUCTO(CODCATEGORIA, CODUSUARIO, CODEMPRESA, NUMCATEGORIA, DESCATEGORIA, FECGRA) "
                        sql = sql & "values(" & codAutor1 & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numAutor1, @desAutor1, getdate()) "
                        sql = sql & vbNewLine & "insert into SUBCATEGORIAPRODUCTO(CODSUBCATEGORIA, CODUSUARIO, CODEMPRESA, NUMSUBCATEGORIA, DESSUBCATEGORIA, FECGRA) "
                        sql = sql & "values(" & codAutor2 & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numAutor1, @desAutor1, getdate()) "
                        sql = sql & vbNewLine & "insert into MARCA(CODMARCA, CODUSUARIO, CODEMPRESA, NUMMARCA, DESMARCA, FECGRA) "
                        sql = sql & "values(" & codAutor3 & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numAutor1, @desAutor1, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numAutor1", numAutor1)
                        cmd.Parameters.AddWithValue("@desAutor1", desAutor1)

                        cmd.ExecuteNonQuery()
                    Else
                        ' Only the category code comes back from the lookup. So the category is
                        ' updated by code, while the subcategory and marca rows are matched by
                        ' number. An author that exists only as a category gets no subcategory or
                        ' marca row from this branch.
                        codAutor1 = existeAutor
                        sql = ""

                        sql = "update CATEGORIAPRODUCTO set DESCATEGORIA= @desAutor1, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= GETDATE () "
                        sql = sql & "where CODCATEGORIA= " & codAutor1 & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        sql = sql & vbNewLine & "update SUBCATEGORIAPRODUCTO set DESSUBCATEGORIA= @desAutor1, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= GETDATE () "
                        sql = sql & "where NUMSUBCATEGORIA= @numAutor1 and CODEMPRESA= " & Principal.EmpCodigo & " "
                        sql = sql & vbNewLine & "update MARCA set DESMARCA= @desAutor1, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= GETDATE () "
                        sql = sql & "where NUMMARCA= @numAutor1 and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desAutor1", desAutor1)
                        cmd.Parameters.AddWithValue("@numAutor1", numAutor1)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()

        'PROCEDENCIA DEL PRODUCTO CLAS2
        sql = "select CODIGO, DENOMINACI from CLAS22"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numcategoria = cadenas.AllTrim((r("CODIGO")))
                    descategoria = r("DENOMINACI")

                    ' CLAS22 values are kept in COLOR, which these statements insert and update by
                    ' NUMCOLOR with no code column. CODEMPRESA is read only to test whether the
                    ' row exists.
                    existeCategoria = sentFuncion.Validar_Tabla("CODEMPRESA", "COLOR", "NUMCOLOR", numcategoria, Principal.EmpCodigo)

                    If existeCategoria = 0 Then
                        sql = ""

                        sql = "insert into COLOR(CODUSUARIO, CODEMPRESA, NUMCOLOR, DESCOLOR, FECGRA) "
                        sql = sql & "values(" & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numcategoria, @descategoria, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numcategoria", numcategoria)
                        cmd.Parameters.AddWithValue("@descategoria", descategoria)

                        cmd.ExecuteNonQuery()
                    Else
                        sql = ""

                        sql = "update COLOR set DESCOLOR= @descategoria, " & _
                            "CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                            "where NUMCOLOR= @numcategoria and CODEMPRESA = " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@descategoria", descategoria)
                        cmd.Parameters.AddWithValue("@numcategoria", numcategoria)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()


        ' Banks from BANCOS become BANCO rows, matched by number and company.
        sql = "select CODIGO, DENOMINACI, DIRECCION, TELEFONO, EMAIL from BANCOS"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numbanco = cadenas.AllTrim((r("CODIGO")))
                    desbanco = r("DENOMINACI")
                    ' A null address, phone or e-mail becomes an empty string. The code and name
                    ' have no null check.
                    If IsDBNull(r("DIRECCION")) Then
                        direc = ""
                    Else : direc = r("DIRECCION")

                    End If
                    If IsDBNull(r("TELEFONO")) Then
                        telef = ""

                    Else : telef = r("TELEFONO")

                    End If
                    If IsDBNull(r("EMAIL")) Then
                        correo = ""

                    Else : correo = r("EMAIL")

                    End If

                    existeBanco = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", numbanco, Principal.EmpCodigo)

                    If existeBanco = 0 Then
                        codbanco = sentFuncion.Maximo("CODBANCO", "BANCO") + 1
                        sql = ""

                        sql = "insert into BANCO(CODBANCO, CODUSUARIO, CODEMPRESA, NUMBANCO, DESBANCO, DIRECCION, TELEFONO, EMAIL, FECGRA) "
                        sql = sql & "values(" & codbanco & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numbanco, @desbanco, @direc, @telef, @correo, getdate()) "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numbanco", numbanco)
                        cmd.Parameters.AddWithValue("@desbanco", desbanco)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@correo", correo)

                        cmd.ExecuteNonQuery()
                    Else
                        codbanco = existeBanco
                        sql = ""

                        sql = "update BANCO set DESBANCO= @desbanco, CODUSUARIO= " & Principal.UsuCodigo & ", FECGRA= GETDATE (), "
                        sql = sql & "DIRECCION= @direc, TELEFONO= @telef, EMAIL= @correo "
                        sql = sql & "where CODBANCO= " & codbanco & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desbanco", desbanco)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@correo", correo)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()

        ' Units from UNIDADES become UNIDADMEDIDA rows. GrabarProducto resolves each product's
        ' unit against these rows.
        sql = "select CODIGO, DENOMINACI from UNIDADES"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numMedida = cadenas.AllTrim((r("CODIGO")))
                    desMedida = r("DENOMINACI")

                    existeMedida = sentFuncion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", numMedida, Principal.EmpCodigo)
                    If existeMedida = 0 Then
                        codMedida = sentFuncion.Maximo("CODMEDIDA", "UNIDADMEDIDA") + 1
                        sql = ""

                        sql = "insert into UNIDADMEDIDA(CODMEDIDA, CODUSUARIO, CODEMPRESA, NUMMEDIDA, DESMEDIDA, FECGRA) values( " & codMedida & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numMedida, @desMedida, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numMedida", numMedida)
                        cmd.Parameters.AddWithValue("@desMedida", desMedida)

                        cmd.ExecuteNonQuery()
                    Else
                        codMedida = existeMedida
                        sql = ""

                        sql = "update UNIDADMEDIDA set DESMEDIDA = @desMedida, CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                        "where CODMEDIDA = " & codMedida & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desMedida", desMedida)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()

        ' Areas from AREAS become CIUDAD rows. The client import below resolves each client's area
        ' against them, so this section has to run first.
        sql = "select CODIGO, DENOMINACI from AREAS"

        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numciudad = cadenas.AllTrim((r("CODIGO")))
                    desciudad = r("DENOMINACI")

                    existeciudad = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", numciudad, Principal.EmpCodigo)
                    If existeciudad = 0 Then
                        codciudad = sentFuncion.Maximo("CODCIUDAD", "CIUDAD") + 1
                        sql = ""

                        ' A new city is given department 1 and zone 1.
                        sql = "insert into CIUDAD(CODCIUDAD, CODUSUARIO, CODEMPRESA, NUMCIUDAD, DESCIUDAD, FECGRA, CODDEPARTAMENTO, CODZONA) values( " & codciudad & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numciudad, @desciudad, getdate(), 1, 1)"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numciudad", numciudad)
                        cmd.Parameters.AddWithValue("@desciudad", desciudad)

                        cmd.ExecuteNonQuery()
                    Else
                        codciudad = existeciudad
                        sql = ""

                        sql = "update CIUDAD set DESCIUDAD = @desciudad, CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = getdate() where CODCIUDAD = " & codciudad & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@desciudad", desciudad)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        r.Close()
        ' The source connection is closed and opened again with the same string before the client
        ' query runs.
        oOLEDBConnection.Close()
        oOLEDBConnection = New OleDb.OleDbConnection(sConnString)
        oOLEDBConnection.Open()

        sql = "select C.CODIGO, C.DENOMINACI, C.DIRECCION, C.TELEFONO, C.AREA, C.CEDULA, C.RUCACTUAL, C.OBSERVACIO from CLIENTES C"
        Try
            ocmd = New OleDb.OleDbCommand(sql, oOLEDBConnection)
            r = ocmd.ExecuteReader()
            Try
                While r.Read()

                    numcliente = cadenas.AllTrim((r("CODIGO")))
                    ' Each client's AREA is looked up among the cities imported just above, and an
                    ' unknown area falls back to city code 1. AREA itself has no null check.
                    numciudad = cadenas.AllTrim((r("AREA")))
                    codciudad = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", numciudad, Principal.EmpCodigo)
                    If codciudad = 0 Then
                        codciudad = 1
                    End If
                    If IsDBNull(r("DENOMINACI")) Then
                        descliente = ""
                    Else : descliente = r("DENOMINACI")
                    End If
                    descliente = cadenas.Reemplazar(descliente, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter

                    If IsDBNull(r("RUCACTUAL")) Then
                        ruc = ""

                    Else : ruc = r("RUCACTUAL")

                    End If
                    If IsDBNull(r("DIRECCION")) Then
                        direc = ""
                    Else : direc = r("DIRECCION")
                    End If
                    direc = cadenas.Reemplazar(direc, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter

                    If IsDBNull(r("CEDULA")) Then
                        cedula = ""
                    Else : cedula = r("CEDULA")
                    End If
                    cedula = cadenas.Reemplazar(cedula, "'", Chr(180)) 'Aqui generalmente hay un error, cambiarlo por otro caracter

                    If IsDBNull(r("TELEFONO")) Then
                        telef = ""

                    Else : telef = r("TELEFONO")

                    End If
                    If IsDBNull(r("OBSERVACIO")) Then
                        observacion = ""

                    Else : observacion = r("OBSERVACIO")

                    End If
                    fax = ""
                    correo = ""
                    dirint = ""
                    existecliente = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", numcliente, Principal.EmpCodigo)
                    If existecliente = 0 Then
                        codcliente = sentFuncion.Maximo("CODCLIENTE", "CLIENTES") + 1
                        sql = ""

                        ' A new client takes its name in APELLIDO and reuses its address as the
                        ' shipping address. Fixed defaults fill the rest: zone 1, client type 1,
                        ' collector 1, seller 1, credit limit 0, branch 1, list 1 and a fixed
                        ' birth date, plus the city found above.
                        sql = "insert into CLIENTES(CODCLIENTE, CODUSUARIO, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, NUMCEDULA, " & _
                            "RUC, DIRECCION, TELEFONO, CELULAR, OBSERVACION, FAX, EMAIL, WEB, CODZONA, FECHAINGRESO, FECGRA, " & _
                            "CODTIPOCLIENTE, CODCOBRADOR, CODVENDEDOR, LIMCREDITO, PORCENTAJE, DIASVENCIMIENTO, DIRENVIO, " & _
                            "CLIENTEEXENTO, CODSUCURSAL, FECHANACIMIENTO, CODLISTA, ESTADOCLIENTE, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, " & _
                            "MAYORISTA, CODCIUDAD)" & _
                            "values( " & codcliente & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", @numcliente, @descliente, '', @cedula, " & _
                            "@ruc, @direc, @telef, '', @observacion, '" & fax & "', '" & correo & " ', '" & _
                            dirint & "', 1, getdate(), getdate(), " & _
                            "1, 1, 1, 0, 0, 0, @direc, 0, 1, '01/01/1990', 1, 0, 1, 1, 1, 0, 0, " & codciudad & ")"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numcliente", numcliente)
                        cmd.Parameters.AddWithValue("@descliente", descliente)
                        cmd.Parameters.AddWithValue("@cedula", cedula)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@observacion", observacion)

                        cmd.ExecuteNonQuery()
                    Else
                        codcliente = existecliente
                        sql = ""
                        ' An update refreshes the number, name, RUC, address, remarks and phone,
                        ' and sets fax, e-mail and web from empty strings. The ID number, city and
                        ' the defaults set at insert are left as they are.
                        sql = "update CLIENTES set NUMCLIENTE = @numcliente, APELLIDO = @descliente, " & _
                            "RUC = @ruc, DIRECCION = @direc, OBSERVACION = @observacion, " & _
                            "TELEFONO = @telef, FAX = '" & fax & "', EMAIL = '" & correo & "', " & _
                            "WEB = '" & dirint & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = getdate() " & _
                            "where CODCLIENTE = " & codcliente & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numcliente", numcliente)
                        cmd.Parameters.AddWithValue("@descliente", descliente)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@observacion", observacion)
                        cmd.Parameters.AddWithValue("@telef", telef)

                        cmd.ExecuteNonQuery()
                    End If
                End While
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        r.Close()
        '*******************************TALLE
        numtalle = "999"
        destalle = "INDEFINIDO"

        Try
            ' TALLE is keyed by the text NUMTALLE, so the string-keyed lookup is used. The "999"
            ' row is created, or its description is reset to INDEFINIDO.
            existetalle = sentFuncion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", numtalle, Principal.EmpCodigo)
            If existetalle = 0 Then

                sql = ""

                sql = "INSERT INTO TALLE (NUMTALLE, CodUsuario, CodEmpresa, DESTALLE, FecGra) " & _
                            "VALUES ( '" & numtalle & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & destalle & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else

                sql = ""

                sql = "UPDATE TALLE SET DESTALLE = '" & destalle & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                        " WHERE NUMTALLE = '" & numtalle & "' and CodEmpresa = " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()

            End If

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        '*******************************PROVEEDOR
        numproveedor = "999"
        desproveedor = "INDEFINIDO"

        Try

            existeprove = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, Principal.EmpCodigo)
            If existeprove = 0 Then
                codproveedor = sentFuncion.Maximo("CODPROVEEDOR", "PROVEEDOR") + 1
                sql = ""

                ' The placeholder provider "999" uses its number as RUC as well, with INDEFINIDO
                ' in APELLIDO, and is the fallback for products without a known provider. It is
                ' written after the PROVEEDO import, so a source provider numbered "999" ends up
                ' renamed INDEFINIDO.
                sql = "insert into PROVEEDOR(CODPROVEEDOR, CODUSUARIO, CODEMPRESA, NUMPROVEEDOR, " & _
                    "NOMBRE, APELLIDO, RUC,FECGRA, " & _
                "PLAZOENTREGA, CANTIDADDIAS, EXENTO) " & _
                "values( " & codproveedor & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & numproveedor & "', '', '" & desproveedor & "', '" & numproveedor & "', getdate(), " & _
                    "0, 0, 0)"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""
                sql = "update PROVEEDOR set APELLIDO = '" & desproveedor & "', NOMBRE = '', " & _
                    "CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                    "where CODPROVEEDOR= " & existeprove & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numcolor = "999"
        descolor = "INDEFINIDO"

        Try
            ' COLOR "999" is the provenance GrabarProducto stores when a product's CLASIFICA2
            ' value is not found.
            existecolor = sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", numcolor, Principal.EmpCodigo)
            If existecolor = 0 Then

                sql = ""

                sql = "INSERT INTO COLOR (NUMCOLOR, CodUsuario, CodEmpresa, DESCOLOR, FecGra) " & _
                            "VALUES ( '" & numcolor & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & descolor & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "UPDATE COLOR SET DESCOLOR = '" & descolor & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                        " WHERE NUMCOLOR = '" & numcolor & "' and CodEmpresa = " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numprioridad = "1"
        desprioridad = "NORMAL"

        Try

            ' Priority "1", described as NORMAL. The code found or created here is kept in
            ' codprioridad, but GrabarProducto sets it back to 1 before writing prices.
            existepriori = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", numprioridad, Principal.EmpCodigo)
            If existepriori = 0 Then
                codprioridad = sentFuncion.Maximo("CODPRIORIDAD", "PRECIOPRIORIDAD") + 1
                sql = ""
                sql = "INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, CodUsuario, CodEmpresa, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, FecGra) " & _
                            "VALUES ( " & codprioridad & ", " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & numprioridad & "', '" & desprioridad & "', 1, GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                codprioridad = existepriori
                sql = ""

                sql = "UPDATE PRECIOPRIORIDAD SET DESPRIORIDAD = '" & desprioridad & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                        "WHERE CODPRIORIDAD = " & codprioridad & " and CodEmpresa = " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numfamilia = "999"
        desfamilia = "INDEFINIDO"

        Try


            ' The "999" rows for family, line, genre, category, subcategory and marca are each
            ' created or renamed INDEFINIDO. They are the fallbacks GrabarProducto uses after a
            ' failed lookup, so they must exist before the first product is saved. Any source
            ' record numbered "999" in these tables is overwritten with this description.
            existeFamilia = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", numfamilia, Principal.EmpCodigo)
            If existeFamilia = 0 Then
                codfamilia = sentFuncion.Maximo("CODFAMILIA", "FAMILIA") + 1
                sql = ""

                sql = "insert into FAMILIA(CODFAMILIA, NUMFAMILIA, CODUSUARIO, CODEMPRESA, DESFAMILIA, FECGRA) " & _
                          "values(" & codfamilia & ", '" & numfamilia & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & desfamilia & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()

            Else
                sql = ""

                sql = "update FAMILIA set DESFAMILIA= '" & desfamilia & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                      " where CODFAMILIA= " & existeFamilia & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numlinea = "999"
        deslinea = "INDEFINIDO"

        Try

            existeLinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, Principal.EmpCodigo)
            If existeLinea = 0 Then
                codlinea = sentFuncion.Maximo("CODLINEA", "LINEA") + 1
                sql = ""

                sql = "insert into LINEA(CODLINEA, NUMLINEA, CODUSUARIO, CODEMPRESA, DESLINEA, FECGRA) " & _
                          "values(" & codlinea & ", '" & numlinea & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & deslinea & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()

            Else
                sql = ""

                sql = "update LINEA set DESLINEA= '" & deslinea & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                      " where CODLINEA= " & existeLinea & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try


        numrubro = "999"
        desrubro = "INDEFINIDO"

        Try

            existeRubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, Principal.EmpCodigo)
            If existeRubro = 0 Then
                codrubro = sentFuncion.Maximo("CODRUBRO", "RUBRO") + 1
                sql = ""

                sql = "insert into RUBRO(CODRUBRO, NUMRUBRO, CODUSUARIO, CODEMPRESA, DESRUBRO, FECGRA) " & _
                "values(" & codrubro & ", '" & numrubro & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & desrubro & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update RUBRO set DESRUBRO= '" & desrubro & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                    " where CODRUBRO= " & existeRubro & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numcategoria = "999"
        descategoria = "INDEFINIDO"

        Try


            existeCategoria = sentFuncion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", numcategoria, Principal.EmpCodigo)
            If existeCategoria = 0 Then
                codcategoria = sentFuncion.Maximo("CODCATEGORIA", "CATEGORIAPRODUCTO") + 1

                sql = ""

                sql = "insert into CATEGORIAPRODUCTO(CODCATEGORIA, NUMCATEGORIA, CODUSUARIO, CODEMPRESA, DESCATEGORIA, FECGRA) " & _
                "values(" & codcategoria & ", '" & numcategoria & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & descategoria & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update CATEGORIAPRODUCTO set DESCATEGORIA= '" & descategoria & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                    " where CODCATEGORIA= " & existeCategoria & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        numsubcategoria = "999"
        dessubcategoria = "INDEFINIDO"

        Try


            existeSubCategoria = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", numsubcategoria, Principal.EmpCodigo)
            If existeSubCategoria = 0 Then
                codsubcategoria = sentFuncion.Maximo("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO") + 1
                sql = ""

                sql = "insert into SUBCATEGORIAPRODUCTO(CODSUBCATEGORIA, NUMSUBCATEGORIA, CODUSUARIO, CODEMPRESA, DESSUBCATEGORIA, FECGRA) " & _
                      "values(" & codsubcategoria & ", '" & numsubcategoria & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & dessubcategoria & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update SUBCATEGORIAPRODUCTO set DESSUBCATEGORIA= '" & dessubcategoria & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                    " where CODSUBCATEGORIA= " & existeSubCategoria & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        nummarca = "999"
        desmarca = "INDEFINIDO"

        Try


            existeMarca = sentFuncion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", nummarca, Principal.EmpCodigo)
            If existeMarca = 0 Then
                codmarca = sentFuncion.Maximo("CODMARCA", "MARCA") + 1
                sql = ""

                sql = "insert into MARCA(CODMARCA, NUMMARCA, CODUSUARIO, CODEMPRESA, DESMARCA, FECGRA) " & _
                      "values(" & codmarca & ", '" & nummarca & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & desmarca & "', GETDATE())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update MARCA set DESMARCA= '" & desmarca & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                    " where CODMARCA= " & existeMarca & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        ' State PROP, described as PROPIO. GrabarProducto uses it for every product whose
        ' CONSIGNADO value is not "1".
        numestado = "PROP"
        desestado = "PROPIO"
        Try


            existeestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", numestado, Principal.EmpCodigo)
            If existeestado = 0 Then
                codestadoProducto1 = sentFuncion.Maximo("CODESTADOPRODUCTO", "ESTADOPRODUCTO") + 1
                sql = ""

                sql = "insert into ESTADOPRODUCTO(CODESTADOPRODUCTO, NUMESTADOPRODUCTO, CODUSUARIO, CODEMPRESA, DESESTADOPRODUCTO, FECGRA) " & _
                      "values(" & codestadoProducto1 & ", '" & numestado & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", '" & desestado & "', getdate())"
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update ESTADOPRODUCTO set DESESTADOPRODUCTO= '" & desestado & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = getdate() " & _
                    " where CODESTADOPRODUCTO= " & existeestado & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        numlista = "1"
        deslista = "MINORISTA"

        Try

            ' List "1", described as MINORISTA, is created with currency 1 and zero percentage and
            ' rounding. GrabarProducto writes every price under list code 1.
            existeLista = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", numlista, Principal.EmpCodigo)
            If existeLista = 0 Then
                codlista = sentFuncion.Maximo("CODLISTA", "TIPOLISTA") + 1

                sql = ""

                sql = "insert into TIPOLISTA(CODLISTA, NUMLISTA, DESLISTA, CODUSUARIO, CODEMPRESA, FECGRA, CODMONEDA, PORCENTAJE, REDONDEO) " & _
                "values(" & codlista & ", '" & numlista & "', '" & deslista & "', " & Principal.UsuCodigo & ", " & Principal.EmpCodigo & ", getdate(), 1, 0, 0) "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Else
                sql = ""

                sql = "update TIPOLISTA set DESLISTA= '" & deslista & "', CODUSUARIO = " & Principal.UsuCodigo & ", FECGRA = GETDATE () " & _
                        " where CODLISTA= " & existeLista & " and CODEMPRESA= " & Principal.EmpCodigo & " "
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try


        'FIN DE OPTIMIZACION 28/11/2011
        oOLEDBConnection.Close()
        ' Closes both connections once every section has run, whether or not individual sections
        ' failed.
        cn.Close()
    End Sub
End Class
End Namespace
