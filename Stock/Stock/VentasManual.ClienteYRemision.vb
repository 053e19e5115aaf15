' Handles the customer, branch, price-list and remission parts of a manual sale form. It computes
' the customer's available credit and earliest due date, and looks up codes typed by number. Arrow
' and Enter keys move focus between fields. The window state and gradient colours are loaded from
' and saved back to an XML file beside the assembly. A remission note is built from the sale lines
' and printed, and list and commission discounts are applied to net prices. The methods share
' form-level state: the detVentas table, the reader dr, the lookup results left in
' Campo_clave_tablas and its sibling fields, and the dialog answer in sino. Configuraciones reads
' the settings that Ventas_Closing later writes back, and MakeTableRemision must run before
' MakeDataSetRemision.
Imports System.IO
Imports System.Xml
Imports Funcion
Imports BD.Datos
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SentInformes.Informes
Imports Reportes
Imports SentRangoComprobanteDetalle
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds up the customer's balance and cheque totals over every row that SaldoCliente returns.
    ''' It then derives the earliest pending due date into minimafecha and shows the remaining
    ''' credit and cheque amounts.
    ''' </summary>
    Private Sub saldocliente()

        totalsaldo = 0
        totalcheques = 0

        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)

        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer

        ' Saldo and cheques accumulate across rows, but the due dates and counts are simply
        ' overwritten, so only the values from the last row read survive the loop.
        While dr.Read
            totalsaldo = totalsaldo + dr("saldocliente")
            totalcheques = totalcheques + dr("saldocheque")
            vencimientofactura = dr("vencimientofactura")
            vencimientopagare = dr("vencimientopagare")
            cuentafactura = dr("cuentafactura")
            cuentapagare = dr("cuentapagare")

        End While
        dr.Close()
        ' minimafecha is not cleared in this method, so when cuentapagare is 0 the comparison
        ' below runs against whatever value the field already held.
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If

        ' The earlier of the two due dates wins: if the pagare is due after the invoice,
        ' minimafecha becomes the invoice date. With no pagare date available, the invoice date is
        ' taken as is.
        If cuentafactura > 0 Then

            If minimafecha <> "" Then
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If

            Else
                minimafecha = vencimientofactura
            End If

        End If

        ' Bindings are cleared first so that a data binding cannot overwrite the computed text.
        TxtMoneda25.DataBindings.Clear()
        ' Available credit is the limit minus the summed balance, e.g. a limit of 1000 and a
        ' balance of 350 shows 650.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress

        ' Keys outside the allowed set become 0 and are swallowed at the end of the method. Enter
        ' moves on, and '*' (42) opens a branch search, but only while the box is editable.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim sKeyChr As Object
        sKeyChr = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(sKeyChr, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()

            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                ' Buscar_Tabla_Ultimo reports the chosen row through Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas. A key of 0 means nothing was
                ' chosen, so the box is left unchanged.
                Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = Campo_numero_tablas
                    lblDescripSuc.Text = Campo_descripcion_tablas
                End If
                ' Marking the key handled keeps the '*' out of the text.
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        ' Up and Down move through the form's field order, complementing Enter in KeyPress.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' Lookups only run while saving is possible. Validar_Tabla returns the branch key for the
        ' typed number, or 0 when it does not exist, in which case focus is kept on the box.
        If cmdGrabar.Enabled = True Then
            If txtNumSucursal.Text.Length <> 0 Then
                lblDescripSuc.Text = ""
                txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
                If txtNumSucursal.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    txtNumSucursal.Focus()
                Else

                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

                    'Obtener la Sucursal Madre, a quien pertenece 
                    codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)

                    ' Convertir el codigo de la sucursal madre a un numero interno ( identificador ) de la sucursal
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)

                    ' A branch with no parent resolves to 0 here, so its own number is used
                    ' instead. numSucursalPertenece therefore always ends up holding a branch
                    ' number.
                    If numSucursalPertenece = 0 Then
                        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
                    End If

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the saved maximized state and the two gradient colours to the form.
    ''' </summary>
    Public Sub Configuraciones()
        Dim dllAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyFile As String = dllAssembly.Location
        Dim ruta As String = assemblyFile
        ruta = System.IO.Path.GetDirectoryName(assemblyFile)

        Dim existe As FileInfo
        existe = New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(existe.FullName)
        ' XmlDocument.Load throws if ElriVo.xml is not next to the assembly. Only "add" nodes
        ' under configuration/Usuario are read.
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            ' A "Ventas" value of "1" maximizes the form, and any other value gives the normal
            ' state. The colours are read as named colours via Color.FromName.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and the colours kept by ColorChanged back into the existing "add"
    ''' nodes. Keys missing from the file are not created. The event never sets Cancel, so the form
    ''' closes even when the database calls below report errors.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim dllAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyFile As String = dllAssembly.Location
        Dim ruta As String = assemblyFile
        ruta = System.IO.Path.GetDirectoryName(assemblyFile)

        Dim existe As FileInfo
        existe = New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(existe.FullName)
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The XML is saved before the database work, so the settings persist even if deactivating
        ' the machine fails.
        xmlDoc.Save(existe.FullName)

        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        ' Authorizations are cleared only when an expiry or limit authorization was in use, keyed
        ' by machine, company, branch and user.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list of distinct values. Each value comes from a sale
    ''' line's Codigo passed through Funcion.Cadenas.Extrae with 1 and 6. Nothing is built when
    ''' detVentas is empty.
    ''' </summary>
    Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim col2 As New DataColumn("Codigo", GetType(String))

            detVentas2.Columns.Add(col2)

            Dim i As Integer

            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' The linear search flags a value already present, so each distinct value is added
                ' once. The cost grows with the square of the line count.
                For i = 1 To detVentas2.Rows.Count
                    madretabla = (detVentas2.Rows(i - 1).Item("Codigo"))
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim newRow2 As DataRow
                    Dim j As Integer
                    ' j - 1 is the index of the row just added, so Codigo is written into the new
                    ' last row.
                    j = detVentas2.Rows.Count + 1
                    newRow2 = detVentas2.NewRow
                    detVentas2.Rows.Add(newRow2)
                    detVentas2.Rows(j - 1).Item("Codigo") = madre

                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus off it, to the amount box while saving is possible,
    ''' otherwise to the New button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and selects its last row, or unbinds
    ''' and clears the styles when detCobranza has no rows. Exceptions are caught here, and the
    ''' cursor is reset either way.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try

            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then

                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim poscelda As Integer
                poscelda = detCobranza.Rows.Count - 1
                ' DataGridCell takes row and column, so with three instalments the current cell
                ' becomes (2, 0).
                Dim mm As DataGridCell = New DataGridCell(poscelda, 0)
                DgCuotas.CurrentCell = mm
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
            Dim m As String
            m = ex.Message
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' The instalment grid is rebound each time the panel becomes visible, so it reflects
    ''' detCobranza at that moment.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer dialog seeded with the typed number and the collector code.
    ''' Campo_clave_tablas is zeroed first so that a stale key from an earlier search is not read.
    ''' On OK the customer validation is rerun, with e passed as Nothing.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frm As New ClienteMostrador2
        Dim ft As New Funcion.Funcion
        Campo_clave_tablas = 0
        frm.TextBox2.Text = TextBox2.Text

        frm.TextBox7.Tag = CodCobrador
        frm.ShowDialog()
        Dim e As System.EventArgs
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()
        End If
        frm.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        ' Only Enter is acted on. KeyAscii is 0 just for a null character, so normal typing passes
        ' through.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Reads the day interval from the dialog with Val, so non-numeric text gives 0. It resets the
    ''' instalment count to 0 and sets the due date to the sale date plus that many days, e.g. 30
    ''' gives 30 days after TextBox5. CDate throws if TextBox5 does not hold a date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim Frm As New frmVencimiento

        Frm.TextBox19.Focus()

        Frm.ShowDialog()
        frecuencia = Val(Frm.TextBox19.Text)
        Frm.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas

        Me.TextBox22.Text = CDate(Me.TextBox5.Text).AddDays(frecuencia)

    End Sub
    ''' <summary>
    ''' Shows the stock dialog for the product passed in through its Tag. No value is assigned, so
    ''' the function returns Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long) As Object
        Dim m As New existencias
        m.Tag = codigo_producto
        m.ShowDialog()
        m.Dispose()
    End Function
    ''' <summary>
    ''' Asks whether to print the remission. When no printer name is cached, it reads one from the
    ''' machine's detpc record. If several rows come back, the last one wins, and any read error is
    ''' ignored. The name is kept in nomImpresora, so later prints skip the lookup.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim [rem] As New frmMensaje
        [rem].lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        [rem].ShowDialog()
        If [rem].DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If

        [rem].Dispose()

    End Sub
    ''' <summary>
    ''' Locates the report schema and builds detRemision from the sale lines. It shows the Remision
    ''' form with that table in its Tag, then prints one copy of the report on the given printer.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim oApp As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim imp As New impRemision
        Dim reportPath As String = oApp.AppPath(False)
        Try
            ' When the application path ends in "bin", four characters are removed, dropping the
            ' separator and "bin" so the schema is looked up in the parent folder. A path shorter
            ' than three characters makes Substring throw, and the Finally block does not catch
            ' it.
            Dim bin As String = reportPath.Substring(reportPath.Length - 3, 3)
            If bin = "bin" Then
                reportPath = reportPath.Substring(0, reportPath.Length - 4)
            End If
        Finally
        End Try

        reportPath = reportPath & "\DsBalance.xsd"
        MakeTableRemision()
        MakeDataSetRemision()
        Dim f2 As New Remision()
        f2.Tag = detRemision
        f2.ShowDialog()
        f2.Dispose()
        imp.SetDataSource(inf.ImpRemision(reportPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        imp.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated; a start and end page of 0 prints every page.
        imp.PrintToPrinter(1, False, 0, 0)
        imp.Close()
        imp.Dispose()

    End Sub
    ''' <summary>
    ''' Creates the empty remission table. The columns are added in the order Lin, Codigo,
    ''' Descripcion, Cantidad, Eliminado, CodProducto, and Cantidad is stored as text.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim col1 As New DataColumn("Lin", GetType(Long))
        Dim col2 As New DataColumn("Codigo", GetType(String))
        Dim col6 As New DataColumn("CodProducto", GetType(Long))
        Dim col3 As New DataColumn("Descripcion", GetType(String))
        Dim col4 As New DataColumn("Cantidad", GetType(String))
        Dim col5 As New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(col1)
        detRemision.Columns.Add(col2)
        detRemision.Columns.Add(col3)
        detRemision.Columns.Add(col4)
        detRemision.Columns.Add(col5)
        detRemision.Columns.Add(col6)
    End Sub
    ''' <summary>
    ''' Copies each sale line into detRemision, including its Eliminado flag, numbering Lin from 1.
    ''' It relies on a freshly made table; on a table that already has rows, the numbering would
    ''' continue from them.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim newRow As DataRow
        Dim j, i As Integer
        For j = 1 To detVentas.Rows.Count
            'Linea
            i = detRemision.Rows.Count + 1
            newRow = detRemision.NewRow
            newRow("Lin") = i
            ' The row is added before its fields are filled, so index i - 1 refers to it.
            detRemision.Rows.Add(newRow)
            detRemision.Rows(i - 1)("Codigo") = detVentas.Rows(j - 1)("Codigo")
            detRemision.Rows(i - 1)("Descripcion") = detVentas.Rows(j - 1)("Descripcion")
            detRemision.Rows(i - 1)("Cantidad") = detVentas.Rows(j - 1)("Cantidad")
            detRemision.Rows(i - 1)("Eliminado") = detVentas.Rows(j - 1)("Eliminado")
            detRemision.Rows(i - 1)("CodProducto") = detVentas.Rows(j - 1)("CodProducto")

        Next
    End Sub
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        ' Enter moves from the commission amount to the professional code.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox29.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            ' The professional is checked only in save mode and only once a commission amount
            ' exists. An unknown number just leaves the name label empty, while an empty code
            ' forces re-entry.
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then

                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Characters outside Principal.StringCadena are swallowed. '*' opens a customer search,
        ' and choosing nothing clears the code, key and name.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 Then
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
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Recomputes every line's net price in three steps. First it subtracts the list discount,
    ''' round(bruto × porcen / 100). Then, for taxed lines when TextBox11 is 1, it removes IVA.
    ''' Finally it subtracts the commission percentage from TxtMoneda27. For example, bruto 110,
    ''' porcen 0, poriva 10, commission 5 and 0 decimals gives 110, then 110 / 1.1 = 100, then 95.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        porcenComision = TxtMoneda27.Text
        Dim cantlista As Decimal
        Dim desclista As Decimal
        Dim precioneto As Decimal
        Dim precionetoinicial As Decimal
        Dim precioventa As Decimal
        Dim iva As Decimal 'iva del producto
        Dim i As Integer 'filas
        Dim idproducto As Long
        Dim estadoproducto As Long
        Dim cantidad As Decimal 'cantidad del producto
        Dim cont As Boolean
        cont = True

        If detVentas.Rows.Count > 0 Then
            For i = 0 To detVentas.Rows.Count - 1
                idproducto = detVentas.Rows(i).Item("codproducto")
                estadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CType(idproducto, String), EmpCodigo)
                cantidad = detVentas.Rows(i).Item("cantidad")
                precioventa = detVentas.Rows(i).Item("precioventabruto")
                desclista = (precioventa * porcen) / 100

                ' Each step is rounded to canDecimales, so the final net price can differ from a
                ' single unrounded calculation.
                desclista = System.Math.Round(desclista, canDecimales)
                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - desclista
                precioneto = detVentas.Rows(i).Item("precioventaneto")
                If detVentas.Rows(i).Item("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        precioneto = detVentas.Rows(i).Item("precioventaneto")
                        iva = detVentas.Rows(i).Item("poriva")
                        precioneto = System.Math.Round(CDec(precioneto / ((100 + iva) / 100)), canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precioneto
                    End If
                End If
                ' The commission is taken from the already discounted, IVA-free price, not from
                ' the gross price.
                desclista = (precioneto * porcenComision) / 100
                desclista = System.Math.Round(desclista, canDecimales)
                precioneto = precioneto - desclista
                detVentas.Rows(i).Item("precioventaneto") = precioneto

            Next
        End If
    End Sub

    ''' <summary>
    ''' Repaints the gradient and keeps the colour names for Ventas_Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' The answer typed in the dialog is returned through sino, trimmed and upper-cased. It is
    ''' reset first so that an earlier answer cannot leak into the caller's check.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim f As New frmMensajeImprimeDesc()
        sino = ""
        f.TextBox19.Focus()
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Same dialog pattern as above, asking whether to invoice despite insufficient stock. The
    ''' caller reads sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim f As New frmMensajeSiNo()
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA"
        f.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        f.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "

        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Same sino pattern, shown in orange, offering to add bonus items for a product that is
    ''' already entered.
    ''' </summary>
    Private Sub bonificacion()
        Dim f As New frmMensajeSiNo()
        f.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        f.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()

    End Sub


    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        ' Unlike the branch box, no character filter applies here. '*' opens the route search
        ' whether or not the box is read-only.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox27.Focus()

        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Resolves the typed price-list number to its key. listaprecio changes only on success, so an
    ''' invalid number leaves the previous list in effect.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim descripcion_lista As String

        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
            Else
                descripcion_lista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = descripcion_lista
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub
End Class
End Namespace
