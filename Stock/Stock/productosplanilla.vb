' Imports products from an Excel workbook into the stock database for a single branch. Picking or
' typing a workbook path makes Leerotro start Excel, read the workbook's sheet names into
' FlatComboBox1 and pick the first one. The sheet name must also equal a branch description.
' Accepting calls LeerArchivo, which gets the sheet's rows from SentOrdenTrabajo.Importar and
' turns each code column into a database key through funcion.Validar_Tabla. It then inserts the
' product through Producto and creates or updates its branch stock row through ProductoSucursal,
' and ends by writing a text log and opening it in Notepad. The current row's cells live in the
' form's private string fields, which each row overwrites.
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.IO
Namespace Stock
Partial Public Class productosplanilla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Importar is used from this object; it supplies the DataTable of spreadsheet rows for a
    ''' workbook, sheet and range.
    ''' </summary>
    Dim SentOrdenTrabajo As New SentOTFennobex.Orden
    Dim Clientes As New SentClientes.Clientes
    Dim Proveedor As New SentProiveedor.Proveedor
    ''' <summary>
    ''' Inserts new products through Insertar_REGISTRANDO, and its txt_error text is appended to the
    ''' end of the import log.
    ''' </summary>
    Dim Producto As New SentProducto.Producto
    ''' <summary>
    ''' Reads, inserts and updates the per-branch stock rows that every imported row ends with.
    ''' </summary>
    Dim ProductoSucursal As New SentProductosucursal.Productosucursal
    Dim SentFamilia As New SentFamilia.frmFamilia
    Dim SentLinea As New SentLinea.linea
    Dim SentRubro As New sentRubro.Rubro
    ''' <summary>
    ''' Holds the full path of the chosen workbook file, not a folder; TextBox1_Validated compares
    ''' it with the typed text to avoid reading the same workbook twice.
    ''' </summary>
    Dim directorio As String = ""
    Dim Archivos As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Built with four columns by the constructor and emptied, columns kept, by Limpiar;
    ''' MakeDataSetOrdenTrabajo appends rows to it.
    ''' </summary>
    Public dtFennobex As New DataTable
    Public Orden As String
    ''' <summary>
    ''' Number of products inserted by the last LeerArchivo run; reset to 0 before the row loop and
    ''' again after the summary box.
    ''' </summary>
    Public CONT As Integer
    ''' <summary>
    ''' These fields hold the cells of the row being imported: uno is column 0, dos column 1, and so
    ''' on through _30 for column 29. They are fields rather than locals, so they keep the last
    ''' row's values after the import ends.
    ''' </summary>
    Private dos As String
    Private uno As String
    Private tres As String
    Private cuatro As String
    Private cinco As String
    Private seis As String
    Private siete As String
    Private ocho As String
    Private cero As String
    Private nueve As String
    Private diez As String
    Private once As String
    Private doce As String
    Private trece As String
    Private catorce As String
    Private quince As String
    Private dieciseis As String
    Private _17 As String
    Private _18 As String
    Private _19 As String
    Private _20 As String
    Private _21 As String
    Private _22 As String
    Private _23 As String
    Private _24 As String
    Private _25 As String
    Private _26 As String
    Private _27 As String
    Private _28 As String
    Private _29 As String
    Private _30 As String
    ''' <summary>
    ''' Hold the names of the two gradient colors as set by ColorChanged; painting reads the pickers
    ''' themselves, not these strings.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Builds dtFennobex right after the controls exist, so the table is there before Load
        ' calls Limpiar and clears its rows.
        MakeTableOrdenTrabajo()

    End Sub

#End Region

    ''' <summary>
    ''' A change on either color picker records both names and repaints, which runs
    ''' OnPaintBackground with the new gradient.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executable. A missing file, or a missing configuration/Usuario
    ''' element, raises an exception out of Load.
    ''' </summary>
    Sub Configuraciones()
        Dim DirApp As String
        DirApp = System.Reflection.Assembly.GetExecutingAssembly.Location  'Ruta de la aplicacion.
        Dim strFileName As String = System.IO.Path.GetDirectoryName(DirApp)
        Dim fi As New System.IO.FileInfo(strFileName & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode
        doc.Load(fi.FullName)

        ' Only the children of configuration/Usuario are scanned and nodes other than "add" are
        ' skipped. An add element without a key attribute makes GetNamedItem return Nothing and
        ' the .Value access throws.
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    ' A value of exactly "1" maximizes the window; any other value, including a
                    ' blank, gives the normal window state.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    ' Both colors are stored as names and rebuilt with Color.FromName, so the
                    ' setting must hold a color name the framework knows.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left picker color to
    ''' the bottom-right one, over the whole client area. Any error while painting, such as a brush
    ''' that cannot be built for a zero-size client rectangle, is swallowed so painting goes on.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Brocha As Brush
        Try
            Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch
        Finally
            ' Brocha stays Nothing when the brush constructor throws, so the Finally block checks
            ' it before disposing.
            If Not Brocha Is Nothing Then
                Brocha.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to its starting state: no path, no sheet text, and no rows in dtFennobex
    ''' (its columns are kept). Focus then goes to the browse button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        dtFennobex.Rows.Clear()
        cmdUbicacion.Focus()

    End Sub

    ''' <summary>
    ''' The combo is emptied before the dialog's outcome is known. On Cancel, directorio keeps its
    ''' earlier value, so a path that was chosen before is shown again and its sheets are read
    ''' again.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()
        TextBox1.Text = directorio
        If directorio <> "" Then
            Leerotro(directorio)
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub
    ''' <summary>
    ''' Returns True when a file was picked and stores its path in directorio; the caller ignores
    ''' the result and tests directorio instead.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean

        Archivos = New OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        ' Two filter entries: the first lists .xls files, the second .xlsx files.
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If Archivos.ShowDialog = DialogResult.OK Then
            Me.directorio = Archivos.FileName
            Archivos.Dispose()
            MDI.Refresh()
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Lists the workbook's sheet names by starting Excel through late-bound COM, opening the file
    ''' with alerts off and adding each sheet's Name to FlatComboBox1 in workbook order. It then
    ''' quits Excel and selects the first item. Any error shows its text and still tries to quit
    ''' Excel.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        On Error GoTo ErrLeer
        Me.Refresh()
        Dim objetoExcel As Object
        ' Late binding through CreateObject needs Excel installed on the machine, and every member
        ' call below is resolved at run time.
        objetoExcel = CreateObject("Excel.Application")
        Dim objetoHoja As Object
        With objetoExcel
            ' no mostrar los dialogos de excel
            .DisplayAlerts = False

            'abrimos el archivo
            .Workbooks.Open(PathLibro)

        End With

        ' cargamos el número de hojas de nuestro libro
        Dim numeroHoja As Integer = objetoExcel.Worksheets.Count

        ' recorremos las hojas
        ' de la 1 hasta el número despues de cargarlas
        ' las vamos pasando al comboBox
        For numeroHoja = 1 To numeroHoja
            ' The For loop's upper bound is read once on entry, so using numeroHoja as the counter
            ' still runs from 1 to the original count; a workbook with 3 sheets adds sheets 1, 2
            ' and 3.
            objetoHoja = objetoExcel.Sheets(numeroHoja)
            objetoHoja.Select()
            FlatComboBox1.Items.Add(objetoHoja.Name)
        Next
        ' Excel is closed as soon as the names are read; DisplayAlerts being off keeps it from
        ' asking to save the open workbook.
        objetoExcel.Quit()
        objetoHoja = Nothing
        objetoExcel = Nothing

        'seleccionamos el primer elemento del ComboBox

        FlatComboBox1.SelectedIndex = 0
        ' Leaves before the error label, so the cleanup below runs only after an error.
        Exit Sub

' Reached from any failed step, including CreateObject itself. Resume Next lets the Quit call on a
' Nothing objetoExcel fail quietly instead of raising a second error.
ErrLeer:
        MsgBox(Err.Description)

        On Error Resume Next
        objetoExcel.Quit()
        objetoHoja = Nothing
        objetoExcel = Nothing
    End Sub
    ''' <summary>
    ''' Does the same sheet listing as Leerotro but first checks the path with Dir. An empty result
    ''' means no such file, and the method then stops with an error box before Excel is started.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If
        On Error GoTo ErrLeer
        Me.Refresh()
        Dim objetoExcel As Object
        objetoExcel = CreateObject("Excel.Application")
        Dim objetoHoja As Object
        With objetoExcel
            ' no mostrar los dialogos de excel
            .DisplayAlerts = False
            Me.Refresh()
            'abrimos el archivo
            .Workbooks.Open(PathLibro)

        End With

        ' cargamos el número de hojas de nuestro libro
        Dim numeroHoja As Integer = objetoExcel.Worksheets.Count

        ' recorremos las hojas
        ' de la 1 hasta el número despues de cargarlas
        ' las vamos pasando al comboBox
        For numeroHoja = 1 To numeroHoja
            objetoHoja = objetoExcel.Sheets(numeroHoja)
            objetoHoja.Select()
            FlatComboBox1.Items.Add(objetoHoja.Name)
        Next
        objetoExcel.Quit()
        objetoHoja = Nothing
        objetoExcel = Nothing

        'seleccionamos el primer elemento del ComboBox

        FlatComboBox1.SelectedIndex = 0
        Exit Sub

ErrLeer:
        MsgBox(Err.Description)

        On Error Resume Next
        objetoExcel.Quit()
        objetoHoja = Nothing
        objetoExcel = Nothing
    End Sub
    ''' <summary>
    ''' After a Yes it checks for a non-empty path and then a non-empty sheet name, runs the import,
    ''' and closes the form with DialogResult.OK. The import's outcome does not change this, because
    ''' LeerArchivo reports its own results. A No only clears the two text fields and keeps the
    ''' listed sheets.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim msgb As MsgBoxResult

        msgb = MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ordenes de Trabajos")
        If msgb = MsgBoxResult.Yes Then
            If Me.TextBox1.Text = "" Then
                Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                Me.TextBox1.Focus()
            Else
                If Me.FlatComboBox1.Text = "" Then
                    Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                    FlatComboBox1.Focus()
                Else
                    Me.Cursor = Cursors.WaitCursor
                    ' An empty range is passed, so the range Importar reads is whatever it uses
                    ' for an empty range argument.
                    LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")

                    Me.Cursor = Cursors.Default
                    Me.TextBox1.Text = ""
                    Me.FlatComboBox1.Items.Clear()
                    ' On a form shown with ShowDialog, setting DialogResult already hides it and
                    ' ends the modal loop; Close follows.
                    DialogResult = DialogResult.OK
                    Me.Close()


                End If

            End If

        Else
            Me.TextBox1.Text = ""
            Me.FlatComboBox1.Text = ""
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the same import as the accept button with the current path and sheet, but with no
    ''' confirmation or empty-field checks.
    ''' </summary>
    Private Sub LeerArchivoT()
        LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Migrates one sheet of products into the branch named by the sheet. Each row is checked, its
    ''' codes are turned into keys, the product is inserted, and the branch stock row is created or
    ''' updated. Every outcome adds a numbered line to mensaje, and CONT counts inserted rows while
    ''' chao counts rejected ones. The counts, the messages and the producto error text then go to a
    ''' timestamped log file.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim chao As Integer = 0
        Dim Huevo As Integer = 0
        Dim dt As New DataTable
        dt.Clear()

        ' The result of Importar replaces the table created above, so the earlier New and Clear
        ' have no effect on what is read.
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        CONT = 0
        chao = 0
        Dim dosL, unoL, tresL As Long
        Dim aux1, aux2, aux3 As String
        Dim varproducto As String
        Dim mensaje As String = ""
        Dim bd As Boolean = False
        Dim raiz_bd As String
        Try
            If dt.Rows.Count > 0 Then

                ' Throughout, Validar_Tabla(result column, table, match column, value, EmpCodigo)
                ' is used as a lookup of the result column where the match column equals the
                ' value, and a result of 0 or less is treated as no match. Here the sheet name
                ' must equal a branch description, or the whole import stops before any row is
                ' read.
                If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo) = 0 Then
                    MsgBox("No se reconoce la sucursal '" & hoja & "', verifique la planilla. ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Migración cancelada")
                    Exit Sub
                Else

                End If

                ' Each row is handled on its own: a rejected row adds to chao and to mensaje, and
                ' the loop goes on. An exception, though, jumps to the outer Catch and skips the
                ' log and the summary.
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' A row whose column 0 (the article number) is empty is rejected at the bottom
                    ' with "NO TIENE NUMERO DE ARTICULO".
                    If Not IsDBNull(dt.Rows(i)(0)) Then
                        If IsDBNull(dt.Rows(i)(0)) Then
                            uno = ""
                        Else
                            uno = dt.Rows(i)(0)  'codigo original
                        End If
                        If IsDBNull(dt.Rows(i)(1)) Then
                            dos = ""
                        Else
                            dos = dt.Rows(i)(1)  'cod barra
                        End If
                        If IsDBNull(dt.Rows(i)(2)) Then
                            tres = ""
                        Else
                            tres = dt.Rows(i)(2)  'descripcion
                        End If
                        ' Empty cells get markers: "Z" on a lookup code means use the catalog row
                        ' numbered "001", and "Y" on an account column means no account. Quantity
                        ' and tax code get "0", and other text columns get "".
                        If IsDBNull(dt.Rows(i)(3)) Then
                            cuatro = "Z"
                        Else
                            cuatro = dt.Rows(i)(3)  'codigo de familia
                        End If
                        If IsDBNull(dt.Rows(i)(4)) Then
                            cinco = "Z"
                        Else
                            cinco = dt.Rows(i)(4)  'codigo de marca
                        End If
                        If IsDBNull(dt.Rows(i)(5)) Then
                            seis = "Z"
                        Else
                            seis = dt.Rows(i)(5)   'codigo de linea
                        End If
                        If IsDBNull(dt.Rows(i)(6)) Then
                            siete = "Z"
                        Else
                            siete = dt.Rows(i)(6)   'codigo de rubro
                        End If
                        If IsDBNull(dt.Rows(i)(7)) Then
                            ocho = "Z"
                        Else
                            ocho = dt.Rows(i)(7)   'codigo de proveedor
                        End If
                        If IsDBNull(dt.Rows(i)(8)) Then
                            nueve = "Z"
                        Else
                            nueve = dt.Rows(i)(8)   'codigo color
                        End If
                        If IsDBNull(dt.Rows(i)(9)) Then
                            diez = "0"
                        Else
                            diez = dt.Rows(i)(9)   'codigo de iva
                        End If
                        If IsDBNull(dt.Rows(i)(10)) Then
                            once = ""
                        Else
                            once = dt.Rows(i)(10)  'precio de costo
                            ' Commas in the cost become points, so a cell read as "12,50" is
                            ' passed on as "12.50".
                            once = once.Replace(",", ".") ' precio de costo
                        End If
                        If IsDBNull(dt.Rows(i)(11)) Then
                            doce = "0"
                        Else
                            doce = dt.Rows(i)(11)   'cantidad
                        End If
                        If IsDBNull(dt.Rows(i)(12)) Then
                            trece = ""
                        Else
                            trece = dt.Rows(i)(12)   'cantidad minima
                        End If
                        If IsDBNull(dt.Rows(i)(13)) Then
                            catorce = "Z"
                        Else
                            catorce = dt.Rows(i)(13)
                        End If
                        If IsDBNull(dt.Rows(i)(14)) Then
                            quince = ""
                        Else
                            quince = dt.Rows(i)(14)  'codigo unidad de medida
                        End If
                        If IsDBNull(dt.Rows(i)(15)) Then
                            dieciseis = "Z"
                        Else
                            dieciseis = dt.Rows(i)(15)  'equivalencia
                        End If
                        If IsDBNull(dt.Rows(i)(16)) Then
                            _17 = ""
                        Else
                            _17 = dt.Rows(i)(16)  'abreviatura a mostrar
                        End If
                        If IsDBNull(dt.Rows(i)(17)) Then
                            _18 = ""
                        Else
                            _18 = dt.Rows(i)(17)  'linea
                        End If
                        If IsDBNull(dt.Rows(i)(18)) Then
                            _19 = ""
                        Else
                            _19 = dt.Rows(i)(18)  'cortes de presentacion
                        End If
                        If IsDBNull(dt.Rows(i)(19)) Then
                            _20 = ""
                        Else
                            _20 = dt.Rows(i)(19)  'unidad de medida presentacion
                        End If
                        If IsDBNull(dt.Rows(i)(20)) Then
                            _21 = ""
                        Else
                            _21 = dt.Rows(i)(20)  'pais de origen
                        End If
                        If IsDBNull(dt.Rows(i)(21)) Then
                            _22 = "Z"
                        Else
                            _22 = dt.Rows(i)(21)  'atributo1
                        End If
                        If IsDBNull(dt.Rows(i)(22)) Then
                            _23 = "Z"
                        Else
                            _23 = dt.Rows(i)(22)  'atributo2
                        End If
                        If IsDBNull(dt.Rows(i)(23)) Then
                            _24 = "Z"
                        Else
                            _24 = dt.Rows(i)(23)  'categoria
                        End If
                        If IsDBNull(dt.Rows(i)(24)) Then
                            _25 = "Z"
                        Else
                            _25 = dt.Rows(i)(24)  'subcategoria
                        End If
                        If IsDBNull(dt.Rows(i)(25)) Then
                            _26 = "Z"
                        Else
                            _26 = dt.Rows(i)(25)  'segmento
                        End If
                        If IsDBNull(dt.Rows(i)(26)) Then
                            _27 = ""
                        Else
                            _27 = dt.Rows(i)(26)  'servicio
                        End If
                        If IsDBNull(dt.Rows(i)(27)) Then
                            ' A "Y" in any of the three account columns is turned into -1 further
                            ' down, which the checks accept as no account.
                            _28 = "Y"
                        Else
                            _28 = dt.Rows(i)(27)  'cuanta mercaderia
                        End If
                        If IsDBNull(dt.Rows(i)(28)) Then
                            _29 = "Y"
                        Else
                            _29 = dt.Rows(i)(28)  'cuanta costo
                        End If
                        If IsDBNull(dt.Rows(i)(29)) Then
                            _30 = "Y"
                        Else
                            _30 = dt.Rows(i)(29)  'cuanta venta
                        End If
                        ' The description is required; rows with a blank or all-space description
                        ' are rejected with "NO TIENE DESCRIPCION".
                        If tres.Trim <> "" Then ' la descripcion del producto
                            ' This looks up the article number uno in the CODIGOORIGINAL column. A
                            ' match sends the row to the "already exists" branch at the bottom,
                            ' which only ensures the branch stock row.
                            If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo) <= 0 Then  'el codigo original
                                'insertando familia
                                If cuatro = "Z" Then
                                    ' Every catalog code follows the same rule. "Z" becomes the
                                    ' key of the row numbered "001". A number that exists becomes
                                    ' its key, found by a second identical lookup, and an unknown
                                    ' number becomes "". For example, a family "15" stored with
                                    ' key 42 becomes "42", while an unknown "99" becomes "" and is
                                    ' still passed to the insert.
                                    cuatro = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", cuatro, EmpCodigo) > 0 Then
                                        cuatro = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", cuatro, EmpCodigo)
                                    Else
                                        cuatro = ""
                                    End If
                                End If

                                'insertando marca

                                If cinco = "Z" Then
                                    cinco = funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", cinco, EmpCodigo) > 0 Then
                                        cinco = funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", cinco, EmpCodigo)
                                    Else
                                        cinco = ""
                                    End If
                                End If
                                'insertando linea

                                If seis = "Z" Then
                                    seis = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", seis, EmpCodigo) > 0 Then
                                        seis = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", seis, EmpCodigo)
                                    Else
                                        seis = ""
                                    End If
                                End If
                                'insertando rubro
                                If siete = "Z" Then
                                    siete = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", siete, EmpCodigo) > 0 Then
                                        siete = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", siete, EmpCodigo)
                                    Else
                                        siete = ""
                                    End If
                                End If
                                'inserta proveedor
                                If ocho = "Z" Then
                                    ocho = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", ocho, EmpCodigo) > 0 Then
                                        ocho = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", ocho, EmpCodigo)
                                    Else
                                        ocho = ""
                                    End If
                                End If
                                'inserta color
                                If nueve = "Z" Then
                                    ' Color is matched and returned on the same NUMCOLOR column,
                                    ' so a number that exists stays exactly as typed. An unknown
                                    ' color number falls back to the "001" row instead of becoming
                                    ' "".
                                    nueve = funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", nueve, EmpCodigo) > 0 Then
                                    Else
                                        nueve = funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", "001", EmpCodigo)
                                    End If
                                End If
                                'inserta iva
                                If funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", diez, EmpCodigo) > 0 Then
                                    ' Tax has no "Z" case: a blank cell was already set to "0",
                                    ' and an unknown tax number also falls back to the tax row
                                    ' numbered "0".
                                    diez = funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", diez, EmpCodigo)
                                Else
                                    diez = funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", "0", EmpCodigo)
                                End If

                                'Insertando medida 

                                If catorce = "Z" Then
                                    catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", catorce, EmpCodigo) > 0 Then
                                        catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", catorce, EmpCodigo)
                                    Else
                                        catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo)
                                        catorce = ""
                                    End If
                                End If

                                'Insertando equivalencia

                                If dieciseis = "Z" Then
                                    ' The equivalence column is looked up in the same UNIDADMEDIDA
                                    ' table as the unit of measure, with the same "Z" and
                                    ' unknown-number rules.
                                    dieciseis = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", dieciseis, EmpCodigo) > 0 Then
                                        dieciseis = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", dieciseis, EmpCodigo)
                                    Else
                                        dieciseis = ""
                                    End If
                                End If
                                'Inserta atributo 1
                                If _22 = "Z" Then
                                    _22 = funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", _22, EmpCodigo) > 0 Then
                                        _22 = funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", _22, EmpCodigo)
                                    Else
                                        _22 = ""
                                    End If
                                End If
                                'Inserta atributo 2

                                If _23 = "Z" Then
                                    _23 = funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", _23, EmpCodigo) > 0 Then
                                        _23 = funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", _23, EmpCodigo)
                                    Else
                                        _23 = ""
                                    End If
                                End If

                                'inserta categoria

                                If _24 = "Z" Then
                                    _24 = funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", _24, EmpCodigo) > 0 Then
                                        _24 = funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", _24, EmpCodigo)
                                    Else
                                        _24 = ""
                                    End If
                                End If

                                'inserta subcategoria

                                If _25 = "Z" Then
                                    _25 = funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", _25, EmpCodigo) > 0 Then
                                        _25 = funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", _25, EmpCodigo)
                                    Else
                                        _25 = ""
                                    End If
                                End If

                                'inserta segmento
                                If _26 = "Z" Then
                                    _26 = funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", _26, EmpCodigo) > 0 Then
                                        _26 = funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", _26, EmpCodigo)
                                    Else
                                        _26 = ""
                                    End If
                                End If

                                'inserta servicio

                                If _27.ToUpper.Trim = "A" Then
                                    ' Only an "A", in either case and with spaces trimmed, marks
                                    ' the product as a service ("1"); anything else, blank
                                    ' included, gives "0".
                                    _27 = "1"
                                Else
                                    _27 = "0"
                                End If

                                ' Today's date is formatted as a short date string under the
                                ' current culture and passed to the insert as text.
                                Dim hoy As String = Today.ToShortDateString
                                ' A new product is inserted only when no product already has this
                                ' barcode. Otherwise the row goes to the "already exists" branch
                                ' below, which is counted as rejected.
                                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", dos, EmpCodigo) < 1 Then

                                    ' Each account column becomes -1 when it was empty ("Y"), the
                                    ' account key when the number exists, and 0 when the number is
                                    ' unknown. For example, an unknown mercadería account "1101"
                                    ' becomes 0 and the row fails with "ERROR EN 'CUENTA
                                    ' MERCADERIA'". The values are stored as strings and compared
                                    ' with 0 as numbers.
                                    If _28 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _28, EmpCodigo) > 0 Then
                                            'cuenta mercaderia
                                            _28 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _28, EmpCodigo)
                                        Else
                                            _28 = 0
                                        End If
                                    Else
                                        _28 = -1
                                    End If

                                    If _29 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _29, EmpCodigo) > 0 Then
                                            'cuenta costo
                                            _29 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _29, EmpCodigo)
                                        Else
                                            _29 = 0
                                        End If
                                    Else
                                        _29 = -1
                                    End If

                                    If _30 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _30, EmpCodigo) > 0 Then
                                            'cuenta venta
                                            _30 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _30, EmpCodigo)
                                        Else
                                            _30 = 0
                                        End If
                                    Else
                                        _30 = -1
                                    End If

                                    ' The accounts are checked in the order mercadería, costo,
                                    ' venta, and only the first one that is 0 is named in the
                                    ' message.
                                    If _28 <> 0 Then
                                        If _29 <> 0 Then
                                            If _30 <> 0 Then
                                                ' Values come from the row fields in the order this
                                                ' call's parameters need; the mercadería account is
                                                ' passed before venta and then costo.
                                                If Me.Producto.Insertar_REGISTRANDO(dos.Trim, uno.Trim, ocho.Trim, cuatro, seis, siete, nueve, EmpCodigo, "", EmpCodigo, diez.Trim, dieciseis, 1, 1, 1, _28, _30, _29, tres.Trim, hoy, _27, once.Trim, 0, 0, _20, _21, "", aux1, aux2, aux3, UsuCodigo, EmpCodigo, _24, _25, cinco, catorce, _22, _23, _26, "", "", _18.Trim, _19.Trim, "", doce.Trim) Then
                                                    ' A True result counts the row as inserted and logs
                                                    ' it. A False result only adds to chao with no
                                                    ' message line, and the branch stock step below
                                                    ' still runs.
                                                    CONT += 1
                                                    mensaje &= ">>> En fila: " & i + 1 & ">>> REGISTRO INSERTADO! NRO:[" & uno & "] COD_BARR:[" & dos & "] DESCR:[" & tres & "]<<<" & System.Environment.NewLine
                                                Else
                                                    chao += 1

                                                End If

                                                'aqui insertamos en la productosucursal
                                                Dim sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                                ' The product key is found again by original code,
                                                ' so a failed insert with no earlier product gives 0
                                                ' and skips the stock step. The two sides of the And
                                                ' are both evaluated. A missing stock row is
                                                ' inserted with the cost and quantity strings and
                                                ' "getdate()" passed as text. An existing one is
                                                ' updated with both values turned into whole numbers
                                                ' by CLng, so a fractional cost is rounded.
                                                Dim varproductocodigooriginal As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                                'verificamos que ya existia el COD.ORI en la tabla
                                                If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", varproductocodigooriginal, sucursal) < 1 And varproductocodigooriginal <> 0 Then
                                                    'insertamos el cod ori..por que no exite en la sucursal
                                                    ProductoSucursal.Insertar(varproductocodigooriginal, sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                                    mensaje &= ">>> En fila: " & i + 1 & ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                                ElseIf varproductocodigooriginal <> 0 Then
                                                    'modificamos el registro.. por q ya existe..
                                                    ProductoSucursal.Actualizar(CLng(varproductocodigooriginal), CLng(sucursal), CLng(once), CLng(doce), UsuCodigo, EmpCodigo)
                                                    mensaje &= ">>> En fila: " & i + 1 & ">>> MODIFICADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                                End If

                                            Else
                                                mensaje &= ">>> En fila: " & i + 1 & ">>> ERROR EN 'CUENTA VENTA' <<<" & System.Environment.NewLine
                                                chao += 1
                                            End If


                                        Else
                                            mensaje &= ">>> En fila: " & i + 1 & ">>> ERROR EN 'CUENTA COSTO' <<<" & System.Environment.NewLine
                                            chao += 1
                                        End If
                                    Else
                                        mensaje &= ">>> En fila: " & i + 1 & ">>> ERROR EN 'CUENTA MERCADERIA' <<<" & System.Environment.NewLine
                                        chao += 1
                                    End If
                                Else
                                    ' A barcode that is already used counts the row as rejected
                                    ' even though the branch stock step below may still run.
                                    mensaje &= ">>> En fila: " & i + 1 & ">>> YA EXISTE UN PRODUCTO CON EL CODIGO DE BARRA [" & dos & "]<<<" & System.Environment.NewLine
                                    chao += 1

                                    Dim sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                    Dim codProducto As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                    'verificar que ya exista en la tabla
                                    If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", codProducto, sucursal) < 1 And codProducto <> 0 Then
                                        'insertar
                                        ProductoSucursal.Insertar(codProducto, sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                        mensaje &= ">>> En fila: " & i + 1 & ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                    Else
                                        mensaje &= ">>> En fila: " & i + 1 & ">>> YA EXISTE UN REGISTRO EN PRODUCTOSUCURSAL CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                    End If
                                End If

                            Else
                                ' An article number that already exists counts as rejected, but
                                ' the product still gets a stock row in this branch if it has
                                ' none. Unlike the new-product path, an existing stock row is left
                                ' unchanged here.
                                mensaje &= ">>> En fila: " & i + 1 & ">>> YA EXISTE UN PRODUCTO CON EL NUMERO DE ARTICULO [" & uno & "]<<<" & System.Environment.NewLine
                                chao += 1
                                Dim sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                Dim codProducto As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                'verificar que ya exista en la tabla
                                If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", codProducto, sucursal) < 1 And codProducto <> 0 Then
                                    'insertar
                                    ProductoSucursal.Insertar(codProducto, sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                    mensaje &= ">>> En fila: " & i + 1 & ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                Else
                                    mensaje &= ">>> En fila: " & i + 1 & ">>> YA EXISTE UN REGISTRO EN PRODUCTOSUCURSAL CON PRODUCTO [" & tres & "] Y SUCURSAL [" & hoja & "]<<<" & System.Environment.NewLine
                                End If
                            End If

                        Else
                            mensaje &= ">>> En fila: " & i + 1 & ">>> NO TIENE DESCRIPCION <<<" & System.Environment.NewLine
                            chao += 1
                        End If



                    Else
                        mensaje &= ">>> En fila: " & i + 1 & ">>> NO TIENE NUMERO DE ARTICULO <<<" & System.Environment.NewLine
                        chao += 1
                    End If
                Next
                ' Any text gathered in Producto.txt_error during the inserts is appended after the
                ' row messages in the log.
                varproducto = Producto.txt_error
                If varproducto <> Nothing Then
                    bd = True
                Else
                    bd = False
                End If
                ' The log goes in the application's base directory. Slashes and colons in the
                ' current date-time are turned into points so the text is valid in a file name; a
                ' time of 10:15:30 becomes 10.15.30.
                raiz_bd = System.AppDomain.CurrentDomain.BaseDirectory
                Dim ruta_bd As String = raiz_bd & "Producto_" & System.DateTime.Now.ToString().Replace("/", ".").Replace(":", ".") & ".txt"
                Try

                    ' An error while writing the log is shown. The summary box still follows, and
                    ' Notepad only when the file exists.
                    Dim fs As System.IO.FileStream = System.IO.File.Create(ruta_bd)
                    ' The log holds the inserted and rejected counts, a separator, the branch
                    ' name, one line per row, another separator, and the producto error text.
                    varproducto = "Ingresados: " & CONT & System.Environment.NewLine & _
                                  "No ingresados:" & chao & System.Environment.NewLine & System.Environment.NewLine & "==============================================================================" & System.Environment.NewLine & _
                                  ">>> Sucursal: " & hoja & " <<<" & System.Environment.NewLine & mensaje & System.Environment.NewLine & "==============================================================================" & System.Environment.NewLine & varproducto
                    ' GetBytes returns only the encoded text; the True flag affects the preamble,
                    ' which is never written here, so the file has no byte-order mark.
                    Dim info As Byte() = New System.Text.UTF8Encoding(True). _
                        GetBytes("Operacion de migrar productos realizado al : " & _
                        System.DateTime.Now.ToString() & System.Environment.NewLine & varproducto)
                    fs.Write(info, 0, info.Length)
                    fs.Close()
                Catch ex As Exception
                    Diagnostics.Debug.WriteLine(ex.ToString())
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try


                If CONT >= 0 Then
                    ' The counts are shown whether or not the log could be written.
                    MessageBox.Show("Fueron cargados " & CONT & " registros.. y  " & chao & " No fueron ingresados ")
                    CONT = 0
                End If

                bd = True
                If bd = True AndAlso System.IO.File.Exists(ruta_bd) Then
                    ' bd was just set to True, so the log opens in Notepad after every import that
                    ' had rows and wrote its log.
                    Shell("Notepad.exe " & ruta_bd, AppWinStyle.NormalFocus)
                End If
            Else
                ' An empty sheet only shows the popup; no log is written and CONT is left as it
                ' was.
                Mensajes("No hay registros.. que procesar.. verifique..")
            End If


        Catch ex As Exception
            ' Any exception during the checks or the row loop ends the import at that point with
            ' its full text shown; products already inserted are not removed by this code.
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Shows text in the WinPopup1 popup, which appears by itself and fades away. The exact text
    ''' "0" is not shown.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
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
    ''' Rebuilds dtFennobex as a new table with a Long row number and three string columns; this
    ''' replaces any table object assigned before.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        ' Create new DataTable instance.
        dtFennobex = New DataTable("dtFennobex")

        ' Create new DataColumn, set DataType,
        ' ColumnName and add to DataTable.
        Dim columLin As New DataColumn("Lin", GetType(Long))
        Dim columCodCliente As New DataColumn("CodCliente", GetType(String))
        Dim columNumCliente As New DataColumn("NumCliente", GetType(String))
        Dim columFechaIngreso As New DataColumn("Fecha_ingreso", GetType(String))

        ' Add the Column to the DataColumnCollection.
        dtFennobex.Columns.Add(columLin)

        dtFennobex.Columns.Add(columCodCliente)
        dtFennobex.Columns.Add(columNumCliente)
        dtFennobex.Columns.Add(columFechaIngreso)


    End Sub
    ''' <summary>
    ''' Appends one row numbered Count + 1, so a table with 3 rows gets Lin 4. Rows.Add puts it at
    ''' the end, so index NRO - 1 is that new row, and its other columns are then filled from the
    ''' cero, uno and dos fields.
    ''' </summary>
    Public Sub MakeDataSetOrdenTrabajo()
        Dim row As DataRow
        ' Create a new Row in DataTable dtFennobex.
        Dim NRO As Integer = dtFennobex.Rows.Count + 1
        row = dtFennobex.NewRow
        '
        ' Add values for each column in the row.
        row("Lin") = NRO
        dtFennobex.Rows.Add(row)
        dtFennobex.Rows(NRO - 1)("CodCliente") = cero
        dtFennobex.Rows(NRO - 1)("NumCliente") = uno
        dtFennobex.Rows(NRO - 1)("Fecha_ingreso") = dos

    End Sub


    ''' <summary>
    ''' Enter moves focus to the sheet combo. That makes TextBox1 lose focus and fires its Validated
    ''' handler, which reloads the sheets for a new path. A null character is dropped.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case Asc(e.KeyChar)

            Case 13  ' presiono enter
                FlatComboBox1.Focus()

            Case 0
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Enter moves focus to the accept button without clicking it, and a null character is dropped.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Select Case Asc(e.KeyChar)

            Case 13  ' presiono enter
                cmdAceptar.Focus()

            Case 0
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Reloads the sheet list for a typed path. The list is read on the UI thread, so the form
    ''' stays unresponsive while Excel runs.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The same path with its sheets listed is not read again.
        If TextBox1.Text = directorio AndAlso FlatComboBox1.Items.Count > 0 Then
            FlatComboBox1.Focus()
            Exit Sub
        End If
        ' Any other path is stored and its sheets are listed again. An empty text clears
        ' directorio but leaves the combo's items as they were.
        directorio = TextBox1.Text
        If directorio <> "" Then

            FlatComboBox1.Items.Clear()
            Leerotro(directorio)
            Me.Refresh()
        End If

        FlatComboBox1.Focus()

    End Sub

    ''' <summary>
    ''' Configuraciones runs after Limpiar, so the window state and gradient colors from the
    ''' settings file are applied to an already cleared form. An exception from it stops the rest of
    ''' Load.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()

    End Sub


    ''' <summary>
    ''' Runs LeerArchivoTEMPORAL on a second thread, but Join blocks the UI thread until that thread
    ''' ends. The wait cursor therefore stays on for the whole run and the form does not respond
    ''' meanwhile.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t2 As System.Threading.Thread
        Me.Cursor = Cursors.WaitCursor
        t2 = New System.Threading.Thread(AddressOf LeerArchivoTEMPORAL_LLAMAR)
        t2.Start()
        t2.Join()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LeerArchivoTEMPORAL_LLAMAR()
        LeerArchivoTEMPORAL(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Reads the sheet the same way as the import and writes one RUBRO INSERT statement per row to
    ''' the debug output. Column 0 becomes the number and column 1 the description, and the key is
    ''' computed in SQL as MAX(CODRUBRO)+1. Nothing is run against the database here.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)

        Dim dt As New DataTable

        dt.Clear()

        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    System.Diagnostics.Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & dt.Rows(i)(0) & "', '" & dt.Rows(i)(1) & "',GETDATE() )")
                Next
            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
            End If


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
