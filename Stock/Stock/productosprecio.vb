Namespace Stock
Partial Public Class productosprecio
    Inherits System.Windows.Forms.Form
    Private SentOrdenTrabajo As New SentOTFennobex.Orden()
    Private Clientes As New SentClientes.Clientes()
    Private Proveedor As New SentProiveedor.Proveedor()
    Private Producto As New SentProducto.Producto()
    Private Precio As New SentPrecio.Precio()
    Private SentFamilia As New SentFamilia.frmFamilia()
    Private SentLinea As New SentLinea.linea()
    Private SentRubro As New sentRubro.Rubro()
    Private SentLista As New sentLista.sentLista()

    Dim directorio As String = ""
    Dim Archivos As OpenFileDialog

    Public dtFennobex As New DataTable
    Public Orden As String
    Public CONT, MODIF As Integer
    Private dos, uno, tres, cuatro, cinco, seis, siete, ocho, cero, nueve, diez, once, doce, trece, catorce, quince, dieciseis As String
    Private Color1 As String
    Private Color2 As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTableOrdenTrabajo()

    End Sub

#End Region
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Change the background gradient
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        'Refresh to redraw
        Refresh()
    End Sub
    Public Sub Configuraciones()
        Dim Executing_Assem As System.Reflection.Assembly
        Dim Full_Path As String
        Dim Start_Path As String

        Executing_Assem = System.Reflection.Assembly.GetExecutingAssembly
        Full_Path = Executing_Assem.Location
        Start_Path = IO.Path.GetDirectoryName(Full_Path)


        Dim MyFile As New System.IO.FileInfo(Start_Path & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(MyFile.FullName)

        Dim Child As System.Xml.XmlNode
        For Each Child In doc("configuration")("Usuario")
            If Child.Name = "add" Then

                If Child.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    If Child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If Child.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Child.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Child.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

#Region "kd-Evento"
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            If Not pincel Is Nothing Then
                pincel.Dispose()
            End If
        End Try
    End Sub


#End Region


#Region " kd-Eventos "


    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        dtFennobex.Rows.Clear()
        cmdUbicacion.Focus()
    End Sub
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
    'en primer lugar
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If Archivos.ShowDialog = 1 Then
            directorio = Archivos.FileName
            Archivos.Dispose()
            Principal.MDI.Refresh()
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub Leerotro(ByVal PathLibro As String)
        On Error GoTo ErrLeer
        Dim xlApp, xlWorkBook, xlWLibro As Object

        Dim wks As Integer
        Dim Fila As Integer
        Dim texto As String

        Me.Refresh()
        xlApp = CreateObject("Excel.Application")
        xlApp.DisplayAlerts = False
        xlWorkBook = xlApp.Workbooks.Open(PathLibro)

        For wks = 1 To xlWorkBook.Worksheets.Count
            xlWLibro = xlWorkBook.Sheets(wks)
            xlWLibro.Select()

            FlatComboBox1.Items.Add(xlWLibro.Name)
        Next

        xlWorkBook = Nothing

        xlApp.Quit()
        xlWLibro = Nothing
        xlApp = Nothing

        FlatComboBox1.SelectedIndex = 0

        Exit Sub

ErrLeer:
        MsgBox(Err.Description)
        On Error Resume Next
        xlApp.Quit()
        xlWLibro = Nothing
        xlApp = Nothing
        Exit Sub

    End Sub
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        Dim xlApp, xlWorkBook, xlWLibro As Object

        Dim wks As Integer
        Dim Fila As Integer
        Dim texto As String

        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If
        On Error GoTo ErrLeer

        Me.Refresh()
        xlApp = CreateObject("Excel.Application")
        xlApp.DisplayAlerts = False
        Me.Refresh()
        xlWorkBook = xlApp.Workbooks.Open(PathLibro)

        For wks = 1 To xlWorkBook.Worksheets.Count
            xlWLibro = xlWorkBook.Sheets(wks)
            xlWLibro.Select()

            FlatComboBox1.Items.Add(xlWLibro.Name)

        Next

        xlWorkBook = Nothing

        xlApp.Quit()
        xlWLibro = Nothing
        xlApp = Nothing

        FlatComboBox1.SelectedIndex = 0
        Exit Sub

ErrLeer:
        MsgBox(Err.Description)
        On Error Resume Next
        xlApp.Quit()
        xlWLibro = Nothing
        xlApp = Nothing
        Exit Sub

    End Sub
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
                    LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
                    Me.Cursor = Cursors.Default

                    TextBox1.Text = ""
                    FlatComboBox1.Items.Clear()
                    Me.DialogResult = Windows.Forms.DialogResult.OK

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
        LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
    End Sub
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim indice = 0
        Dim Errores = 0
        Dim dtExcel As New DataTable

        Dim CodigoProducto As Long
        Dim codigoSucursal As Long

        Dim CodigoLista As String
        Dim CodigoIva As String
        Dim Coheficiente As String

        Dim Lista(30) As String
        Dim ListaAux(30) As String
        Dim CantColumns As Integer
        Dim ErrorLog As String = ""

        dtExcel.Clear()
        dtExcel = SentOrdenTrabajo.ImportarEXPRECIO(libro, hoja, rango)

        CONT = 0
        MODIF = 0
        indice = 0
        CantColumns = 0

        Try
            codigoSucursal = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
            If codigoSucursal = 0 Then
                MessageBox.Show("Sucursal '" & hoja & "'no existe.!")
                Exit Sub
            End If
            If dtExcel.Rows.Count > 0 Then
                If (dtExcel.Columns.Count - 2) <> 0 Then
                    If (dtExcel.Columns.Count - 2) Mod 4 = 0 Then
                        CantColumns = (dtExcel.Columns.Count - 2) / 4
                        Dim index = 3
                        For i As Integer = 0 To CantColumns - 1
                            Lista(i) = dtExcel.Rows(0)(index)
                            index += 4

                            Dim codigoListaExistente As Long = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", Lista(i), EmpCodigo)
                            If codigoListaExistente = 0 Then
                                SentLista.Insertar("'+CAST(@CODIGO AS CHAR)+'", Lista(i), 1, 1, 1, 0, 1, 0, "")
                            End If
                            ListaAux(i) = Lista(i)
                            Lista(i) = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", Lista(i), EmpCodigo)
                        Next
                    Else
                        MessageBox.Show("Las listas no se cargaron correctamente!", "Advertencia")
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("No hay listas!", "Advertencia")
                    Exit Sub
                End If

                For i As Integer = 2 To dtExcel.Rows.Count - 1

                    If IsDBNull(dtExcel.Rows(i).Item(0)) Then
                        uno = ""
                        Exit For
                    Else
                        uno = dtExcel.Rows(i).Item(0)
                    End If


                    If IsDBNull(dtExcel.Rows(i).Item(1)) Then
                        dos = ""
                    Else
                        dos = dtExcel.Rows(i).Item(1)
                    End If

                    Dim fechaHoy As String = Today.ToShortDateString
                    CodigoProducto = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, EmpCodigo)

                    If CodigoProducto = 0 Then
                        indice += CantColumns
                        ErrorLog &= ">>> En fila: " & i + 1 & ">>> ERROR CON EL PRODUCTO! CODIGO DE BARRA:[" & uno & "] DESCRIPCION:[" & dos & "] <<<" & Environment.NewLine
                    Else
                        Dim index = 2

                        For e As Integer = 0 To CantColumns - 1
                            If IsDBNull(dtExcel.Rows(i).Item(index)) Then
                                tres = ""
                            Else
                                tres = dtExcel.Rows(i).Item(index)
                            End If
                            index += 1
                            If IsDBNull(dtExcel.Rows(i).Item(index)) Then
                                cuatro = ""
                            Else
                                cuatro = dtExcel.Rows(i).Item(index)
                            End If

                            CodigoIva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CodigoProducto, EmpCodigo)
                            Coheficiente = funcion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", CodigoIva, EmpCodigo)

                            If tres <> "" Then
                                tres = (CDec(tres) / Val(Coheficiente)).ToString
                                tres = Math.Round(CDec(tres), 5)
                                tres = tres.Replace(",", ".")
                            End If
                            If cuatro <> "" Then
                                cuatro = (CDec(cuatro) / Val(Coheficiente)).ToString
                                cuatro = Math.Round(CDec(cuatro), 5)
                                cuatro = cuatro.Replace(",", ".")
                            End If

                            index += 1
                            If cuatro = "" Then
                                cinco = ""
                                seis = ""
                                index += 2
                            Else
                                If IsDBNull(dtExcel.Rows(i).Item(index)) Then
                                    seis = ""
                                Else
                                    seis = dtExcel.Rows(i).Item(index)
                                End If
                                index += 1
                                If IsDBNull(dtExcel.Rows(i).Item(index)) Then
                                    cinco = ""
                                Else
                                    cinco = dtExcel.Rows(i).Item(index)
                                End If
                                index += 1
                            End If

                            If tres <> "" Then
                                If funcion.Validar_Tabla("CODSUCURSAL", "PRECIO", "CODSUCURSAL", codigoSucursal, EmpCodigo & " and codproducto = " & CodigoProducto & " and codlista = " & Lista(e) & " and codmoneda = 1 ") < 1 Then
                                    Precio.Insertar(0, codigoSucursal, 0, CodigoProducto, 0, UsuCodigo, EmpCodigo, tres, Lista(e), 0, 0, 0, 0, Date.Now.ToString, seis, cinco, cuatro, UCase(hoja))
                                    CONT += 1
                                Else
                                    'Si el precio ya fue cargado, verificar que los precios hayan sido modificados o se da como procesado sin modificar.
                                    If cuatro = "" Then
                                        cuatro = "0"
                                    End If
                                    If cinco = "" Then
                                        cinco = "NULL"
                                    Else
                                        cinco = "'" & cinco & " 00:00:00.000'"
                                    End If
                                    If seis = "" Then
                                        seis = "NULL"
                                    Else
                                        seis = "'" & seis & " 00:00:00.000'"
                                    End If
                                    If funcion.Validar_Tabla("CODSUCURSAL", "PRECIO", "CODSUCURSAL", codigoSucursal, EmpCodigo & " and codproducto = " & CodigoProducto & " and codlista = " & Lista(e) & " and codmoneda = 1 and (precioventa != " & tres & " OR preciopromocion != " & cuatro & " OR vigenciadesde != " & seis & " OR vigenciahasta != " & cinco & ") ") > 0 Then
                                        Precio.Modificar_PRECIOS(codigoSucursal, CodigoProducto, EmpCodigo, Lista(e), tres, cuatro, seis, cinco, UsuCodigo, UCase(hoja))
                                        MODIF += 1
                                    Else
                                        indice = indice + 1
                                        ErrorLog &= ">>> En fila: " & i + 1 & ">>> Precio NO MODIFICADO, Producto:[" & uno & "] [" & dos & "], Lista:[" & ListaAux(e) & "]   Precio Promocion:[" & cuatro & "]   Vigencia Desde:[" & seis & "]   Vigencia:[" & cinco & "] <<<" & Environment.NewLine
                                    End If
                                End If
                            Else
                                indice = indice + 1
                                ErrorLog &= ">>> En fila: " & i + 1 & ">>> Precio NO INSERTADO, Producto:[" & uno & "] [" & dos & "], Lista:[" & ListaAux(e) & "]   Precio Base:[" & tres & "]   Precio Promocion:[" & cuatro & "]   Vigencia Desde:[" & seis & "]   Vigencia Hasta:[" & cinco & "] <<<" & Environment.NewLine
                            End If
                        Next
                    End If
                Next
                If CONT >= 0 Then
                    MessageBox.Show("Insertados  : " & CONT & Environment.NewLine & "Modificados : " & MODIF & Environment.NewLine & "Sin procesar: " & indice, "Finalizó la migración")
                    CONT = 0

                    Dim ruta As String = System.AppDomain.CurrentDomain.BaseDirectory
                    Dim ficheroLog As String = ruta & "ProductoPrecio_" & Date.Now.ToString.Replace("/", ".").Replace(":", ".") & ".txt"

                    Try

                        Dim fs As System.IO.FileStream = System.IO.File.Create(ficheroLog)
                        Dim info As Byte() = (New System.Text.UTF8Encoding(True)).GetBytes("Operacion de migrar precios de productos en sucursal [" & hoja & "] realizado al : " & DateTime.Now.ToString & Environment.NewLine & ErrorLog)
                        fs.Write(info, 0, info.Length)
                        fs.Close()
                    Catch ex As Exception
                        Debug.WriteLine(ex.ToString)
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try


                    'Abre el fichero log en el bloc de notas de windows.
                    Dim Shell As Integer
                    Shell = Microsoft.VisualBasic.Shell("Notepad.exe """ & ficheroLog & """", AppWinStyle.NormalFocus)


                End If

            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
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

    Public Sub MakeTableOrdenTrabajo()
        ' make table strtuct
        dtFennobex = New DataTable("dtFennobex")
        Dim colLin As New DataColumn("Lin", GetType(Int64))
        Dim colCodCliente As New DataColumn("CodCliente", GetType(String))
        Dim colNumCliente As New DataColumn("NumCliente", GetType(String))
        Dim colFecha_ingreso As New DataColumn("Fecha_ingreso", GetType(String))


        dtFennobex.Columns.Add(colLin)
        dtFennobex.Columns.Add(colCodCliente)
        dtFennobex.Columns.Add(colNumCliente)
        dtFennobex.Columns.Add(colFecha_ingreso)

    End Sub
    Public Sub MakeDataSetOrdenTrabajo()
        Dim drItem As DataRow

        Dim nRow As Int32

        nRow = dtFennobex.Rows.Count + 1
        drItem = dtFennobex.NewRow()
        drItem("Lin") = nRow

        dtFennobex.Rows.Add(drItem)

        dtFennobex.Rows(nRow - 1)("CodCliente") = cero
        dtFennobex.Rows(nRow - 1)("NumCliente") = uno
        dtFennobex.Rows(nRow - 1)("Fecha_ingreso") = dos

    End Sub
#End Region

#Region "Eventos"
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then FlatComboBox1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then cmdAceptar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

#End Region

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The same path with its sheets listed is not read again.
        If TextBox1.Text = directorio AndAlso FlatComboBox1.Items.Count > 0 Then
            FlatComboBox1.Focus()
            Exit Sub
        End If
        directorio = TextBox1.Text
        If directorio <> "" Then
            FlatComboBox1.Items.Clear()
            Leerotro(directorio)
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub

    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub
End Class
End Namespace
