' Code behind a manual pharmacy sales form that works on shared form fields (the reader dr,
' totals, detVentas, detRemision, sino, Color1/Color2), most of them declared outside these files.
' Client balance queries fill the credit and cheque totals and the earliest due date. Key and
' validation handlers move focus between inputs and resolve branch and professional codes through
' sentFuncion lookups or the MdBuscador search window. Window state and gradient colours are read
' from ElriVo.xml by Configuraciones and written back on closing. Printing a delivery note builds
' detRemision from detVentas and sends it to a Crystal report. descuentaPrecioNeto recomputes net
' prices in place.
Imports Funcion.Cadenas
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Stock.BD
Imports System.Data.SqlClient
Imports MetroFramework
Imports System.ComponentModel
Imports System.Drawing
Imports System.Xml

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals the client's open invoice and promissory-note balances, each converted by its row's
    ''' cotizacion1 rate, so 100 owed at a rate of 7000 adds 700000. The result goes to TxtMoneda25.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        ' The first reader is closed before dr is reassigned, so it is not left open when the
        ' second query runs.
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()

        ' Clearing the bindings first keeps any data binding from overwriting the value written
        ' next.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub

    ''' <summary>
    ''' Computes available credit, the cheque balance and minimafecha, the earlier of the
    ''' promissory-note and invoice due dates. Totals add up over every row, but the due dates and
    ''' counts keep only the last row's values.
    ''' </summary>
    Private Sub saldocliente()
        Dim vencimientoFactura As String
        Dim vencimientoPagare As String
        Dim cuentaFactura, cuentaPagare As Integer
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldocliente"))
            totalcheques = totalcheques + dr("saldocheque")
            vencimientoFactura = dr("vencimientofactura")
            vencimientoPagare = dr("vencimientopagare")
            cuentaFactura = dr("cuentafactura")
            cuentaPagare = dr("cuentapagare")
        End While
        dr.Close()
        ' minimafecha is not cleared here, so with no notes a value left from an earlier call
        ' still takes part in the comparison below.
        If cuentaPagare > 0 Then
            minimafecha = vencimientoPagare
        End If
        If cuentaFactura > 0 Then
            If minimafecha <> "" Then
                ' If the invoice falls due before the stored date, the invoice date wins. An empty
                ' minimafecha means no note date exists, so the invoice date is taken directly.
                If CDate(vencimientoFactura) < CDate(minimafecha) Then
                    minimafecha = vencimientoFactura
                End If
            Else
                minimafecha = vencimientoFactura
            End If

        End If
        TxtMoneda25.DataBindings.Clear()
        ' Shows credit left rather than debt: a limit of 1000000 with 250000 owed displays 750000.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Whitelist of accepted characters: letters including accented ones, digits, a few
        ' symbols, backspace, Enter, space and '*'. Any other key is swallowed below through
        ' KeyAscii = 0.
        Dim cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            ' '*' opens the branch search only while the field is editable. A key of 0 from the
            ' search means nothing was chosen, so the fields are left unchanged.
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                    txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                    lblDescripSuc.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Marked handled so the '*' itself is not typed into the box.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If cmdGrabar.Enabled = True Then
            ' An empty branch number is accepted without lookup. Checks run only while cmdGrabar
            ' is enabled, that is, while a sale is being edited.
            If txtNumSucursal.Text.Length = 0 Then

            Else
                lblDescripSuc.Text = ""
                txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                ' Validar_Tabla returns 0 for an unknown number. Focus is sent back so the user
                ' must correct it.
                If txtNumSucursal.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    txtNumSucursal.Focus()
                Else
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                    ' Looks up the branch this one belongs to and that branch's number. When that
                    ' number comes back as 0 the branch's own number is used instead.
                    codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
                    If numSucursalPertenece = 0 Then
                        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in ElriVo.xml, located in the executing
    ''' assembly's folder. "Ventas" = "1" maximises the form and any other value restores it. The
    ''' two colour keys set the gradient colours.
    ''' </summary>
    Public Sub Configuraciones()
        Dim archivo As IO.FileInfo
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAppFolder As String
        Dim path As String = assembly.Location
        strAppFolder = path
        strAppFolder = IO.Path.GetDirectoryName(path)
        archivo = New IO.FileInfo(strAppFolder & "\ElriVo.xml")
        Dim xDoc As New XmlDocument()
        xDoc.Load(archivo.FullName)

        For Each node As XmlNode In xDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If (node.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' A name that is no known colour is the hex ARGB that Color.Name gives for it.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes the current window state and the colour names kept by ColorChanged back into the same
    ''' ElriVo.xml entries, then saves the file. The XML work runs before the machine record is
    ''' marked inactive.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ''******************************************CONFIGURACIONES********************************************************
        Dim archivo As IO.FileInfo
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAppFolder As String
        Dim path As String = assembly.Location
        strAppFolder = path
        strAppFolder = IO.Path.GetDirectoryName(path)

        archivo = New IO.FileInfo(strAppFolder & "\ElriVo.xml")
        Dim xDoc As New XmlDocument()
        xDoc.Load(archivo.FullName)
        For Each node As XmlNode In xDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next

        xDoc.Save(archivo.FullName)
        '***************************************************************************
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        ' Authorisations recorded for this machine and branch are cleared only when an expiry or
        ' credit-limit authorisation flag was set during the session.
        If (autorizavenci = 1 Or autorizalimi = 1) Then
            If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub

#Region "RECARGAR Y MOSTRAR DATA GRID"
    ''' <summary>
    ''' Rebuilds detVentas2 as a list of distinct values that Extrae takes from each sale code with
    ''' arguments 1 and 6. Two lines whose codes share that part give a single row. With no sale
    ''' lines, detVentas2 is not rebuilt.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        Dim x As Integer
        ban = 0

        If detVentas.Rows.Count > 0 Then

            detVentas2 = New Data.DataTable("detVentas2")

            Dim newColumn2 As New System.Data.DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(newColumn2)


            For m = 1 To detVentas.Rows.Count
                madre = Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                ban = 0

                ' Linear search of the rows collected so far. ban = 1 marks the value as already
                ' present.
                For x = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(x - 1)("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next

                If ban = 0 Then
                    Dim mynewrow1 As Data.DataRow
                    Dim n As Integer = detVentas2.Rows.Count + 1
                    mynewrow1 = detVentas2.NewRow
                    detVentas2.Rows.Add(mynewrow1)


                    detVentas2.Rows(n - 1)("Codigo") = madre
                End If


            Next m
        End If
    End Sub
    ''' <summary>
    ''' Scrolling moves focus off the grid: to TxtMoneda3 while editing, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            Me.TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the instalment grid to detCobranza in myDataSet2 and selects the last row's first
    ''' cell. With no instalments the styles and source are cleared instead.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing

            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim totalCeldas As Integer = detCobranza.Rows.Count
                Dim ultimacelda As Integer = totalCeldas - 1
                Dim CurCell As DataGridCell = New DataGridCell(ultimacelda, 0)
                DgCuotas.CurrentCell = CurCell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception

        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The instalment grid is refreshed each time the panel becomes visible.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the client window with the current client number. On OK it reruns TextBox2_Validated
    ''' to reload client data. The search key is reset first so a key from an earlier lookup does
    ''' not remain.
    ''' </summary>
    Public Sub CargarCliente()
        Dim oForm As New Stock.ClienteMostrador2
        Dim func As Funcion.Funcion = New Funcion.Funcion
        Dim e As System.EventArgs
        MdBuscador.Campo_clave_tablas = 0

        oForm.TextBox2.Text = TextBox2.Text
        oForm.TextBox4.Focus()
        oForm.ShowDialog()
        If oForm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' e is never assigned, so the handler receives Nothing as its event arguments.
            TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()
        End If
        oForm.Dispose()
    End Sub


    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
    ''' Asks for a payment frequency in days. Val turns non-numeric text into 0. Instalments are
    ''' reset to 0, and the due date is the date in TextBox5 plus that many days, so 30 gives a date
    ''' thirty days later.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim oForm As New Stock.frmVencimiento
        oForm.TextBox19.Focus()
        oForm.ShowDialog()
        frecuencia = Val(oForm.TextBox19.Text)
        oForm.Dispose()

        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub


    ''' <summary>
    ''' Shows the stock window for one product. The product code is handed over through the form's
    ''' Tag.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Int64)


        Dim oForm As New Stock.existencias
        oForm.Tag = codigo_producto

        oForm.ShowDialog()

        oForm.Dispose()
    End Function

    ''' <summary>
    ''' Asks whether to print the delivery note. With no printer cached in Principal.nomImpresora,
    ''' it takes the impresora column of the last row sentdetpc.Ultimo returns and caches it for
    ''' later prints. Query errors are swallowed, leaving the name empty and raising the message
    ''' below.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim oform As New frmMensaje
        oform.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        oform.ShowDialog()

        If oform.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)

                    Try

                        While dr.Read
                            Principal.nomImpresora = dr("impresora")
                        End While

                    Catch
                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try

            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")

            Else
                Impremision(Principal.nomImpresora)
            End If
        End If

        oform.Dispose()

    End Sub

    ''' <summary>
    ''' Prints the delivery note to the named printer. The report schema is found next to the
    ''' application; if the path ends in "bin", the last four characters ("\bin") are cut off, so
    ''' "...\App\bin" becomes "...\App".
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)


        Dim remi As String
        Dim sist As Funcion.Sistema = New Funcion.Sistema
        Dim imp As SentInformes.Informes = New SentInformes.Informes
        Dim formp As impRemision = New impRemision


        remi = sist.AppPath(False)
        Try
            Dim directoryN As String = remi.Substring(remi.Length - 3, 3)
            If directoryN = "bin" Then
                remi = remi.Substring(0, remi.Length - 4)
            End If
        Finally
        End Try

        remi = remi + "\DsBalance.xsd"

        ' The table must be created before it is filled. The Remision window receives it in its
        ' Tag and is shown before the report data is built from it.
        MakeTableRemision()
        MakeDataSetRemision()

        Dim oform As New Stock.Remision
        oform.Tag = detRemision
        oform.ShowDialog()
        oform.Dispose()


        formp.SetDataSource(imp.ImpRemision(remi, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, detRemision))

        formp.PrintOptions.PrinterName = nomImpresora
        ' One copy, with no collation, printing all pages.
        formp.PrintToPrinter(1, False, 0, 0)
        formp.Close()
        formp.Dispose()

    End Sub

    ''' <summary>
    ''' Creates an empty detRemision. Columns are added in the order Lin, Codigo, Descripcion,
    ''' Cantidad, Eliminado, CodProducto, and Cantidad is held as text.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New Data.DataTable("detRemision")
        Dim newColumn As New System.Data.DataColumn("Lin", GetType(System.Int64))
        Dim newColumn1 As New System.Data.DataColumn("Codigo", GetType(System.String))
        Dim newColumn2 As New System.Data.DataColumn("CodProducto", GetType(System.Int64))
        Dim newColumn3 As New System.Data.DataColumn("Descripcion", GetType(System.String))
        Dim newColumn31 As New System.Data.DataColumn("Cantidad", GetType(System.String))
        Dim newColumn11 As New System.Data.DataColumn("Eliminado", GetType(System.Int16))

        detRemision.Columns.Add(newColumn)
        detRemision.Columns.Add(newColumn1)
        detRemision.Columns.Add(newColumn3)
        detRemision.Columns.Add(newColumn31)
        detRemision.Columns.Add(newColumn11)
        detRemision.Columns.Add(newColumn2)


    End Sub

    ''' <summary>
    ''' Copies each sale line into detRemision, numbering Lin from 1 in the grid's order. Because
    ''' the table starts empty, n equals c on each pass.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim mynewrow1 As Data.DataRow
        Dim c As Integer
        Dim n As Integer

        For c = 1 To detVentas.Rows.Count
            n = detRemision.Rows.Count + 1
            mynewrow1 = detRemision.NewRow
            mynewrow1("Lin") = n
            detRemision.Rows.Add(mynewrow1)
            detRemision.Rows(n - 1)("Codigo") = detVentas.Rows(c - 1)("Codigo")
            detRemision.Rows(n - 1)("Descripcion") = detVentas.Rows(c - 1)("Descripcion")
            detRemision.Rows(n - 1)("Cantidad") = detVentas.Rows(c - 1)("Cantidad")
            detRemision.Rows(n - 1)("Eliminado") = detVentas.Rows(c - 1)("Eliminado")
            detRemision.Rows(n - 1)("CodProducto") = detVentas.Rows(c - 1)("CodProducto")
        Next

    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox29.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            ' The professional is checked only while saving and only when a commission percentage
            ' has been entered.
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper() 'longitud
                Label47.Text = ""
                If TextBox29.Text <> "" Then

                    TextBox29.Tag = (sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)) 'valor del tag
                    ' Label47 is filled with "surname name" only for a known client number. An
                    ' unknown number leaves it empty without a message.
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo) 'nombre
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
                Me.TxtMoneda27.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()

        End Select
    End Sub

    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Principal.StringCadena holds the accepted characters. Any other key is suppressed.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox18.Focus()
            End If
            ' '*' opens the client search. Cancelling it clears the code, number and name, while a
            ' pick fills all three from the chosen key.
            If KeyAscii = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If MdBuscador.Campo_clave_tablas = 0 Then

                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = MdBuscador.Campo_clave_tablas 'codigo
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo) 'nombre
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputes precioventaneto for every line in three steps, rounding each to canDecimales.
    ''' First porcen is taken off the gross price. Next, for VAT lines when TextBox11 is 1, VAT is
    ''' removed. Last, the commission percentage from TxtMoneda27 is taken off.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim monDesc As Decimal 'monto del descuento
        Dim i As Integer
        Dim codigoEstado As Int64
        Dim codigoProducto As Int64
        Dim precioNeto As Decimal
        Dim Cantidad As Decimal
        Dim precioBruto As Decimal
        Dim descuento As Decimal
        porcenComision = TxtMoneda27.Text
        If detVentas.Rows.Count > 0 Then
            Dim poriva As Decimal
            Dim luefacili As Boolean = True

            For i = 0 To detVentas.Rows.Count - 1
                codigoProducto = detVentas.Rows(i)("codproducto")
                codigoEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codigoProducto, Principal.EmpCodigo)
                Cantidad = detVentas.Rows(i)("cantidad")
                precioBruto = detVentas.Rows(i)("precioventabruto") 'Precio de venta con iva enterar o desglosar
                ' Example with 0 decimals: gross 1100 and porcen 10 give a discount of 110 and a
                ' net of 990.
                descuento = ((precioBruto * porcen) / 100)
                descuento = Math.Round(descuento, canDecimales)
                detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - descuento ' muestra el precio con descuento

                'PARA QUE RESTE DEL PRECIO NETO a diferencia del anterior
                precioNeto = detVentas.Rows(i)("precioventaneto")

                If detVentas.Rows(i)("iva") > 0 Then
                    If TextBox11.Text = 1 Then ' si es que es neto
                        precioNeto = detVentas.Rows(i)("precioventaneto")
                        poriva = detVentas.Rows(i)("poriva")
                        ' Removes VAT from the net: at poriva 10, 990 / 1.10 = 900.
                        precioNeto = Math.Round(precioNeto / ((100 + poriva) / 100), canDecimales)
                        detVentas.Rows(i)("precioventaneto") = precioNeto

                    End If
                End If

                'Próximo paso.
                descuento = ((precioNeto * porcenComision) / 100)
                descuento = Math.Round(descuento, canDecimales)
                precioNeto = precioNeto - descuento
                detVentas.Rows(i)("precioventaneto") = precioNeto

            Next
        End If


    End Sub
    ''' <summary>
    ''' Repaints with the new gradient and keeps both colour names so the closing handler can save
    ''' them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' The answer typed in the dialog is stored trimmed and upper-cased in sino, which the callers
    ''' read. sino is cleared before the dialog opens.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()

        Dim oForm As New Stock.frmMensajeImprimeDesc

        sino = ""

        oForm.TextBox19.Focus()
        oForm.ShowDialog()
        sino = oForm.TextBox19.Text.Trim.ToUpper()
        oForm.Dispose()

    End Sub
    ''' <summary>
    ''' Same flow as the print prompt, asking whether to invoice a product without enough stock. The
    ''' reply is left in sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim oForm As New Stock.frmMensajeSiNo

        sino = ""

        oForm.TextBox19.Focus()
        oForm.Text = "ADVERTENCIA"
        oForm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        oForm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        oForm.ShowDialog()
        sino = oForm.TextBox19.Text.Trim.ToUpper()
        oForm.Dispose()

    End Sub
    ''' <summary>
    ''' Asks, on an orange dialog, whether an already entered product should be added again as a
    ''' bonus. The reply is left in sino.
    ''' </summary>
    Private Sub bonificacion()
        Dim oForm As New Stock.frmMensajeSiNo
        oForm.TopLeftColor.Color = Color.DarkOrange
        sino = ""

        oForm.TextBox19.Focus()
        oForm.Text = "ADVERTENCIA "
        oForm.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        oForm.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        oForm.ShowDialog()
        sino = oForm.TextBox19.Text.Trim.ToUpper()
        oForm.Dispose()

    End Sub
End Class
End Namespace
