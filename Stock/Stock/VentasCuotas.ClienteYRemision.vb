' Part of the VentasCuotas sale form: it checks typed branch, price-list and client codes against
' database tables, moves focus between input boxes on Enter and arrow keys, loads and saves window
' state and gradient colours in ElriVo.xml, rewrites net prices of the sale lines, and prints a
' remision note. Configuraciones applies the XML settings. ColorChanged keeps Color1 and Color2
' current so that Ventas_Closing can write them back before it releases this machine's records.
' Impremision needs MakeTableRemision to run before MakeDataSetRemision, and it prints only after
' the Remision dialog closes. Many handlers act only while cmdGrabar is enabled, so lookups run
' only during editing.
Imports System.IO
Imports Fecha.ClassFechas
Imports Funcion.Sistema
Imports System.Data.SqlClient
Imports System.Xml
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports SentInformes

Namespace Stock
Partial Public Class VentasCuotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while editing. Tag receives the branch key, and the code treats 0 as an unknown
    ''' code. On success it also sets numSucursalPertenece to the number of the branch this one
    ''' belongs to, or to its own number when that lookup comes back as 0.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            ' Empty text skips validation and leaves the label and Tag as they were.
            If txtNumSucursal.Text.Length = 0 Then Exit Sub
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
                ' The parent key is turned into a branch number. Example: a branch with no parent
                ' gives a lookup equal to 0, so the branch's own number is used.
                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
                If numSucursalPertenece = 0 Then
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every add node under configuration/Usuario needs both key and value attributes. GetNamedItem
    ''' returns Nothing for a missing attribute, and reading .Value from it would throw.
    ''' </summary>
    Public Sub Configuraciones()

        Dim configFile As New FileInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\ElriVo.xml")
        Dim xmlFile As New XmlDocument
        xmlFile.Load(configFile.FullName)

        Dim xmlNode As XmlNode
        ' Settings come from the Usuario section of ElriVo.xml, which sits beside the executable.
        ' "Ventas" set to "1" means maximised. VentasColor1 and VentasColor2 hold colour names.
        For Each xmlNode In xmlFile.Item("configuration").Item("Usuario")

            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color.FromName does not throw on an unrecognised name. It returns a colour
                    ' whose ARGB components are all zero.
                    TopLeftColor.Color = Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Updates only the Ventas, VentasColor1 and VentasColor2 entries that already exist in the
    ''' file and adds none. A maximised window is stored as "1", while Normal and Minimized are
    ''' stored as "0", which is what Configuraciones reads back.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim configFile As New FileInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\ElriVo.xml")
        Dim xmlFile As New XmlDocument
        xmlFile.Load(configFile.FullName)

        Dim xmlNode As XmlNode
        For Each xmlNode In xmlFile.Item("configuration").Item("Usuario")

            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color1 and Color2 hold the colour names that ColorChanged stores each time
                    ' either gradient colour changes.
                    xmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If xmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The file is saved before the database calls, so the settings persist even if those calls
        ' report a failure.
        xmlFile.Save(configFile.FullName)

        ' Marks this machine (company, branch, IP, user) as no longer active. A False result only
        ' shows a message and does not cancel closing.
        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, False) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            ' txtNumSucursal.Tag is the branch key set by txtNumSucursal_Validated. Authorisations
            ' are cleared only when either flag equals 1.
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list of the distinct values that Funcion.Cadenas.Extrae
    ''' returns for each detVentas Codigo with arguments 1 and 6, in first-seen order. When
    ''' detVentas is empty, detVentas2 is not recreated and keeps its earlier content.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        Dim Filas, Colum, f As Integer
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")

            Dim myDataColumn1 As New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(myDataColumn1)
            For m = 1 To detVentas.Rows.Count
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                ban = 0
                Filas = detVentas2.Rows.Count
                ' Linear search through the rows already collected. ban becomes 1 on a match, so a
                ' repeated value adds no second row.
                For f = 1 To Filas
                    madretabla = detVentas2.Rows(f - 1)("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next f
                If ban = 0 Then
                    Dim irow As DataRow
                    ' Colum is the 1-based position of the new row. The row is added empty, and
                    ' its Codigo is then set by index.
                    Colum = detVentas2.Rows.Count + 1
                    irow = detVentas2.NewRow()
                    detVentas2.Rows.Add(irow)
                    detVentas2.Rows(Colum - 1)("Codigo") = madre
                End If
            Next m
        End If
    End Sub

    ''' <summary>
    ''' While editing, scrolling the grid sends focus to TxtMoneda3; otherwise focus goes to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As EventArgs)
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MostrarDataGrid()
        Dim row As DataRow
        Try

            ' Unbinding first forces a fresh bind on every call.
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim fila As Integer
                fila = detCobranza.Rows.Count - 1
                ' Selects the last instalment. Example: 5 rows give the cell at row 4, column 0.
                Dim ubicacion As New DataGridCell(fila, 0)
                DgCuotas.CurrentCell = ubicacion
            Else
                ' With no rows, the table styles are cleared and the grid stays unbound. Any
                ' exception in this method is caught and discarded.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch Ex As Exception
        Finally
        End Try
    End Sub
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The instalment grid is refreshed each time Panel1 becomes visible.
        If Panel1.Visible = True Then
            Call MostrarDataGrid()
        End If
    End Sub

    Public Sub CargarCliente()
        Dim buscar As New ClienteMostrador
        Dim mifuncion As New Funcion.Funcion
        ' Campo_clave_tablas is the shared result variable that the lookups here read, so it is
        ' reset before the dialog opens.
        Campo_clave_tablas = 0
        buscar.TextBox2.Text = TextBox2.Text
        buscar.TextBox4.Focus()
        buscar.ShowDialog()
        ' e is never assigned, so TextBox2_Validated receives Nothing as its event args.
        Dim e As System.EventArgs
        If buscar.DialogResult = DialogResult.OK Then
            Call TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()
        End If
        buscar.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Enter moves to TextBox9. A null character is marked handled.
        If keyascii = 13 Then
            TextBox9.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        ' Up arrow (38) goes to TextBox21, and Down arrow (40) goes to TextBox23.
        Select Case e.KeyCode
            Case 38
                TextBox21.Focus()
            Case 40
                TextBox23.Focus()
        End Select
    End Sub

    Private Sub CargarVencimiento()

        Dim vencimientoF As New frmVencimiento
        vencimientoF.TextBox19.Focus()
        vencimientoF.ShowDialog()
        ' Val returns 0 for non-numeric text, which would make the due date equal the TextBox5
        ' date.
        frecuencia = Val(vencimientoF.TextBox19.Text)
        vencimientoF.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        ' Example: a TextBox5 date plus frecuencia 30 gives the date 30 days later. CDate throws
        ' if TextBox5 does not hold a date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim verex As New existencias
        ' The product code is passed to the existencias dialog through its Tag.
        verex.Tag = codigo_producto
        verex.ShowDialog()
        verex.Dispose()
    End Function

    Private Sub ImprimirRemision()
        Dim informe As New frmMensaje
        informe.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        informe.ShowDialog()
        If informe.DialogResult = DialogResult.Yes Then
            ' The printer name is looked up only when none is cached in nomImpresora, and a name
            ' once found is reused on later calls.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last impresora value read is the one
                        ' kept.
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch Ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch Ex As Exception
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call Impremision(nomImpresora)
            End If
        End If
        informe.Dispose()
    End Sub

    Public Sub Impremision(ByVal nomImpresora As String)
        Dim infs As New Funcion.Sistema
        Dim objinf As New Informes
        Dim informe As New impRemision
        Dim str As String
        Dim lista As String
        str = infs.AppPath(False)

        Try
            ' Example: a path ending in "\Stock\bin" ends in "bin", so 4 characters are removed to
            ' give "...\Stock", and "\DsInforme.xsd" is appended. A path shorter than 3 characters
            ' makes Substring throw, and with no Catch the exception reaches the caller.
            lista = str.Substring(str.Length - 3, 3)
            If lista = "bin" Then
                str = str.Substring(0, str.Length - 4)
            End If
        Finally
        End Try
        str = str + "\DsInforme.xsd"

        ' Order matters here. MakeTableRemision creates a new, empty detRemision, and
        ' MakeDataSetRemision then fills it from detVentas.
        Call MakeTableRemision()
        Call MakeDataSetRemision()

        Dim detrem As New Remision
        ' The dialog gets the same DataTable object through Tag, so any change it makes to that
        ' table is what the report receives.
        detrem.Tag = detRemision
        detrem.ShowDialog()
        detrem.Dispose()

        informe.SetDataSource(objinf.ImpRemision(str, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        informe.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, not collated. A start and end page of 0 prints every page.
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
        informe.Dispose()

    End Sub

    ''' <summary>
    ''' Columns are added in the order Lin, Codigo, Descripcion, Cantidad, Eliminado, CodProducto.
    ''' Cantidad is a string column.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim myDataColumn3 As New DataColumn("Lin", GetType(Long))
        Dim myDataColumn1 As New DataColumn("Codigo", GetType(String))
        Dim myDataColumn6 As New DataColumn("CodProducto", GetType(Long))
        Dim myDataColumn4 As New DataColumn("Descripcion", GetType(String))
        Dim myDataColumn2 As New DataColumn("Cantidad", GetType(String))
        Dim myDataColumn5 As New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(myDataColumn3)
        detRemision.Columns.Add(myDataColumn1)
        detRemision.Columns.Add(myDataColumn4)
        detRemision.Columns.Add(myDataColumn2)
        detRemision.Columns.Add(myDataColumn5)
        detRemision.Columns.Add(myDataColumn6)
    End Sub

    ''' <summary>
    ''' Copies five fields from each detVentas row, including rows with Eliminado set. Lin counts
    ''' the rows already present, so after MakeTableRemision, 3 sale rows get Lin values 1, 2 and 3.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim Filas, i As Integer
        Filas = detVentas.Rows.Count

        For i = 1 To Filas
            Dim fila As Integer
            Dim irow As DataRow
            fila = detRemision.Rows.Count + 1
            irow = detRemision.NewRow
            irow.Item("Lin") = fila
            detRemision.Rows.Add(irow)

            detRemision.Rows(fila - 1).Item("Codigo") = detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(fila - 1).Item("Descripcion") = detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(fila - 1).Item("Cantidad") = detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(fila - 1).Item("Eliminado") = detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(fila - 1).Item("CodProducto") = detVentas.Rows(i - 1).Item("CodProducto")
        Next
    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Enter or Down arrow moves to textbox29, and Up arrow moves to TextBox18.
        If keyascii = 13 Then
            textbox29.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox18.Focus()
            Case 40
                textbox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only while editing in Grabar mode and when TxtMoneda27 has text. The code is uppercased
    ''' before lookup, and a positive key fills Label47 with the trimmed surname and name. An
    ''' unknown code leaves Label47 empty without any message, while empty text forces the user to
    ''' stay in the box.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                textbox29.Text = textbox29.Text.ToUpper
                Label47.Text = ""
                If textbox29.Text <> "" Then
                    textbox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", textbox29.Text, EmpCodigo)

                    If textbox29.Tag > 0 Then

                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", textbox29.Text, EmpCodigo)

                    End If
                Else
                    Call Mensaje("Debe cargar un Profesional asignado")
                    textbox29.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown

        ' Up arrow goes to TxtMoneda27, and Down arrow goes to TextBox18.
        Select Case e.KeyCode
            Case 38
                TxtMoneda27.Focus()
            Case 40
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is set to 0 and swallowed.
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox18.Focus()
            End If
            ' '*' opens the client search. Its key comes back through Campo_clave_tablas, and 0
            ' clears the Tag, text and label.
            If keyascii = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    textbox29.Tag = 0
                    textbox29.Text = ""
                    Label47.Text = ""
                Else
                    textbox29.Tag = Campo_clave_tablas
                    textbox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' For each sale line, the net price is the gross price minus porcen percent. When the line has
    ''' iva above 0 and TextBox11 is 1, tax is removed by dividing by (100+poriva)/100, and
    ''' porcenComision percent (from TxtMoneda27) is then subtracted. Example with canDecimales 0:
    ''' gross 1000, porcen 10 gives 900; poriva 10 gives 818.18, rounded to 818; commission 5 gives
    ''' 40.9, rounded to 41, so the net price is 777.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim I As Integer
        Dim valorDescuento, precioVentaDescuento, cantidad, precioProducto As Decimal
        Dim pro As Boolean

        ' Implicit conversion: empty or non-numeric text in TxtMoneda27 throws here.
        porcenComision = TxtMoneda27.Text

        If detVentas.Rows.Count() > 0 Then
            Dim porcenIva As Decimal
            Dim estado As Long
            Dim codigoProducto As Long
            pro = True
            For I = 0 To detVentas.Rows.Count - 1
                codigoProducto = detVentas.Rows.Item(I).Item("codproducto")
                estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codigoProducto, EmpCodigo)
                cantidad = detVentas.Rows.Item(I).Item("cantidad")
                precioProducto = detVentas.Rows.Item(I).Item("precioventabruto")
                valorDescuento = (precioProducto * porcen) / 100
                ' Math.Round rounds midpoints to even by default. Example: 2.5 becomes 2 with 0
                ' decimals.
                valorDescuento = Math.Round(valorDescuento, canDecimales)
                detVentas.Rows.Item(I).Item("precioventaneto") = detVentas.Rows.Item(I).Item("precioventabruto") - valorDescuento

                'aqui se saca el precio con descuento neto para luego aplicar el descuento de comision del servicio de profesinal
                precioVentaDescuento = detVentas.Rows.Item(I).Item("precioventaneto")

                If detVentas.Rows.Item(I).Item("iva") > 0 Then
                    ' TextBox11.Text is compared as a number, so non-numeric text throws.
                    If TextBox11.Text = 1 Then
                        precioVentaDescuento = detVentas.Rows.Item(I).Item("precioventaneto")
                        porcenIva = detVentas.Rows.Item(I).Item("poriva")
                        precioVentaDescuento = Math.Round((precioVentaDescuento / ((100 + porcenIva) / 100)), canDecimales)
                        detVentas.Rows.Item(I).Item("precioventaneto") = precioVentaDescuento
                    End If
                End If

                'usamos nuestra variable global para guardar el descuento de comision el cual los aplicaremos al precioventaneto
                valorDescuento = (precioVentaDescuento * porcenComision) / 100
                valorDescuento = Math.Round(valorDescuento, canDecimales)
                precioVentaDescuento = precioVentaDescuento - valorDescuento
                detVentas.Rows.Item(I).Item("precioventaneto") = precioVentaDescuento


            Next
        End If
    End Sub


    ''' <summary>
    ''' Handles both colour pickers. Refresh repaints the gradient, and the names are stored for
    ''' Ventas_Closing. A colour built from ARGB values has a hex-style name, not a colour name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub confirmarImpresiondescuento()
        Dim informe2 As New frmMensajeImprimeDesc
        ' sino is cleared first, so closing the dialog without typing leaves it empty. Callers
        ' read the trimmed, uppercased answer from sino.
        sino = ""
        informe2.TextBox19.Focus()
        informe2.ShowDialog()
        sino = informe2.TextBox19.Text.Trim.ToUpper
        informe2.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same sino pattern as confirmarImpresiondescuento, with insufficient-stock wording.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim confirmar As New frmMensajeSiNo
        sino = ""
        confirmar.TextBox19.Focus()
        confirmar.Text = "ADVERTENCIA"
        confirmar.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        confirmar.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        confirmar.ShowDialog()
        sino = confirmar.TextBox19.Text.Trim.ToUpper
        confirmar.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same sino pattern, with an orange header and the bonus-product question.
    ''' </summary>
    Private Sub bonificacion()
        Dim confirmar As New frmMensajeSiNo
        confirmar.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        confirmar.TextBox19.Focus()
        confirmar.Text = "ADVERTENCIA "
        confirmar.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        confirmar.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        confirmar.ShowDialog()
        sino = confirmar.TextBox19.Text.Trim.ToUpper
        confirmar.Dispose()
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Enter moves to TextBox7. '*' searches routes, and only a non-zero key fills Tag, text
        ' and Label36 from the shared Campo_ variables; a 0 result leaves the fields unchanged.
        If keyascii = 13 Then
            TextBox7.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        ' Unlike the branch box, empty text is still looked up here and produces the "does not
        ' exist" message. On success the key is also copied to listaprecio.
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
            Else
                Dim DescacheRap As String
                DescacheRap = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = DescacheRap
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox23.Focus()
        End If
        ' The '*' search opens only when the box is editable. A 0 result clears the Tag and text.
        If keyascii = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        ' Empty text becomes 0. Val reads leading digits only, so "12/5" is checked as 12, and
        ' values outside 0 to 100 keep focus in the box.
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown

        ' Up arrow goes to TextBox9, Down arrow to TxtMoneda4, and Left arrow (37) to TxtMoneda3.
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda4.Focus()
            Case 37
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)
        ' Accepts digits, '/', backspace, Enter and '*'. Only Enter has an action, moving focus to
        ' TxtMoneda30.
        Dim keyAcept As Object = "0123456789/" + Chr(8) + Chr(13) + Chr(42)
        If InStr(keyAcept, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else

            If keyascii = 13 Then
                TxtMoneda30.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub

    Private Sub Label30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub
End Class
End Namespace
