' Code-behind for the sales form: on close it saves layout settings, releases the terminal and
' clears pending authorisations, and elsewhere it validates entry fields, recomputes net line
' prices and prints a remission note. The sale lines in detVentas are the common data:
' RecargarCantidadMadre groups their codes, descuentaPrecioNeto rewrites their net prices, and
' MakeTableRemision followed by MakeDataSetRemision copy them into detRemision for Impremision.
' Modal dialogs return their answers through shared fields: sino holds typed confirmations and
' Campo_clave_tablas holds lookup keys. Field handlers chain focus with Enter and the arrow keys,
' and pressing '*' opens a table lookup.
Imports Funcion.Cadenas
Imports Funcion.Fecha
Imports vb = Microsoft.VisualBasic
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml

Namespace Stock
Partial Public Class VentasLX
    Inherits Form

    ''' <summary>
    ''' Runs in order: window state and colours are written to ElriVo.xml beside the executing
    ''' assembly, then the terminal is deactivated, then authorisations are cleared. If Load or Save
    ''' throws, the later steps do not run, since nothing here catches.
    ''' </summary>
    Private Sub Ventas_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The settings file is looked for in the folder of the running assembly, not in the
        ' current working directory.
        Dim Archivo As Assembly = Assembly.GetExecutingAssembly
        Dim path As String = Archivo.Location
        Dim file As String = path
        file = System.IO.Path.GetDirectoryName(path)
        Dim fi = New System.IO.FileInfo(file + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fi.FullName)

        ' Only existing "add" entries under configuration/Usuario are updated; a key missing from
        ' the file is never created, so its setting is simply not stored. Each entry needs both
        ' key and value attributes.
        For Each xNode As XmlNode In xmlDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    ' Any state other than maximised, including minimised, is saved as "0".
                    If WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color1 and Color2 are the colour names that ColorChanged records.
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(fi.FullName)

        '*******desactivando MaquinaPosPc************
        If Not sentdetpc.ModificarActivoDetpc(EmpCodigo,
                                                SucCodigo,
                                                IpMaquina,
                                                0,
                                                UsuCodigo,
                                                0) Then
            ' A failed deactivation only shows a message; the form still closes and the
            ' authorisation step still runs.
            Call Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        Dim retorno As Boolean
        ' Authorisations are cleared only when an expiry or limit authorisation was flagged with 1
        ' during this session.
        If autorizavenci = 1 Or autorizalimi = 1 Then

            ' The branch here comes from txtNumSucursal.Tag, whereas the deactivation above uses
            ' SucCodigo.
            retorno = sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo)

            If retorno = False Then
                Call Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list of the distinct code prefixes in detVentas, kept in
    ''' first-seen order. For example, codes whose Extrae(…, 1, 6) parts are A, A, B give two rows,
    ''' A and B.
    ''' </summary>
    Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        ' With no sale lines, detVentas2 is not recreated and keeps its previous contents.
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim Codigo As DataColumn
            Codigo = New DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(Codigo)
            For m = 1 To detVentas.Rows.Count
                ' ban flags whether the prefix already exists; it must be reset for every sale
                ' line.
                ban = 0
                madre = Global.Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' This is a linear search through the prefixes gathered so far, so the work grows
                ' with the square of the line count.
                For g = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(g - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim tempcant2 As Integer
                    Dim dradd2 As DataRow
                    ' The new row is added first and then filled through its index, which is the
                    ' last position in the table.
                    tempcant2 = detVentas2.Rows.Count + 1
                    dradd2 = detVentas2.NewRow
                    detVentas2.Rows.Add(dradd2)
                    detVentas2.Rows(tempcant2 - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' While the detail grid scrolls, focus moves off the grid: to TxtMoneda3 when a sale can be
    ''' saved, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the instalment grid to the detCobranza table of myDataSet2 and selects the last row.
    ''' Any exception is swallowed, so a binding failure leaves the grid unbound without a message.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Me.DgCuotas.DataSource = Nothing

            If detCobranza.Rows.Count <> 0 Then

                Me.DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")

                ' With three instalments, the selected cell is row 2, column 0.
                Dim intUltima As Integer = Me.detCobranza.Rows.Count - 1
                Dim currentCell As New DataGridCell(intUltima, 0)
                Me.DgCuotas.CurrentCell = currentCell

            Else

                ' Clearing the table styles stops an empty grid from showing column layouts left
                ' over from the last binding.
                Me.DgCuotas.TableStyles.Clear()

                Me.DgCuotas.DataSource = Nothing

            End If

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The instalment grid is rebound each time the panel appears, so it reflects detCobranza as it
    ''' is at that moment.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(sender As Object, e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the ClienteMostrador dialog seeded with the current client text and key. On OK it
    ''' copies the chosen text back and runs the normal validation; on any other result it clears
    ''' the field and returns focus to it.
    ''' </summary>
    Public Sub CargarCliente()
        Dim Busca As New ClienteMostrador
        Dim sentFuncion As New Funcion.Funcion

        ' The shared lookup key is reset before the dialog opens.
        Campo_clave_tablas = 0

        Busca.TextBox2.Text = TextBox2.Text
        Busca.TextBox2.Tag = TextBox2.Tag
        Busca.TextBox4.Focus()
        Busca.ShowDialog()
        If Busca.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Clearing the field first makes the text change even when the dialog returns the same
            ' value.
            TextBox2.Text = ""
            TextBox2.Text = Busca.TextBox2.Text
            ' The validation handler is called directly with Nothing as its event arguments.
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Text = ""
            TextBox2.Focus()
        End If
        Busca.Dispose()

    End Sub


    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        ' Enter moves focus on; a null character is swallowed.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TextBox9.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox21.Focus()
            Case Keys.Down
                Me.TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads a frequency in days from the dialog and sets the first due date that many days after
    ''' the date in TextBox5. For example, 30 gives a date 30 days later. Val gives 0 for empty or
    ''' non-numeric text, which makes the due date equal to TextBox5. It also resets the instalment
    ''' count and its spinner to 0.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frm As New frmVencimiento
        frm.TextBox19.Focus()
        Call frm.ShowDialog()
        frecuencia = Val(frm.TextBox19.Text)
        frm.Dispose()

        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        ' CDate throws when TextBox5 does not hold a date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim retorno
        Dim x As New existencias
        Dim stockActual As Decimal
        Dim comprometido As Decimal

        ' The product code reaches the stock dialog only through its Tag.
        x.Tag = codigo_producto
        Call x.ShowDialog()
        x.Dispose()

        Return retorno
    End Function

    ''' <summary>
    ''' Asks whether to print the remission note. The printer name is cached in nomImpresora and
    ''' looked up from the terminal record only while it is empty.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim Vender As New frmMensaje
        Vender.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"

        Call Vender.ShowDialog()

        If Vender.DialogResult = System.Windows.Forms.DialogResult.Yes Then

            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If the reader returns several rows, the printer of the last row read is
                        ' used.
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        ' The reader is closed even when reading fails. All lookup errors are
                        ' swallowed, which leaves the name empty and leads to the message below.
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If

            If nomImpresora = "" Then
                Call Mensaje("No ha seleccionado una impresora")
            Else
                Call Impremision(nomImpresora)
            End If

        End If

        Vender.Dispose()

    End Sub
    ''' <summary>
    ''' Builds the remission table from the sale lines and lets the Remision dialog work with it. It
    ''' then prints one copy of the report to the named printer.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim carpeta As String

        Dim MyFunction As New Funcion.Sistema
        Dim MyInforme As SentInformes.Informes

        MyInforme = New SentInformes.Informes
        Dim reporte As impRemision
        reporte = New impRemision

        carpeta = MyFunction.AppPath(False)
        Dim Pedido As Remision
        Try

            Dim ultimos3 As String
            ' When the application folder ends in "bin", four characters ("\bin") are removed so
            ' the schema is read from the parent folder; for example …\App\bin becomes …\App. A
            ' path shorter than three characters makes Substring throw, and the Try has no Catch,
            ' so that exception propagates.
            ultimos3 = carpeta.Substring(carpeta.Length - 3, 3)
            If ultimos3 = "bin" Then
                carpeta = carpeta.Substring(0, carpeta.Length - 4)
            End If

        Finally
        End Try

        carpeta = carpeta + "\DsBalance.xsd"

        ' The table must be created before it is filled. Because it is rebuilt on every print,
        ' rows from an earlier remission never carry over.
        Call MakeTableRemision()
        Call MakeDataSetRemision()
        Pedido = New Remision
        ' The dialog receives the same DataTable object that is later sent to the report, so any
        ' change it makes to the rows is what gets printed.
        Pedido.Tag = detRemision
        Pedido.ShowDialog()
        Pedido.Dispose()
        Try
            reporte.SetDataSource(MyInforme.ImpRemision(carpeta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))

            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; a start and end page of 0 mean all pages.
            reporte.PrintToPrinter(1, False, 0, 0)
        Finally
            ' The report is closed and disposed even when printing throws.
            reporte.Close()
            reporte.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Quantity is stored as text, and CodProducto is added as the last column, after Eliminado.
    ''' </summary>
    Private Sub MakeTableRemision()
        Dim Lin As DataColumn
        Dim Codigo As DataColumn
        Dim CodProducto As DataColumn
        Dim Descripcion As DataColumn
        Dim Cantidad As DataColumn
        Dim Eliminado As DataColumn

        detRemision = New DataTable("detRemision")

        Lin = New DataColumn("Lin", GetType(System.Int64))
        Codigo = New DataColumn("Codigo", GetType(System.String))
        CodProducto = New DataColumn("CodProducto", GetType(System.Int64))
        Descripcion = New DataColumn("Descripcion", GetType(System.String))
        Cantidad = New DataColumn("Cantidad", GetType(System.String))
        Eliminado = New DataColumn("Eliminado", GetType(System.Int16))

        detRemision.Columns.Add(Lin)
        detRemision.Columns.Add(Codigo)
        detRemision.Columns.Add(Descripcion)
        detRemision.Columns.Add(Cantidad)
        detRemision.Columns.Add(Eliminado)
        detRemision.Columns.Add(CodProducto)

    End Sub

    ''' <summary>
    ''' Appends one remission row for each sale line, with Lin numbered from 1 in order. For
    ''' example, three sale lines give Lin values 1, 2 and 3. Lines marked as deleted are copied
    ''' too, with their Eliminado flag.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim dr As DataRow
        Dim canreg As Integer


        Dim i As Integer

        For i = 1 To detVentas.Rows.Count
            canreg = detRemision.Rows.Count + 1
            dr = detRemision.NewRow()
            dr("Lin") = canreg
            ' The row is added before it is filled, so its fields are set through the index canreg
            ' - 1.
            detRemision.Rows.Add(dr)

            detRemision.Rows(canreg - 1).Item("Codigo") = detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(canreg - 1).Item("Descripcion") = detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(canreg - 1).Item("Cantidad") = detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(canreg - 1).Item("Eliminado") = detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(canreg - 1).Item("CodProducto") = detVentas.Rows(i - 1).Item("CodProducto")
        Next

    End Sub


    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TextBox29.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub


    Private Sub textbox29_TextChanged(sender As Object, e As EventArgs) Handles TextBox29.TextChanged
    End Sub

    ''' <summary>
    ''' Runs only while the form is in save mode with the "&amp;Grabar" caption and a commission is
    ''' entered. It resolves the typed client number into a key and a name. An unknown number leaves
    ''' the key at 0 and the label empty, with no message; only an empty field is refused.
    ''' </summary>
    Private Sub textbox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    ' The key is looked up by client number within the current company.
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo, "")
                    If TextBox29.Tag > 0 Then

                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)

                    End If
                Else
                    Call Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If

        End If

    End Sub

    Private Sub textbox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub

    Private Sub textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Characters missing from StringCadena are turned into 0 and discarded at the end of the
        ' method.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            If tecla = Keys.Enter Then Me.TextBox18.Focus()

            ' '*' opens the client lookup. A key of 0 means nothing was picked and clears the
            ' field; otherwise the number and the full name are read back for the chosen key. The
            ' '*' itself is never typed into the field.
            If tecla = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Recomputes the net price of every sale line in three steps: subtract the porcen discount
    ''' from the gross price, remove VAT when prices include it (TextBox11 = 1 and the line has
    ''' VAT), then subtract the commission percentage from TxtMoneda27. Each step is rounded to
    ''' canDecimales. Example: gross 110 with porcen 0, VAT rate 10 and commission 5 gives 110, then
    ''' 100, then 95.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim puntero As Integer
        Dim codproducto As Long
        Dim estadoproducto As Long
        Dim precio As Decimal
        Dim porcene As Decimal
        Dim bruto As Decimal
        Dim neto As Decimal
        Dim precioivaincluido As Boolean
        Dim PorcentajeIva As Decimal
        Dim cantidadpro As Decimal
        porcenComision = TxtMoneda27.Text
        If detVentas.Rows.Count > 0 Then
            precioivaincluido = True
            For puntero = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(puntero).Item("codproducto")
                estadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, "")

                cantidadpro = detVentas.Rows(puntero).Item("cantidad")
                bruto = detVentas.Rows(puntero).Item("precioventabruto")
                ' porcen is a form-level percentage that this method does not set.
                porcene = bruto * porcen / 100
                porcene = Math.Round(porcene, canDecimales)
                detVentas.Rows(puntero).Item("precioventaneto") = detVentas.Rows(puntero).Item("precioventabruto") - porcene
                neto = detVentas.Rows(puntero).Item("precioventaneto")

                If detVentas.Rows(puntero).Item("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        neto = detVentas.Rows(puntero).Item("precioventaneto")
                        PorcentajeIva = detVentas.Rows(puntero).Item("poriva")
                        ' Dividing by (100 + rate) / 100 removes VAT that is already included: 110
                        ' / 1.10 = 100.
                        neto = neto / ((100 + PorcentajeIva) / 100)
                        neto = Math.Round(neto, canDecimales)
                        detVentas.Rows(puntero).Item("precioventaneto") = neto
                    End If
                End If
                ' Without VAT removal, neto still holds the discounted price set just above.
                porcene = neto * porcenComision / 100

                porcene = Math.Round(porcene, canDecimales)
                neto = neto - porcene

                detVentas.Rows(puntero).Item("precioventaneto") = neto
            Next
        End If

    End Sub

    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        ' Color.Name gives a known colour name, or a hex ARGB string for a custom colour; the
        ' close handler writes these values to the settings file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub confirmarImpresiondescuento()
        Dim j As New frmMensajeImprimeDesc
        ' sino is reset before the dialog so that callers read only the answer typed this time,
        ' trimmed and uppercased.
        sino = ""
        j.TextBox19.Focus()
        Call j.ShowDialog()
        sino = j.TextBox19.Text.Trim.ToUpper
        j.Dispose()
    End Sub

    Private Sub confirmarVentaMercaderiaSinStock()
        Dim j As New frmMensajeSiNo
        sino = ""
        j.TextBox19.Focus()
        j.Text = "ADVERTENCIA"
        j.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        j.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        Call j.ShowDialog()
        sino = j.TextBox19.Text.Trim.ToUpper
        j.Dispose()
    End Sub

    Private Sub bonificacion()
        Dim j As New frmMensajeSiNo
        ' This confirmation is tinted orange so it stands apart from the stock warning, which uses
        ' the same dialog.
        j.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""
        j.TextBox19.Focus()
        j.Text = "ADVERTENCIA "
        j.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        j.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "

        Call j.ShowDialog()
        sino = j.TextBox19.Text.Trim.ToUpper
        j.Dispose()
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox7.Focus()

        ' '*' opens the route lookup. When nothing is picked, the field keeps its current values
        ' instead of being cleared.
        If tecla = 42 Then
            Call Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' A price-list number is checked against TIPOLISTA for the company. An unknown number warns
    ''' and refocuses; a valid one shows its description and becomes the current listaprecio.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo, "")
            If TextBox21.Tag = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
            Else
                Dim texLista As String
                texLista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = texLista
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox23.Focus()

        ' The lookup is open only while the field is editable, so a read-only price list cannot be
        ' changed through '*'.
        If tecla = 42 And Me.TextBox21.ReadOnly = False Then
            Call buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub


    ''' <summary>
    ''' Checks a line discount in stages. It checks the range, then line and promotion limits, then
    ''' the payment form, then delivery. The range and limit messages only refocus the field, so
    ''' later checks still run, while the payment and delivery checks reset the discount to 0.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(sender As Object, e As EventArgs) Handles TxtMoneda29.Validated
        If DirectCast(TxtMoneda29, TextBox).Text = "" Then DirectCast(TxtMoneda29, TextBox).Text = 0

        If Val(DirectCast(TxtMoneda29, TextBox).Text) > 100 Or Val(DirectCast(TxtMoneda29, TextBox).Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            DirectCast(TxtMoneda29, TextBox).Focus()
        End If
        ' Without a promotion, a product line with no discount of its own allows up to 2 freely.
        ' Above 2 and below 5 needs an authorising user, and 5 or more is refused. For example, 2
        ' passes, 4.5 asks for authorisation and 5 is rejected.
        If promo = 0 Then

            Dim codLinea As Long
            codLinea = funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo, "")
            Dim pordes As String
            pordes = funcion.Descripcion_Tabla("PORCENTAJEDESCUENTO", "LINEA", "CODLINEA", codLinea, EmpCodigo)

            If TxtMoneda29.ReadOnly = False Then
                If pordes = 0 Then

                    If Val(DirectCast(TxtMoneda29, TextBox).Text) > 2 Then

                        If Val(DirectCast(TxtMoneda29, TextBox).Text) < 5 Then
                            Using negacionrec As New AccesoAutorizado
                            Call negacionrec.ShowDialog()
                            ' The authorisation dialog signals success through its Tag.
                            ' Entrar_OpciondeMenu returning 0 means the authorising user lacks the
                            ' AUTORIZAR option. Both refusals leave the method at once, which
                            ' skips the payment and delivery checks.
                            If negacionrec.Tag = True Then
                                ModuloCodigo = "AUTORIZAR"

                                If sentFuncion.Entrar_OpciondeMenu(negacionrec.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                                    MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                                    DirectCast(TxtMoneda29, TextBox).Focus()
                                    Exit Sub
                                End If
                            Else
                                DirectCast(TxtMoneda29, TextBox).Focus()
                                Exit Sub
                            End If
                            End Using
                        Else
                            Call Mensaje("El porcentaje de descuento no puede superar el 4%")
                            DirectCast(TxtMoneda29, TextBox).Focus()
                        End If

                    End If
                End If
            End If


            Dim m As Integer
            Dim primeraPromo As Integer
            primeraPromo = 0
            ' Marks whether the barcode already appears in the order, so line code 140 unlocks
            ' TxtMoneda4 only on its first entry.
            For m = 0 To detallePedido.Rows.Count - 1
                'buscar si ya esta entrado en el detalle
                If detallePedido.Rows(m).Item("CODIGOBARRA") = TextBox9.Text Then
                    primeraPromo = 1
                End If
            Next
            codLinea = funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            If codLinea = 140 And primeraPromo = 0 Then

                TxtMoneda4.ReadOnly = False
            End If
        Else
            ' For a promotional product, the discount may not exceed porcentajeDescuentopromo.
            If porcentajeDescuentopromo < DirectCast(TxtMoneda29, TextBox).Text Then
                Call Mensaje("Este producto esta en promocion no puede superar el porcentaje estipulado")
                DirectCast(TxtMoneda29, TextBox).Focus()
            End If
        End If

        ' A positive discount is allowed only with the payment codes CHE, EFE or ECHE; any other
        ' code resets it to 0. With no payment code entered, the user is sent to enter one unless
        ' TextBox13 is "1".
        If Me.TextBox28.Text <> "" Then
            If CDbl(DirectCast(TxtMoneda29, TextBox).Text) > 0 Then
                If Me.TextBox28.Text <> "CHE" Then
                    If Me.TextBox28.Text <> "EFE" Then
                        If Me.TextBox28.Text <> "ECHE" Then
                            MsgBox("No puede conceder descuento con esta forma de pago", MsgBoxStyle.Information, "Forma de Pago")
                            DirectCast(TxtMoneda29, TextBox).Text = 0
                            DirectCast(TxtMoneda29, TextBox).Focus()
                        End If
                    End If
                End If
            End If
        Else
            If TextBox13.Text <> "1" Then
                MsgBox("Debe ingresar la forma de pago para poder otorgar descuento", MsgBoxStyle.Information, "Forma de Pago")
                Me.TextBox28.Focus()
            End If
        End If

        ' Any route other than "001" cancels a positive discount.
        If Me.TextBox20.Text <> "001" Then
            If CDbl(DirectCast(TxtMoneda29, TextBox).Text) > 0 Then
                MsgBox("No puede conceder descuento si la factura es enviada", MsgBoxStyle.Information, "Delivery")
                DirectCast(TxtMoneda29, TextBox).Text = 0
                DirectCast(TxtMoneda29, TextBox).Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus

        ' MoverLinea is called with True on entry and with False on exit.
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        Call MoverLinea(sender, False)
    End Sub


    ''' <summary>
    ''' Up, Down and Left move focus to the neighbouring fields in the sale line entry.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
            Case Keys.Left
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

End Class

End Namespace
