' Imports inventory counts from one sheet of an Excel workbook into the database, for one branch.
' The user picks a workbook with the browse button or types its path, and Leerotro opens it
' through Excel automation to list its sheet names in FlatComboBox1. On confirmation, LeerArchivo
' takes the rows from SentOrdenTrabajo.Importar and requires an INV voucher type and a branch
' whose name equals the sheet name. It then writes matched products as detail lines under headers
' made by Inventario.InsertarMigra. Rows that fail go into a text log that is saved beside the
' program and opened in Notepad, while the form's back is a gradient between two color pickers
' whose start values come from ElriVo.xml.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class inventariomigr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of the imported rows; only its Importar method is used here.
    ''' </summary>
    Private SentOrdenTrabajo As New SentOTFennobex.Orden
    Dim Clientes As New SentClientes.Clientes
    Dim Proveedor As New SentProiveedor.Proveedor
    ''' <summary>
    ''' Creates the inventory headers and detail lines during LeerArchivo.
    ''' </summary>
    Dim Inventario As New QuaneRio.Inventario
    Dim Producto As New SentProducto.Producto
    Dim ProductoSucursal As New SentProductosucursal.Productosucursal
    Dim SentFamilia As New SentFamilia.frmFamilia
    Dim SentLinea As New SentLinea.linea
    Dim SentRubro As New sentRubro.Rubro
    ''' <summary>
    ''' Path of the chosen workbook, set by the browse dialog or by TextBox1_Validated; an empty
    ''' string means no file is chosen, and then the sheet list is not read.
    ''' </summary>
    Dim directorio As String = ""
    Dim Archivos As OpenFileDialog
    ''' <summary>
    ''' Four-column table built in the constructor by MakeTableOrdenTrabajo; Limpiar empties its
    ''' rows on load.
    ''' </summary>
    Public dtFennobex As New DataTable
    Public Orden As String
    ''' <summary>
    ''' Number of detail lines inserted by the last LeerArchivo run; reset at its start and again
    ''' after the log file is written.
    ''' </summary>
    Public CONT As Integer
    ''' <summary>
    ''' Cell values of the current row, kept at form level so LeerArchivo and
    ''' MakeDataSetOrdenTrabajo share them.
    ''' </summary>
    Dim dos, uno, tres, cuatro, cinco, seis, siete As String
    Dim ocho, cero, nueve, diez As String
    Dim once, doce, trece, catorce As String
    Dim quince, dieciseis, _17, _18, _19, _20, _21, _22, _23, _24 As String
    Dim _25, _26, _27 As String
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The table must exist before Load runs, because Limpiar clears its rows.
        MakeTableOrdenTrabajo()
    End Sub

    ''' <summary>
    ''' Stores both color names and repaints, so the gradient follows either picker at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies each add element under
    ''' configuration/Usuario. PlanillaOrdenTrabajo set to "1" maximizes the form and any other
    ''' value leaves it normal, while the two color keys set the gradient pickers by color name.
    ''' Each add element must carry a key attribute, since GetNamedItem returns Nothing for a
    ''' missing one.
    ''' </summary>
    Public Sub Configuraciones()

        Dim a As Assembly = Assembly.GetExecutingAssembly()
        Dim s As String = a.Location
        Dim t As String = s

        t = Path.GetDirectoryName(s)

        Dim REGISTRO As New FileInfo(t & "\ElriVo.xml")
        Dim configDoc As New XmlDocument()
        configDoc.Load(REGISTRO.FullName)

        Dim myNode As XmlNode

        ' Only child nodes named add are used; other nodes in the section are passed over by the
        ' check below.
        For Each myNode In configDoc("configuration")("Usuario")

            If myNode.Name = "add" Then

                If myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    If myNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Paints the whole client area diagonally, from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim Brocha As System.Drawing.Brush = Nothing
        ' A zero-sized client area, as when the form is minimized, makes the gradient brush
        ' constructor throw; the empty Catch then skips painting, and Finally still disposes any
        ' brush that was made.
        Try
            Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch
        Finally
            If Not Brocha Is Nothing Then
                Brocha.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Resets the form for a new import: the path, the sheet name and the rows of dtFennobex are
    ''' cleared, and focus goes to the browse button.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        dtFennobex.Rows.Clear()
        cmdUbicacion.Focus()

    End Sub

    ''' <summary>
    ''' The sheet list is cleared before reading, so names from an earlier workbook never stay. A
    ''' cancelled dialog keeps the previous directorio, which is then shown and read again.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click

        Call SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()
        TextBox1.Text = directorio

        If directorio = "" Then
        Else
            ' The sheet names are read on the UI thread, so the combo has its items before it gets
            ' focus.
            Call Leerotro(directorio)
            Me.Refresh()

        End If

        FlatComboBox1.Focus()

    End Sub

    ''' <summary>
    ''' Returns True only when a file is picked, and only then changes directorio; the filter offers
    ''' .xls and .xlsx as two separate choices.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean

        Archivos = New OpenFileDialog()
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If (Archivos.ShowDialog() = DialogResult.OK) Then
            directorio = Archivos.FileName
            Archivos.Dispose()
            Principal.MDI.Refresh()

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Starts Excel by late-bound COM automation, opens the workbook with alerts off, and adds each
    ''' sheet name to FlatComboBox1 in workbook order, indexing sheets from 1 as Excel does.
    ''' Selecting index 0 afterwards makes the first sheet the default choice. Any error shows its
    ''' description and quits Excel; names added before the error stay in the list.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        On Error GoTo errsub
        Me.Refresh()

        Dim appxls As Object = CreateObject("Excel.Application")
        Dim libroxls As Object
        Dim hojaxls As Object

        Dim i As Object
        Dim hejs As Integer
        With appxls

            .DisplayAlerts = False

            .Workbooks.Open(PathLibro)

            hejs = .Worksheets.Count
            For i = 1 To hejs

                hojaxls = .Sheets(i)

                libroxls = hojaxls

                libroxls.Select()

                Me.FlatComboBox1.Items.Add(libroxls.Name)

            Next i

        End With

        ' Excel is closed as soon as the names are read; the error path below does the same.
        appxls.Quit()

        libroxls = Nothing
        appxls = Nothing

        Me.FlatComboBox1.SelectedIndex = 0

        Exit Sub

errsub:

        MsgBox(Err.Description)
        ' Resume Next keeps a failure inside Quit from entering the handler again.
        On Error Resume Next
        appxls.Quit()
        libroxls = Nothing
        appxls = Nothing

    End Sub

    ''' <summary>
    ''' Same sheet listing as Leerotro, but first checks the path with Dir, which returns an empty
    ''' string for a missing file, and stops with a message in that case.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If
        On Error GoTo errsub

        Me.Refresh()

        Dim appxls As Object = CreateObject("Excel.Application")
        Dim libroxls As Object
        Dim hojaxls As Object

        Dim i As Object
        Dim hejs As Integer
        With appxls

            .DisplayAlerts = False

            Me.Refresh()
            .Workbooks.Open(PathLibro)

            hejs = .Worksheets.Count
            For i = 1 To hejs

                hojaxls = .Sheets(i)

                libroxls = hojaxls

                libroxls.Select()

                Me.FlatComboBox1.Items.Add(libroxls.Name)

            Next i

        End With

        appxls.Quit()

        libroxls = Nothing
        appxls = Nothing

        Me.FlatComboBox1.SelectedIndex = 0

        Exit Sub

errsub:

        MsgBox(Err.Description)
        On Error Resume Next
        appxls.Quit()
        libroxls = Nothing
        appxls = Nothing

    End Sub

    ''' <summary>
    ''' The import runs only after the user confirms the column order of the sheet and both the path
    ''' and the sheet name are filled. The form then closes with DialogResult.OK whatever
    ''' LeerArchivo reported; answering No only clears the two boxes.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        If MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ordenes de Trabajos") = MsgBoxResult.Yes Then
            If TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                TextBox1.Focus()

            Else
                If FlatComboBox1.Text = "" Then
                    Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                    FlatComboBox1.Focus()

                Else
                    Me.Cursor = Cursors.WaitCursor
                    Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
                    Me.Cursor = Cursors.Default
                    TextBox1.Text = ""
                    FlatComboBox1.Items.Clear()
                    Me.DialogResult = DialogResult.OK
                    Me.Close()

                End If

            End If

        Else
            TextBox1.Text = ""
            FlatComboBox1.Text = ""

        End If

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LeerArchivoT()

        Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")

    End Sub

    ''' <summary>
    ''' Loads each row as an inventory detail line for the branch named by hoja. Column 0 is the
    ''' barcode, column 1 is a text used only in the log, and columns 2, 3 and 4 become "0" when
    ''' empty. A row counts as failed when its barcode is empty, when the barcode matches no
    ''' product, or when the insert fails, and each failure adds a line to lista.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim fallidos As Integer = 0, contador As Integer = 0

        Dim Datos As New DataTable
        Datos.Clear()

        ' rango is passed as received; inside this form LeerArchivo is only called with "".
        Datos = SentOrdenTrabajo.Importar(libro, hoja, rango)
        CONT = 0
        fallidos = 0
        Dim id As Long
        Dim lista As String = ""
        Try
            ' Validar_Tabla's result is used as a code; when its Val is not above zero there is no
            ' INV voucher type, and nothing is imported.
            Dim codcomprobiarud As String = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "INV", Principal.EmpCodigo)

            If Not Val(codcomprobiarud) > 0 Then
                MsgBox("No se puede migrar inventario porque no existe un tipo de comprobante definido para esta operacion." & Environment.NewLine & _
                       "Para realizar esta tarea, necesita crear un 'tipo de comprobante' con el codigo 'INV', definido para inventario." & Environment.NewLine & _
                       "Luego intente migrar inventario.", MsgBoxStyle.Critical, "Advertencia")
                Exit Sub
            End If

            If Datos.Rows.Count > 0 Then
                ' The sheet name must match a branch; a result of 0 cancels the whole import
                ' before any insert.
                If Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, Principal.EmpCodigo) = 0 Then
                    MsgBox("No se reconoce la sucursal '" & hoja & "', verifique la planilla. ", MsgBoxStyle.Critical, "Migración cancelada")

                    Exit Sub
                End If
                Dim codsucursal As Long = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, Principal.EmpCodigo)
                For fila As Integer = 0 To Datos.Rows.Count - 1
                    If Not IsDBNull(Datos.Rows(fila).Item(0)) Then
                        If IsDBNull(Datos.Rows(fila).Item(0)) Then
                            uno = ""
                        Else
                            uno = Datos.Rows(fila).Item(0)
                        End If
                        If IsDBNull(Datos.Rows(fila).Item(1)) Then
                            dos = ""
                        Else
                            dos = Datos.Rows(fila).Item(1)
                        End If
                        If IsDBNull(Datos.Rows(fila).Item(2)) Then
                            tres = "0"
                        Else
                            tres = Datos.Rows(fila).Item(2)
                        End If

                        If IsDBNull(Datos.Rows(fila).Item(3)) Then
                            cuatro = "0"
                        Else
                            cuatro = Datos.Rows(fila).Item(3)
                        End If

                        If IsDBNull(Datos.Rows(fila).Item(4)) Then
                            cinco = "0"
                        Else
                            cinco = Datos.Rows(fila).Item(4)
                            ' Decimal points become commas, so 12.5 in the sheet reaches
                            ' InsertarDetalle as "12,5".
                            cinco = cinco.Replace(".", ",")
                        End If

                        ' A barcode with no product counts as failed and creates no header.
                        If Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, Principal.EmpCodigo) > 0 Then
                            ' contador at 0 means no header is open: one is created for the first
                            ' matched row, and again each time contador wraps back to 0 below.
                            If contador = 0 Then
                                id = Inventario.InsertarMigra(Principal.UsuCodigo, _
                                Principal.EmpCodigo, _
                                codsucursal, _
                                codcomprobiarud)

                                If id > 0 Then
                                    contador = 1
                                Else
                                    MsgBox("ERROR!, VERIFICAR ANTES DE SEGUIR")
                                    Exit Sub
                                End If
                            End If
                            ' uno now holds the product code found for the barcode; the detail
                            ' line receives it, and the insert-failure log line shows it.
                            uno = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, Principal.EmpCodigo)

                            If Inventario.InsertarDetalle(id, _
                            uno, _
                            cinco, _
                            tres, _
                            cuatro) Then

                                contador += 1

                                CONT += 1

                            Else
                                fallidos += 1
                                ' fila is zero-based, so the first data row is logged as "En fila:
                                ' 1".
                                lista &= ">>> En fila: " & fila + 1 & ">>> ERROR AL INSERTAR! [ " & uno & " ] [ " & dos & " ] [ " & tres & " ] [ " & cuatro & " ] <<<" & Environment.NewLine

                            End If
                            ' contador becomes 1 with the header and rises once per inserted line,
                            ' so it reaches 31 after 30 lines; resetting it makes the next matched
                            ' row open a new header. Failed inserts do not count, so each header
                            ' holds at most 30 lines.
                            If contador = 31 Then
                                contador = 0
                            End If
                        Else

                            fallidos += 1

                            lista &= ">>> En fila: " & fila + 1 & ">>> NO EXISTE PRODUCTO CON CODIGO DE BARRA [ " & uno & " ] <<<" & Environment.NewLine

                        End If
                    Else

                        fallidos += 1

                        lista &= ">>> En fila: " & fila + 1 & ">>> PRODUCTO NO TIENE CODIGO DE BARRA <<<" & Environment.NewLine

                    End If
                Next
                If CONT >= 0 Then
                    MessageBox.Show("Fueron cargados " & CONT & " registros.. y  " & fallidos & " No fueron ingresados ")
                End If
            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
            End If

            ' Visual Basic compares a string with Nothing as an empty string, so the log is
            ' written only when at least one row failed.
            If lista <> Nothing Then
                Dim Path As String = System.AppDomain.CurrentDomain.BaseDirectory

                ' Slashes and colons in the current date and time are replaced with dots so the
                ' text can form part of a Windows file name; the file goes in the program's base
                ' folder.
                Dim archivocrear As String = Path & "Inventario_" & Date.Now.ToString.Replace("/", ".").Replace(":", ".") & ".txt"
                Try

                    Dim fsAL As FileStream = File.Create(archivocrear)
                    Dim log As String

                    log = "Ingresados: " & CONT & Environment.NewLine & _
                    "No ingresados:" & fallidos & Environment.NewLine & Environment.NewLine & _
                    "==============================================================================" & _
                    Environment.NewLine & ">>> Sucursal: " & hoja & " <<<" & Environment.NewLine & _
                    lista & Environment.NewLine & _
                    "==============================================================================" & Environment.NewLine & _
                    log
                    CONT = 0
                    ' The log is written as UTF-8 bytes, with a first line giving the time of the
                    ' run.
                    Dim info As Byte() = New UTF8Encoding(True).GetBytes("Operacion de migrar inventario realizado al : " & Date.Now.ToString & Environment.NewLine & log)
                    fsAL.Write(info, 0, info.Length)
                    fsAL.Close()

                Catch ex As Exception
                    Diagnostics.Debug.WriteLine(ex.ToString)
                    MsgBox(ex.Message & Environment.NewLine & lista, MsgBoxStyle.Critical)
                End Try

                ' Notepad opens only if the file was created; when the write fails, lista has
                ' already been shown in a message box.
                If File.Exists(archivocrear) Then
                    Dim ArmarNotepad As Integer = Shell("Notepad.exe " & archivocrear, AppWinStyle.NormalFocus)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows mensaje_desplegar in the WinPopup1 notice, which appears by itself and hides by
    ''' itself; the value "0" shows nothing.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)

        If mensaje_desplegar <> "0" Then

            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True

        End If

    End Sub

    ''' <summary>
    ''' Builds dtFennobex with a Long line number and three string columns.
    ''' </summary>
    Sub MakeTableOrdenTrabajo()

        dtFennobex = New DataTable("dtFennobex")

        Dim column1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim column2 As DataColumn = New DataColumn("CodCliente", GetType(String))
        Dim column3 As DataColumn = New DataColumn("NumCliente", GetType(String))
        Dim column4 As DataColumn = New DataColumn("Fecha_ingreso", GetType(String))
        dtFennobex.Columns.Add(column1)
        dtFennobex.Columns.Add(column2)
        dtFennobex.Columns.Add(column3)
        dtFennobex.Columns.Add(column4)

    End Sub

    ''' <summary>
    ''' Appends one row numbered after the current count and fills it from cero, uno and dos. With 3
    ''' rows present, the new row gets Lin 4 and is edited at index 3, which relies on Lin always
    ''' equalling the row's position plus one.
    ''' </summary>
    Sub MakeDataSetOrdenTrabajo()
        Dim row As DataRow
        Dim intID As Integer
        intID = dtFennobex.Rows.Count + 1
        row = dtFennobex.NewRow
        row.Item("Lin") = intID
        dtFennobex.Rows.Add(row)
        dtFennobex.Rows(intID - 1).Item("CodCliente") = cero
        dtFennobex.Rows(intID - 1).Item("NumCliente") = uno
        dtFennobex.Rows(intID - 1).Item("Fecha_ingreso") = dos

    End Sub

    ''' <summary>
    ''' Enter moves focus to the sheet box, and a NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.FlatComboBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the accept button, so path, sheet and accept can be chained by
    ''' keyboard.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' A path typed by hand also fills the sheet list, the same way the browse button does.
        ' The same path with its sheets listed is not read again.
        If TextBox1.Text = directorio AndAlso FlatComboBox1.Items.Count > 0 Then
            FlatComboBox1.Focus()
            Exit Sub
        End If
        directorio = TextBox1.Text

        If directorio = "" Then
        Else
            FlatComboBox1.Items.Clear()
            Call Leerotro(directorio)
            Me.Refresh()
        End If

        FlatComboBox1.Focus()

    End Sub

    ''' <summary>
    ''' Events are attached first, then the fields are cleared, then ElriVo.xml applies the window
    ''' state and colors.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' The worker thread is joined at once, so the form waits for LeerArchivoTEMPORAL as if it ran
    ''' inline, with the wait cursor shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.WaitCursor
        Dim Tarea4 As New System.Threading.Thread(AddressOf Me.LeerArchivoTEMPORAL_LLAMAR)
        Tarea4.Start()
        Tarea4.Join()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LeerArchivoTEMPORAL_LLAMAR()

        Call LeerArchivoTEMPORAL(TextBox1.Text, FlatComboBox1.Text, "")

    End Sub

    ''' <summary>
    ''' Reads the same sheet and, for each row, writes an INSERT statement for RUBRO to the debug
    ''' output, with column 0 as NUMRUBRO and column 1 as DESRUBRO; nothing is sent to the database.
    ''' In each statement the code is taken as MAX(CODRUBRO)+1 at the time the statement is run.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)

        Dim Datos As New DataTable
        Datos.Clear()

        Datos = SentOrdenTrabajo.Importar(libro, hoja, rango)

        Try

            If Datos.Rows.Count > 0 Then

                For fila As Integer = 0 To Datos.Rows.Count - 1

                    System.Diagnostics.Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & Datos.Rows(fila).Item(0) & "', '" & Datos.Rows(fila).Item(1) & "',GETDATE() )")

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
