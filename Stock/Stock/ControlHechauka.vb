' Compares a sales ledger sheet from an Excel workbook with the system's sales for a chosen period
' and writes the differences to a text report. Picking or typing a workbook path lists its sheet
' names through Excel automation. Once a sheet and both dates are set, the accept button runs
' LeerArchivo. It imports the sheet, fetches the system rows, matches documents in both directions
' by number, timbrado and document type, and sums the IVA 10, IVA 5 and exempt amounts on each
' side. The results are held in form-level fields and saved as a timestamped .txt in the
' application folder, which is then opened in Notepad; window state and the two gradient
' background colors come from ElriVo.xml on load.
Namespace Stock
Partial Public Class ControlHechauka

    ''' <summary>
    ''' Importar on this object turns a workbook path, sheet name and range into the DataTable that
    ''' LeerArchivo and LeerArchivoTEMPORAL walk; LeerArchivo's reverse lookup needs that table to
    ''' have columns named NRODOC, NROTIMBRADO and TIPODOC.
    ''' </summary>
    Private SentOrdenTrabajo As New SentOTFennobex.Orden
    Private Clientes As New SentClientes.Clientes
    Private Proveedor As New SentProiveedor.Proveedor
    Private Inventario As New QuaneRio.Inventario
    Private Producto As New SentProducto.Producto
    Private ProductoSucursal As New SentProductosucursal.Productosucursal
    ''' <summary>
    ''' dtLibroVenta on this object returns the system's sales for a period; LeerArchivo reads
    ''' NUMVENTA, NROTIMBRADO, TIPODOCUMENTO, TIPO, RUC, NOMBRE, FECHAVENTA and the five amount
    ''' columns from its rows by name.
    ''' </summary>
    Private ventas As New SentVentas.Ventas
    Private SentFamilia As New SentFamilia.frmFamilia
    Private SentLinea As New SentLinea.linea
    Private SentRubro As New sentRubro.Rubro

    ''' <summary>
    ''' Holds the full path of the chosen workbook file, not a folder; TextBox1_Validated compares
    ''' it with the text box to decide whether the sheet list must be reloaded.
    ''' </summary>
    Private directorio As String = ""
    Private Archivos As OpenFileDialog
    ''' <summary>
    ''' Built by MakeTableOrdenTrabajo from the constructor; Limpiar empties its rows but keeps the
    ''' columns.
    ''' </summary>
    Public dtFennobex As New DataTable

    Public Orden As String
    ''' <summary>
    ''' Counts documents found on both sides during LeerArchivo, once per match in each pass, so a
    ''' document present in both the sheet and the system adds 2. It is set back to zero only when
    ''' the report text is built.
    ''' </summary>
    Public CONT As Integer

    ''' <summary>
    ''' Scratch values for one dtFennobex row; MakeDataSetOrdenTrabajo copies cero, uno and dos into
    ''' the CodCliente, NumCliente and Fecha_ingreso columns.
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

    ''' <summary>
    ''' Values of the sheet row being processed, read by column position in LeerArchivo; after the
    ''' loop they keep the last detail row's values.
    ''' </summary>
    Private tipo_registro As String
    Private ruc As String
    Private dv As String
    Private denom As String
    Private tipo_doc As String
    Private nro_doc As String
    Private fecha_doc As String
    Private monto_iva10 As String
    Private imp_iva10 As String
    Private monto_iva5 As String
    Private imp_iva5 As String
    Private monto_exenta As String
    Private monto_total As String
    Private condicion_venta As String
    Private cant_cuotas As String
    Private timbrado As String
    ''' <summary>
    ''' Set from column 12 of each sheet row whose first column is neither null nor 2, so the last
    ''' such row wins; the report prints it as the TXT total and compares it with the system total.
    ''' </summary>
    Private monto_total_cab As String
    Private monto_total_cab_sistema As String

    ''' <summary>
    ''' The _txt fields add up the sheet's detail rows and the _sis fields add up the system's TIPO
    ''' 2 rows. LeerArchivo zeroes the sale totals, the exempt totals and the IVA 10 tax totals
    ''' before each run.
    ''' </summary>
    Private total_iva10_txt As Decimal
    Private iva10_txt As Decimal

    Private total_iva5_txt As Decimal
    Private iva5_txt As Decimal

    Private total_exenta_txt As Decimal

    Private total_iva10_sis As Decimal
    Private iva10_sis As Decimal

    Private total_iva5_sis As Decimal
    Private iva5_sis As Decimal

    Private total_exenta_sis As Decimal

    ''' <summary>
    ''' Names of the two picker colors, written by ColorChanged; OnPaintBackground reads the pickers
    ''' themselves, not these strings.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private totalconsolidado_txt As Object

    ''' <summary>
    ''' dtFennobex is given its columns here, before Load runs Limpiar, which clears its rows.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTableOrdenTrabajo()
    End Sub

    ''' <summary>
    ''' When either picker changes, both color names are stored and Refresh is called. Refresh
    ''' invalidates the form, so OnPaintBackground redraws the gradient with the new pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file must exist and contain
    ''' configuration/Usuario, or Load or the loop throws and the form's Load handler stops at this
    ''' point.
    ''' </summary>
    Sub Configuraciones()
        Dim sourceAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' *** Se obtiene la ruta exacta del archivo que contiene el ensamblado ***
        Dim aN As String = sourceAssembly.Location
        ' *** Guardamos dicha ruta temporalmente en una variable auxiliar ***
        Dim auxiliar As String = aN
        ' *** Obtenemos el nombre del directorio de la variable auxiliar y lo guardamos en la original ***
        aN = System.IO.Path.GetDirectoryName(auxiliar)
        ' The file is looked up beside the assembly on disk, so the working directory does not
        ' matter.
        Dim finfo As System.IO.FileInfo = New System.IO.FileInfo(aN & "\ElriVo.xml")
        Dim xDoc As New Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        xDoc.XmlResolver = Nothing
        xDoc.Load(finfo.FullName)
        ' Only add elements under Usuario are read. Each must carry key and value attributes,
        ' because a missing attribute makes GetNamedItem return Nothing and .Value then throws.
        For Each xNode As Xml.XmlNode In xDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    ' Exactly "1" maximizes the form; any other value leaves it at normal size.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    ' The value is a color name passed to Color.FromName; the two picker colors
                    ' feed the gradient drawn by OnPaintBackground.
                    Me.TopLeftColor.Color = Color.FromName(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        Dim texto As String
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base method is not called, so the default background color is never painted under it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim v As System.Drawing.Brush = Nothing
        ' A minimized form has an empty client rectangle, for which the gradient brush constructor
        ' throws. The empty Catch lets painting skip that frame, and the Finally still releases
        ' any brush that was created.
        Try
            v = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(v, Me.ClientRectangle)
        Catch
        Finally
            If v IsNot Nothing Then v.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to its start state: path and sheet text cleared, grid rows removed, and the
    ''' date inputs disabled until a workbook is chosen.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.FlatComboBox1.Text = ""
        dtFennobex.Rows.Clear()
        cmdUbicacion.Focus()
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Label2.Enabled = False
        Label3.Enabled = False
        Fecha1.Enabled = False
        Fecha2.Enabled = False
    End Sub
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        ' The dialog's result is not checked. After Cancel, directorio keeps the earlier path, so
        ' the combo is cleared and refilled from that earlier workbook.
        SeleccionarDirectorio()
        Me.FlatComboBox1.Items.Clear()

        Me.TextBox1.Text = directorio
        ' An empty path, meaning no file was ever chosen, leaves the date inputs disabled and the
        ' combo empty.
        If directorio <> "" Then

            Label2.Enabled = True
            Label3.Enabled = True
            Fecha1.Enabled = True
            Fecha2.Enabled = True

            ' The sheet names are read on the UI thread, so the combo is filled before focus moves
            ' to it.
            Leerotro(directorio)
            Me.Refresh()
        End If
        Me.FlatComboBox1.Focus()
    End Sub
    ''' <summary>
    ''' Returns True and stores the selected file's full path in directorio on OK; on Cancel it
    ''' returns False and directorio is unchanged.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        'Mostrar el diálogo para buscar la ruta

        Archivos = New OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        ' The filter limits the list to .xls, .xlsx and .xlsm workbooks.
        Archivos.Filter = "Todos los Archivos de Microsoft Excel|*.xls;*.xlsx;*.xlsm"
        If Archivos.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Guardar el nombre de la ruta seleccionada
            directorio = Archivos.FileName
            Archivos.Dispose()
            MDI.Refresh()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Lists the workbook's sheet names into FlatComboBox1 through late-bound Excel automation and
    ''' selects the first one. Any error jumps to ErrLeer, which shows the description and tries to
    ''' quit Excel with errors ignored, since x1 may still be Nothing if CreateObject failed. Excel
    ''' must be installed for CreateObject to succeed.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        On Error GoTo ErrLeer
        Me.Refresh()

        Dim x1 As Object
        Dim Sheets As Object

        x1 = CreateObject("Excel.Application")
        ' Turning alerts off keeps Excel from showing its own prompts while the book is opened and
        ' closed.
        x1.DisplayAlerts = False
        x1.Workbooks.Open(PathLibro)

        Dim hoja As Integer
        ' Sheets are added in workbook order, starting at 1 because Excel collections are 1-based.
        For hoja = 1 To x1.Worksheets.Count
            Sheets = x1.Sheets(hoja)
            Sheets.Select()
            Me.FlatComboBox1.Items.Add(Sheets.Name)
        Next
        ' With alerts off, Quit closes the unchanged workbook without a save prompt before the
        ' references are dropped.
        x1.Quit()
        Sheets = Nothing
        x1 = Nothing

        ' A workbook always holds at least one sheet, so index 0 exists after a successful open;
        ' selecting it puts the first sheet name in the combo text.
        Me.FlatComboBox1.SelectedIndex = 0
        Exit Sub
ErrLeer:
        MsgBox(Err.Description)  'Me avisa de la descripción de los errores.
        On Error Resume Next
        x1.Quit()
        Sheets = Nothing
        x1 = Nothing

    End Sub
    ''' <summary>
    ''' Same listing as Leerotro, except that it first checks with Dir that the file exists and
    ''' closes the workbooks before quitting Excel.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        ' Dir returns a zero-length string when nothing matches the path, which stops here with a
        ' warning before Excel is started.
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", vbExclamation, Me.ProductName)
            Exit Sub
        End If
        On Error GoTo ErrLeer
        Me.Refresh()
        Dim x1 As Object, x1Hoja As Object

        x1 = CreateObject("Excel.Application")
        x1.DisplayAlerts = False   ' ¡Importante! para poder abrir el Excel sín mas requisitos
        Me.Refresh()
        x1.Workbooks.Open(PathLibro)
        Dim hoja As Integer
        For hoja = 1 To x1.Worksheets.Count
            x1Hoja = x1.Sheets(hoja)
            x1Hoja.Select()
            Me.FlatComboBox1.Items.Add(x1Hoja.Name)
        Next
        x1.Workbooks.Close()

        ' Ninguno de estos comandos o métodos necesita guardar el libro
        ' ya que se trata de un libro que se va a leer los valores, no de estructura,
        ' por eso cerraremos siempre sin guardar

        x1Hoja = Nothing
        x1.Quit()  'Sale del programa
        x1 = Nothing
        Me.FlatComboBox1.SelectedIndex = 0
        Exit Sub
ErrLeer:
        MsgBox(Err.Description)  'Me avisa de la descripción de los errores.
        On Error Resume Next
        x1.Quit()
        x1Hoja = Nothing
        x1 = Nothing
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then checks path, sheet name, both dates and their order in that
    ''' sequence, stopping at the first problem with a message. Only when all checks pass does it
    ''' run the comparison. The wait cursor is shown because LeerArchivo runs on the UI thread.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim resultado As MsgBoxResult
        resultado = MsgBox("Verifico el orden de la planilla?", vbQuestion + vbYesNo, "Ordenes de Trabajos")


        If resultado = vbYes Then
            If TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                TextBox1.Focus()
            Else
                If FlatComboBox1.Text = "" Then
                    Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                    FlatComboBox1.Focus()
                Else
                    ' The period needs both dates, since CDate below needs each one to hold a
                    ' valid date.
                    If Me.Fecha1.FechaCadena = "" Or Fecha2.FechaCadena = "" Then
                        Principal.Mensaje("Ingrese el periodo a comparar", Nothing)
                    Else
                        ' A start date after the end date is rejected; equal dates pass, giving a
                        ' one-day period.
                        If CDate(Me.Fecha1.FechaCadena) > CDate(Me.Fecha2.FechaCadena) Then
                            Principal.Mensaje("el 'Hasta' no puede ser mayor que el 'desde'", Nothing)
                        Else
                            Me.Cursor = Cursors.WaitCursor
                            ' An empty range is passed, so Importar decides how much of the sheet
                            ' to read.
                            LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "", Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena)
                            Me.Cursor = Cursors.Default

                        End If
                    End If
                End If

            End If
        Else
            ' Answering No clears the path and sheet text but leaves the sheet list in the combo.
            Me.TextBox1.Text = ""
            Me.FlatComboBox1.Text = ""
            Exit Sub
        End If
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Clears the form before closing it; the popup argument is Nothing.
        Limpiar()
        Dim winPop As WinPopup.WinPopup = Nothing
        Principal.Mensaje("Operación Cancelada", winPop)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the comparison with the current inputs and none of cmdAceptar_Click's checks.
    ''' </summary>
    Private Sub LeerArchivoT()
        LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "", Fecha1.FechaCadena, Fecha2.FechaCadena)

    End Sub
    ''' <summary>
    ''' Imports the chosen sheet and the system sales for the period, matches documents both ways,
    ''' totals amounts per rate on each side, and writes the report file. The first loop walks sheet
    ''' rows and looks each detail row up in the system table. The second loop walks system rows and
    ''' looks each one up in the sheet. Results go to form fields and to local strings used by the
    ''' report text.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String, ByVal fecha_desde As String, ByVal fecha_hasta As String)
        ' Counts documents missing on either side; both passes add to it.
        Dim total As Integer
        Dim indice_detalle As Integer

        Dim dtEsencial As New DataTable
        Dim dtFormularios As New DataTable

        total_iva10_txt = 0
        total_iva10_sis = 0

        total_iva5_txt = 0
        total_iva5_sis = 0

        iva10_txt = 0
        iva10_sis = 0

        total_exenta_txt = 0
        total_exenta_sis = 0
        monto_total_cab = Nothing


        dtEsencial.Clear()
        ' The table returned by Importar replaces the one created above, so the Clear call before
        ' it acts on an empty table.
        dtEsencial = SentOrdenTrabajo.Importar(libro, hoja, rango)

        dtFormularios.Clear()
        ' Dates go through as the pickers' strings; the system rows cover that period.
        dtFormularios = ventas.dtLibroVenta(fecha_desde, fecha_hasta)

        Dim mensaje As String = Nothing

        Try
            Dim ndx As Int64
            Dim mensaje_no_registrado As String
            Dim mensaje_registrado_txt_no_ingresado_bd As String
            Dim xls, xls1 As String
            Dim zip As Boolean
            Dim _total As String
            Dim totalconsolidado As String
            Dim total_planillaS As Decimal
            Dim diferencia As String
            Dim diferencia_total As String
            Dim difenecia_iva10 As Decimal
            Dim diferencia_iva5 As Decimal
            Dim difenecia_exenta As Decimal
            Dim total_planilla As Decimal
            Dim indice As Integer
            Dim texto As String

            Dim clave As Int64

            ' With no sheet rows a popup says so, but execution still goes on to write and open a
            ' report with empty lists and zero totals.
            If dtEsencial.Rows.Count > 0 Then

                Dim contx As Integer
                For contx = 0 To dtEsencial.Rows.Count - 1

                    ' Rows whose first column is null are skipped entirely; they neither count nor
                    ' add to totals.
                    If Not IsDBNull(dtEsencial.Rows(contx).Item(0)) Then

                        ' A first column equal to 2 marks a detail row; any other value marks a
                        ' row whose column 12 is taken as the sheet total. The comparison is
                        ' late-bound, so the text "2" also matches, while non-numeric text throws
                        ' and the outer Catch ends the run.
                        If dtEsencial.Rows(contx).Item(0) = 2 Then
                            'tipo registro
                            If IsDBNull(dtEsencial.Rows(contx).Item(0)) Then
                                tipo_registro = "0"
                            Else
                                tipo_registro = dtEsencial.Rows(contx).Item(0)
                            End If

                            'RUC
                            If IsDBNull(dtEsencial.Rows(contx).Item(1)) Then
                                ruc = ""
                            Else
                                ruc = dtEsencial.Rows(contx).Item(1)
                            End If

                            'DV
                            If IsDBNull(dtEsencial.Rows(contx).Item(2)) Then
                                dv = "0"
                            Else
                                dv = dtEsencial.Rows(contx).Item(2)
                            End If

                            'DENOMINACION
                            If IsDBNull(dtEsencial.Rows(contx).Item(3)) Then
                                denom = ""
                            Else
                                denom = dtEsencial.Rows(contx).Item(3)
                            End If
                            'tipo de documento
                            If IsDBNull(dtEsencial.Rows(contx).Item(4)) Then
                                tipo_doc = "0"
                            Else
                                tipo_doc = dtEsencial.Rows(contx).Item(4)
                            End If
                            'nro documento
                            If IsDBNull(dtEsencial.Rows(contx).Item(5)) Then
                                nro_doc = ""
                            Else
                                nro_doc = dtEsencial.Rows(contx).Item(5)
                            End If
                            'FECHA DOCUMENTO
                            If IsDBNull(dtEsencial.Rows(contx).Item(6)) Then
                                fecha_doc = ""
                            Else
                                fecha_doc = dtEsencial.Rows(contx).Item(6)
                            End If
                            'MONTO IVA 10
                            If IsDBNull(dtEsencial.Rows(contx).Item(7)) Then
                                ' Null amounts become "0" so the Decimal additions below treat
                                ' them as zero. A non-numeric amount makes that addition throw and
                                ' ends the run through the outer Catch.
                                monto_iva10 = "0"
                            Else
                                monto_iva10 = dtEsencial.Rows(contx).Item(7)
                            End If
                            'IMPORTE IVA 10
                            If IsDBNull(dtEsencial.Rows(contx).Item(8)) Then
                                imp_iva10 = "0"
                            Else
                                imp_iva10 = dtEsencial.Rows(contx).Item(8)
                            End If
                            'MONTO IVA 5
                            If IsDBNull(dtEsencial.Rows(contx).Item(9)) Then
                                monto_iva5 = "0"
                            Else
                                monto_iva5 = dtEsencial.Rows(contx).Item(9)
                            End If
                            'IMPORTE IVA 5
                            If IsDBNull(dtEsencial.Rows(contx).Item(10)) Then
                                imp_iva5 = "0"
                            Else
                                imp_iva5 = dtEsencial.Rows(contx).Item(10)
                            End If
                            'MONTO EXENTA
                            If IsDBNull(dtEsencial.Rows(contx).Item(11)) Then
                                monto_exenta = "0"
                            Else
                                monto_exenta = dtEsencial.Rows(contx).Item(11)
                            End If
                            'MONTO TOTAL
                            If IsDBNull(dtEsencial.Rows(contx).Item(12)) Then
                                monto_total = ""
                            Else
                                monto_total = dtEsencial.Rows(contx).Item(12)
                            End If
                            'CONDICION DE VENTA
                            If IsDBNull(dtEsencial.Rows(contx).Item(13)) Then
                                condicion_venta = "0"
                            Else
                                condicion_venta = dtEsencial.Rows(contx).Item(13)
                            End If
                            'CANTIDAD DE CUOTAS
                            If IsDBNull(dtEsencial.Rows(contx).Item(14)) Then
                                cant_cuotas = "0"
                            Else
                                cant_cuotas = dtEsencial.Rows(contx).Item(14)
                            End If
                            'timbrado
                            If IsDBNull(dtEsencial.Rows(contx).Item(15)) Then
                                timbrado = "0"
                            Else
                                timbrado = dtEsencial.Rows(contx).Item(15)
                            End If

                            ' When the system has no sales in the period, this block is skipped,
                            ' so nothing is matched and every _txt total stays at zero.
                            If dtFormularios.Rows.Count > 0 Then
                                ' Rows with this RUC literal are not looked up one by one, but
                                ' their amounts still go into the sheet totals below.
                                If ruc <> "44444401" Then 'no sea facturas consolidadas

                                    Dim result() As System.Data.DataRow

                                    ' A match needs number, timbrado and type to equal the
                                    ' system's NUMVENTA, NROTIMBRADO and TIPODOCUMENTO as text. A
                                    ' number written differently, for example with or without
                                    ' leading zeros, counts as missing.
                                    result = dtFormularios.Select("NUMVENTA = '" & nro_doc & "' AND NROTIMBRADO = '" & timbrado & "' AND TIPODOCUMENTO = '" & tipo_doc & "'")
                                    If result.Length = 0 Then
                                        total = total + 1
                                        ' Each unmatched sheet document adds one line: number -
                                        ' timbrado - date - name - type.
                                        mensaje = mensaje & nro_doc & " - " & timbrado & " - " & fecha_doc & " - " & denom & " - " & tipo_doc & vbNewLine

                                    Else
                                        CONT += 1
                                    End If

                                End If

                                ' Strings convert implicitly to Decimal here. For example, a
                                ' detail row with monto_iva10 "100000" and imp_iva10 "10000"
                                ' raises total_iva10_txt by 100000 and iva10_txt by 10000.
                                total_iva10_txt += monto_iva10
                                iva10_txt += imp_iva10

                                total_iva5_txt += monto_iva5
                                iva5_txt += imp_iva5

                                total_exenta_txt += monto_exenta


                            End If
                        Else
                            ' With no header row in the sheet, monto_total_cab stays Nothing,
                            ' which CDec turns into 0 at the difference below.
                            monto_total_cab = dtEsencial.Rows(contx).Item(12)
                        End If
                    End If
                Next

                'obtengo el total de estas facturas y comparo con el total del sistema
                Dim ventas_indice_format As Decimal
                Dim ventas_indice5_format As Decimal
                Dim ventas_iva10_format As Decimal
                Dim ventas_iva5_format As Decimal
                Dim ventas_exenta_format As Decimal
                Dim totalventa_format As Decimal
                Dim ultimo_format As Integer

                ' In this second pass, every system row with a non-null first column adds to
                ' total_planilla. Only TIPO 2 rows are matched against the sheet and added to the
                ' per-rate _sis totals.
                For contx = 0 To dtFormularios.Rows.Count - 1

                    If Not IsDBNull(dtFormularios.Rows(contx).Item(0)) Then
                        If dtFormularios.Rows(contx).Item("TIPO") = 2 Then

                            If dtEsencial.Rows.Count > 0 Then
                                ' For this RUC the five amounts go into totalventa_format instead
                                ' of a lookup. Example: exempt 0, IVA 10 base 100000, IVA 10 tax
                                ' 10000, IVA 5 base 0 and tax 0 add 110000.
                                If dtFormularios.Rows(contx).Item("RUC") = "44444401" Then 'facturas consolidadas
                                    ventas_exenta_format = CDec(dtFormularios.Rows(contx).Item("IMPORTEEXENTA"))
                                    ventas_iva10_format = CDec(dtFormularios.Rows(contx).Item("TOTALVENTA10"))
                                    ventas_indice_format = CDec(dtFormularios.Rows(contx).Item("TOTALIVA10"))
                                    ventas_iva5_format = CDec(dtFormularios.Rows(contx).Item("TOTALVENTA5"))
                                    ventas_indice5_format = CDec(dtFormularios.Rows(contx).Item("TOTALIVA5"))
                                    totalventa_format += ventas_exenta_format + ventas_iva10_format + ventas_indice_format + ventas_iva5_format + ventas_indice5_format
                                Else

                                    Dim result() As System.Data.DataRow

                                    ' The reverse lookup filters the sheet table by the column
                                    ' names NRODOC, NROTIMBRADO and TIPODOC, so Importar must
                                    ' produce those names; the values are compared as text.
                                    result = dtEsencial.Select("NRODOC = '" & dtFormularios.Rows(contx).Item("NUMVENTA") & "' AND NROTIMBRADO = '" & dtFormularios.Rows(contx).Item("NROTIMBRADO") & "' AND TIPODOC = '" & dtFormularios.Rows(contx).Item("TIPODOCUMENTO") & "'")

                                    If result.Length = 0 Then
                                        total = total + 1
                                        ' Unmatched system sales are listed in the same number -
                                        ' timbrado - date - name - type layout as the sheet list.
                                        texto = texto & dtFormularios.Rows(contx).Item("NUMVENTA") & " - " & dtFormularios.Rows(contx).Item("NROTIMBRADO") & " - " & dtFormularios.Rows(contx).Item("FECHAVENTA") & " - " & dtFormularios.Rows(contx).Item("NOMBRE") & " - " & dtFormularios.Rows(contx).Item("TIPODOCUMENTO") & vbNewLine
                                    Else
                                        CONT += 1
                                    End If
                                End If
                            End If
                            ' Per-rate system totals also include the RUC-literal rows, since
                            ' these additions sit outside the RUC test.
                            total_iva10_sis += dtFormularios.Rows(contx).Item("TOTALVENTA10")
                            iva10_sis += dtFormularios.Rows(contx).Item("TOTALIVA10")

                            total_iva5_sis += dtFormularios.Rows(contx).Item("TOTALVENTA5")
                            iva5_sis += dtFormularios.Rows(contx).Item("TOTALIVA5")

                            total_exenta_sis += dtFormularios.Rows(contx).Item("IMPORTEEXENTA")

                        End If
                        ' These run for any system row with a non-null first column, whatever its
                        ' TIPO, so total_planilla also includes rows that the matching above
                        ' skips.
                        ventas_exenta_format = CDec(dtFormularios.Rows(contx).Item("IMPORTEEXENTA"))
                        ventas_iva10_format = CDec(dtFormularios.Rows(contx).Item("TOTALVENTA10"))
                        ventas_indice_format = CDec(dtFormularios.Rows(contx).Item("TOTALIVA10"))
                        ventas_iva5_format = CDec(dtFormularios.Rows(contx).Item("TOTALVENTA5"))
                        ventas_indice5_format = CDec(dtFormularios.Rows(contx).Item("TOTALIVA5"))


                        ' Both bases and both tax amounts are added, so total_planilla is a gross
                        ' total. Example: 0 + 100000 + 10000 + 50000 + 2500 adds 162500.
                        total_planilla = total_planilla + ventas_exenta_format + ventas_iva10_format + ventas_indice_format + ventas_iva5_format + ventas_indice5_format
                    End If

                Next

                ' The sheet's last row is taken as carrying a total in column 12; a null there
                ' makes the assignment below throw and the outer Catch ends the run.
                ultimo_format = dtEsencial.Rows.Count - 1

                totalconsolidado = dtEsencial.Rows(ultimo_format).Item(12)

                ' diferencia keeps the absolute gap between the RUC-literal system total and that
                ' last-row figure, and stays Nothing when they are equal.
                If totalventa_format <> CDec(dtEsencial.Rows(ultimo_format).Item(12)) Then
                    diferencia = Math.Abs(totalventa_format - CDec(dtEsencial.Rows(ultimo_format).Item(12)))
                End If

                ' These are absolute gaps, so the report shows their size only, not which side is
                ' larger. Example: a sheet total of 500000 against a system total of 487500 gives
                ' 12500.
                diferencia_total = Math.Abs(CDec(monto_total_cab) - total_planilla)
                difenecia_iva10 = Math.Abs(total_iva10_txt - total_iva10_sis)
                diferencia_iva5 = Math.Abs(total_iva5_txt - total_iva5_sis)
                difenecia_exenta = Math.Abs(total_exenta_txt - total_exenta_sis)
                ' The completion box appears before the report is written, so a later write error
                ' follows it.
                If CONT >= 0 Then
                    System.Windows.Forms.MessageBox.Show("Verificación terminada!")
                End If

            Else

                Mensajes("No hay registros.. que procesar.. verifique..")
            End If

            zip = True
            ' The report goes into the application's base directory, which must be writable.
            Dim Path As String = System.AppDomain.CurrentDomain.BaseDirectory
            Dim nombre_corto As String
            Dim nombre_completo As String
            nombre_corto = "control_hechauka_ventass_"
            ' In the current time's text, '/' and ':' are replaced by '.', since Windows file
            ' names cannot hold those characters. The rest of the format follows the current
            ' culture, so file names differ between regional settings.
            nombre_completo = Path & nombre_corto & DateTime.Now.ToString.Replace("/", ".").Replace(":", ".") & ".txt"

            Dim IFC As String

            '*****Ponemos los parametros del nombre del archivo en El Disco
            Dim outputFile As System.IO.FileStream

            Try
                outputFile = System.IO.File.Create(nombre_completo) 'El codigo que crea el archivo EN EL DISCO
                ' Layout: sheet documents missing in the system, then system sales missing in the
                ' sheet, then the header total against total_planilla. Next come the sale base
                ' totals and gaps for IVA 10, IVA 5 and exempt, and finally the period. A Nothing
                ' message list prints as empty text.
                IFC = "No se encontraron en el sistema las siguientes ventas del TXT: " & Environment.NewLine & mensaje & Environment.NewLine & Environment.NewLine & "===================================================================" & Environment.NewLine & "No se encontraron en el TXT las siguientes ventas del sistema: " & Environment.NewLine & texto & Environment.NewLine & Environment.NewLine & "===================================================================" & Environment.NewLine & "Total - TXT                                :" & monto_total_cab & Environment.NewLine & "Total - Sistema                            :" & CStr(total_planilla) & Environment.NewLine & "Diferencias entre totales                  :" & diferencia_total & Environment.NewLine & Environment.NewLine & "Total Venta IVA 10 - TXT                   :" & CStr(total_iva10_txt) & Environment.NewLine & "Total Venta IVA 10 - Sistema               :" & CStr(total_iva10_sis) & Environment.NewLine & "Diferencias entre totales                  :" & difenecia_iva10 & Environment.NewLine & Environment.NewLine & "Total Venta IVA 5  - TXT                   :" & CStr(total_iva5_txt) & Environment.NewLine & "Total Venta IVA 5 - Sistema                :" & CStr(total_iva5_sis) & Environment.NewLine & "Diferencias entre totales                  :" & diferencia_iva5 & Environment.NewLine & Environment.NewLine & "Total Exenta - TXT                         :" & CStr(total_exenta_txt) & Environment.NewLine & "Total Exenta - Sistema                     :" & CStr(total_exenta_sis) & Environment.NewLine & "Diferencias entre totales                  :" & difenecia_exenta & Environment.NewLine & Environment.NewLine & "===================================================================" & Environment.NewLine & vbTab & ">>> Periodo del " & fecha_desde & " al " & fecha_hasta & " <<<" & Environment.NewLine & "===================================================================" & Environment.NewLine

                ' Resetting CONT here, after the run, leaves it at zero for the next comparison; a
                ' run that throws earlier keeps its count.
                CONT = 0
                Dim datos As Byte()
                ' A first line records when the check was made, ahead of the report body.
                datos = New System.Text.UTF8Encoding(True).GetBytes("Control realizado al : " & DateTime.Now.ToString() & System.Environment.NewLine & IFC)
                outputFile.Write(datos, 0, datos.Length)
                ' The stream is closed before Notepad opens the file.
                outputFile.Close()
            Catch ex As Exception
                ' A write failure is shown to the user and Notepad is not started.
                Debug.WriteLine(ex.ToString())
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Dim pid As Integer
            ' The path is quoted so that a base directory with spaces stays one argument. Shell
            ' returns the process id at once without waiting for Notepad.
            pid = Shell("Notepad.exe """ & nombre_completo & """", AppWinStyle.NormalFocus)
        Catch t As Exception
            MsgBox(t.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a text in the form's WinPopup1 with a fixed title and auto-show, auto-hide and fade
    ''' settings; the exact text "0" shows nothing.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo() = "ElriVo"
            Me.WinPopup1.WinPopupMensaje() = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Builds dtFennobex with a line number and three text columns.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        Dim columX As DataColumn
        ' A new table object is assigned on each call, so calling it again discards the previous
        ' rows.
        dtFennobex = New DataTable("dtFennobex")

        columX = New DataColumn("Lin", GetType(System.Int64))
        dtFennobex.Columns.Add(columX)

        columX = New DataColumn("CodCliente", GetType(System.String))
        dtFennobex.Columns.Add(columX)

        columX = New DataColumn("NumCliente", GetType(System.String))
        dtFennobex.Columns.Add(columX)

        columX = New DataColumn("Fecha_ingreso", GetType(System.String))
        dtFennobex.Columns.Add(columX)

    End Sub
    ''' <summary>
    ''' Appends one row to dtFennobex from cero, uno and dos. Lin is 1-based: with 3 existing rows,
    ''' the new row gets Lin 4 and sits at index 3, which is why lin - 1 addresses it. This holds
    ''' only while rows are appended and none are removed.
    ''' </summary>
    Public Sub MakeDataSetOrdenTrabajo()

        Dim Row As DataRow
        Dim lin As Integer
        lin = dtFennobex.Rows.Count + 1
        Row = dtFennobex.NewRow
        Row("Lin") = lin
        dtFennobex.Rows.Add(Row)

        dtFennobex.Rows(lin - 1)("CodCliente") = cero
        dtFennobex.Rows(lin - 1)("NumCliente") = uno
        dtFennobex.Rows(lin - 1)("Fecha_ingreso") = dos

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves on to the sheet combo; a zero character is swallowed.
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.FlatComboBox1.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        ' Enter moves on to the accept button; a zero character is swallowed.
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.cmdAceptar.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Leaving the path box reloads the sheet names from the typed path when it has changed or no
    ''' sheets are listed, the same way as the browse button.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Or evaluates both sides, and an unchanged path still reloads when the combo is empty,
        ' for example after an earlier failed open.
        If Me.TextBox1.Text <> Me.directorio Or Me.FlatComboBox1.Items.Count = 0 Then
            Me.directorio = Me.TextBox1.Text
            If directorio <> "" Then

                Me.FlatComboBox1.Items.Clear()
                Leerotro(directorio)
                Me.Refresh()
            End If
        End If
        Me.FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' AsignarEventos and Limpiar run before Configuraciones, so a missing or malformed ElriVo.xml
    ''' throws after the form has already been cleared.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Runs LeerArchivoTEMPORAL_LLAMAR on a new thread, and Join blocks the click until it ends, so
    ''' the wait cursor stays until the work is finished.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim thread As New System.Threading.Thread(AddressOf LeerArchivoTEMPORAL_LLAMAR)
        thread.Start()
        thread.Join()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub LeerArchivoTEMPORAL_LLAMAR()
        LeerArchivoTEMPORAL(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Imports the sheet and, for each row, writes an INSERT statement text to the debug output,
    ''' using columns 0 and 1 as the number and description; nothing is sent to a database here.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim dtEsencial As New DataTable
        dtEsencial.Clear()
        dtEsencial = SentOrdenTrabajo.Importar(libro, hoja, rango)
        Try
            If dtEsencial.Rows.Count > 0 Then

                Dim i As Integer
                For i = 0 To dtEsencial.Rows.Count - 1
                    ' The generated text computes the next CODRUBRO as MAX + 1 inside the insert
                    ' and sets CODLINEA to NULL and the user and company codes to 1.
                    Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & dtEsencial.Rows(i)(0) & "', '" & dtEsencial.Rows(i)(1) & "',GETDATE() )")
                Next

            Else

                Mensajes("No hay registros.. que procesar.. verifique..")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub FlatComboBox1_QueryAccessibilityHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles FlatComboBox1.QueryAccessibilityHelp

    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A non-empty sheet name enables the date inputs, as cmdUbicacion_Click does after a file is
    ''' chosen.
    ''' </summary>
    Private Sub FlatComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.Validated
        If FlatComboBox1.Text <> "" Then

            Label2.Enabled = True
            Label3.Enabled = True
            Fecha1.Enabled = True
            Fecha2.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Up goes back to the sheet combo and Down on to Fecha2; Handled keeps the control from also
    ''' acting on the arrow key.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down

                Me.Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves to Fecha2; key code 42 shows Fecha1's own message through Principal.Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            Fecha2.Focus()

        End If

        If Tecla = 42 Then
            Principal.Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Each time focus leaves the control, its current message is shown.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Down wraps round to the sheet combo, so the arrow keys cycle through the combo, Fecha1 and
    ''' Fecha2.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down

                FlatComboBox1.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves focus to the accept button rather than running it; key code 42 shows Fecha2's
    ''' message.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            Me.cmdAceptar.Focus()

        End If

        If Tecla = 42 Then
            Principal.Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
End Class
End Namespace
