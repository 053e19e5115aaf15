' Handles several jobs for a debit and remission sales form. It suggests a product price by
' scanning the product's price rows several times, each pass with looser match rules. It works out
' the customer's balance, cheque and credit figures and the earliest due date. It steers focus
' with the keyboard and looks up branches. It restores and saves window and color settings in an
' XML file next to the executable, and it builds and prints the remission from detVentas. The
' methods share form fields such as the dr reader, totalsaldo, detPrecio, detVentas and
' detRemision, and MakeTableRemision must run before MakeDataSetRemision fills the table it
' creates.
Imports BaseDeDatos.ClsDatosEmpresariales
Imports System.Math
Imports vb = Microsoft.VisualBasic
Imports BaseDeDatos.clsExistencia
Imports BaseDeDatos.ClsDevolucion
Imports BaseDeDatos.clsventas
Imports BaseDeDatos.clsCobranzas
Imports BaseDeDatos.clsCondicion
Imports BaseDeDatos.ClsProducto
Imports BaseDeDatos.clsPresupuestoR
Imports BaseDeDatos.clsDetPc
Imports BaseDeDatos.ClsAjuste
Imports BaseDeDatos.clsListaPrecio
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports BaseDeDatos.clsPrecioVenta
Imports BaseDeDatos.clsSucursal
Imports BaseDeDatos.clsSaldoCliente
Imports BaseDeDatos.Clsautorizacion
Imports BaseDeDatos.clsCliente
Imports BaseDeDatos.clscotizacion
Imports BaseDeDatos.clsConcepto
Imports BaseDeDatos.clsTiporesguardo

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loads every price row for the product at the current company and branch, then scans them in
    ''' up to five passes, each with looser rules. The first pass that matches sets
    ''' PrioridadBusqueda to 5, and the increment at the bottom of the loop then makes it 6, which
    ''' ends the search. The result goes to precioventalista and TxtMoneda4, and it stays 0 when no
    ''' row of the list matches on any pass.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer = 0
        Dim dtMayor As DataTable
        Dim CodigoBusqueda, PrioridadBusqueda, CodMoneda(), PrioridadActual As Integer
        Dim regreso, PrecioVenta, prioridad, ORIGENCALCULO2, PrecioVentaActual, cotizacionUSerie, cotizacionMoneda, Precio_actual As Decimal
        Dim DsPrecio As DataSet
        Dim arreglo() As DataRow
        Dim codmonedaactual As Long

        Dim codlista As Long = CODIGO_LISTA
        ' detPrecio is a form-level field, so each call replaces the table that other members of
        ' the form may read.
        DsPrecio = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = DsPrecio.Tables("Table")

        Precio_actual = 0
        PrioridadBusqueda = 1

        ' The passes match on: 1, list plus currency TextBox6.Tag plus priority TextBox14.Tag; 2,
        ' list plus currency TextBox6.Tag; 3, list plus currency TextBox15.Tag, converted; 4, list
        ' plus currency TextBox16.Tag, converted; 5, any row of the list, converted. For example,
        ' if pass 2 finds a row, passes 3 to 5 never run.
        Do While PrioridadBusqueda <= 5

            For i = 0 To detPrecio.Rows.Count - 1
                codmonedaactual = CLng(detPrecio.Rows(i)("codmoneda"))
                ' Both helpers are called with the currency of the row under examination, for
                ' every row, including rows that do not match.
                DecimalPrecio(codmonedaactual)
                CotizacionMonedaPrecio(codmonedaactual)

                ' The row's price passes through the text box before it is read back as a Decimal,
                ' so txtPrecio holds the price of the last row examined until a match overwrites
                ' it.
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                PrecioVentaActual = CDec(txtPrecio.Text) 'PRECIO VENTA DE LA LISTA
                cotizacionMoneda = detPrecio.Rows(i)("codlista")

                Select Case PrioridadBusqueda
                    Case 1
                        If detPrecio.Rows(i)("codlista") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            'SI QUIER PRECIO VENTA EN MONEDA EXTRANJERA
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            Precio_actual = CDec(txtPrecio.Text)
                            ' Setting 5 and leaving the For loop ends the whole search once the
                            ' increment below takes the counter to 6.
                            PrioridadBusqueda = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            'SI QUIER PRECIO VENTA EN MONEDA EXTRANJERA
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            Precio_actual = CDec(txtPrecio.Text)
                            PrioridadBusqueda = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            'SI QUIER PRECIO VENTA EN GUARANIES DEL ARTICULO PRECIO en Euro * dolar esto es x cotizacion
                            cotizacionUSerie = CDec(TxtMoneda1.Text)
                            cotizacionMoneda = CDec(TxtMoneda24.Text)
                            ' The converted price is the list price times TxtMoneda24 divided by
                            ' TxtMoneda1, rounded by Ajuste to canDecimales. For example, 10 times
                            ' 7000 divided by 1 gives 70000. A zero in TxtMoneda1 raises a Decimal
                            ' division-by-zero exception.
                            txtPrecio.Text = sentFuncion.Ajuste((PrecioVentaActual * cotizacionMoneda) / cotizacionUSerie, canDecimales)
                            Precio_actual = CDec(txtPrecio.Text)
                            PrioridadBusqueda = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            'SI QUIER PRECIO VENTA EN GUARANIES DEL ARTICULO PRECIO en Euro * dolar esto es x cotizacion
                            cotizacionUSerie = CDec(TxtMoneda1.Text)
                            cotizacionMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste((PrecioVentaActual * cotizacionMoneda) / cotizacionUSerie, canDecimales)
                            Precio_actual = CDec(txtPrecio.Text)
                            PrioridadBusqueda = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so when several rows of the list exist, each
                        ' one overwrites Precio_actual and the last one in the table wins.
                        If detPrecio.Rows(i)("CODLISTA") = codlista Then
                            'SI QUIER PRECIO VENTA EN GUARANIES DEL ARTICULO PRECIO en Euro * dolar esto es x cotizacion
                            cotizacionUSerie = CDec(TxtMoneda1.Text)
                            cotizacionMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste((PrecioVentaActual * cotizacionMoneda) / cotizacionUSerie, canDecimales)
                            Precio_actual = CDec(txtPrecio.Text)
                            PrioridadBusqueda = 5
                        End If
                End Select
            Next
            PrioridadBusqueda = PrioridadBusqueda + 1
        Loop
        ' TextoSQL receives the text just assigned to the box, the same pattern used for the
        ' balance boxes further down.
        precioventalista = Precio_actual
        Me.TxtMoneda4.Text = Precio_actual
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
    ''' <summary>
    ''' Adds up the customer's open invoice balances and promissory-note balances, each saldo
    ''' multiplied by the cotizacion1 of its own row. For example, 100 at 7000 plus 50000 at 1 gives
    ''' 750000. Unlike saldocliente, TxtMoneda25 shows this raw total, not the credit left.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0

        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)

        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        ' dr is a shared field, so it is closed before the next query assigns a new reader to it.
        dr.Close()

        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()

        ' Removing any binding lets the computed figure stay as the box's text.
        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub
    ''' <summary>
    ''' Reads the customer's summary rows for the date in TextBox5. It sums the balance and cheque
    ''' columns over all rows, while the due dates and counts keep only the values of the last row
    ''' read. From these it picks the earliest due date into minimafecha, then shows the credit left
    ''' and the cheque total.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0

        Dim minimafechafactura As String
        Dim minimafechapagare As String
        Dim cuentafactura, cuentapagare As Integer

        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldocliente"))
            totalcheques = totalcheques + dr.Item("saldocheque")
            minimafechafactura = dr.Item("vencimientofactura")
            minimafechapagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()

        ' minimafecha is a form field and is not cleared here, so when the customer has no notes,
        ' any value left from an earlier call takes part in the comparison below.
        If cuentapagare > 0 Then
            minimafecha = minimafechapagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' The invoice due date replaces the current one only when it is strictly earlier;
                ' on equal dates the note's date stays.
                If CDate(minimafechafactura) < CDate(minimafecha) Then
                    minimafecha = minimafechafactura
                End If
            Else
                minimafecha = minimafechafactura
            End If
        End If

        Me.TxtMoneda25.DataBindings.Clear()
        ' Credit left is LimiteCredito minus the summed balance. For example, a limit of 1000000
        ' with 750000 owed shows 250000, and the figure goes negative once the balance exceeds the
        ' limit.
        Me.TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        Me.TxtMoneda35.DataBindings.Clear()
        Me.TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)


    End Sub

    ''' <summary>
    ''' Accepts only the listed letters, digits, symbols, backspace, Enter, space and asterisk. Any
    ''' other key sets keyAscii to 0, and the check at the end then swallows it. Enter moves focus
    ''' along and runs TextBox24_Validated directly. An asterisk opens the branch lookup.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim s As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + vbBack + vbCr + " " + "*"
        ' InStr returns 0 when the typed character is not in the allowed set.
        If InStr(s, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox3.Focus()
                TextBox24_Validated(Nothing, Nothing)
                GroupBox4.Focus()
                RadioButton1.Focus()
            End If
            ' The asterisk is in the allowed set, so it reaches this branch; e.Handled keeps it
            ' from being typed after the lookup. buscar_tabla leaves the chosen key in
            ' Campo_clave_tablas, and 0 there means nothing was picked.
            If keyAscii = 42 And Not txtNumSucursal.ReadOnly Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    ' Tag holds CODSUCURSAL while Text shows NUMSUCURSAL. The Validated handler
                    ' resolves the number typed in the box back to a code.
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox23.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Runs only while cmdGrabar is enabled, and skips an empty box. A Tag of 0 from Validar_Tabla
    ''' means the number was not found. Otherwise the handler fills the description and looks up the
    ''' parent branch's code and number.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If Me.cmdGrabar.Enabled = True Then
            If txtNumSucursal.Text.Length = 0 Then
                Exit Sub
            End If
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, CStr(EmpCodigo))
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CStr(txtNumSucursal.Tag), CStr(EmpCodigo))
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursalPertenece), EmpCodigo)

                ' A branch whose parent number comes back as 0 uses its own number as
                ' numSucursalPertenece.
                If numSucursalPertenece = 0 Then
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(txtNumSucursal.Tag), EmpCodigo)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the "add" nodes under configuration/Usuario. Key Ventas with value "1" maximizes the
    ''' form, and any other value restores it to normal size. MadreColor1 and MadreColor2 give the
    ''' gradient colors by name through Color.FromName.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim exePath As String = a.Location
        Dim FilePath As String = exePath
        FilePath = Path.GetDirectoryName(exePath)
        ' ElriVo.xml must sit next to the executable. Load throws if it is missing. Every "add"
        ' node under configuration/Usuario needs key and value attributes, or GetNamedItem returns
        ' Nothing and the access fails.
        Dim fi As FileInfo = New FileInfo(FilePath + "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(fi.FullName)
        Dim u As XmlNode
        For Each u In xmlDoc("configuration")("Usuario")
            If u.Name = "add" Then
                If u.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If u.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If


                If u.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = Color.FromName(u.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If u.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Color.FromName(u.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the current window state to the Ventas key and Color1 and Color2 to the VentasColor
    ''' keys, then saves the file over itself. It then marks this machine inactive and, when either
    ''' authorization flag is 1, clears the authorizations for this machine and branch. A failure
    ''' only shows a message, because e.Cancel is never set and the form closes anyway.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim exePath As String = a.Location
        Dim FilePath As String = exePath
        FilePath = Path.GetDirectoryName(exePath)
        Dim fi As FileInfo = New FileInfo(FilePath + "\ElriVo.xml")


        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(fi.FullName)
        Dim u As XmlNode
        For Each u In xmlDoc("configuration")("Usuario")
            If u.Name = "add" Then
                If u.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        u.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        u.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If u.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    u.Attributes.GetNamedItem("value").Value = Color1
                End If
                If u.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    u.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(fi.FullName)
        ' The result of ModificarActivoDetpc is only used to decide whether to show the error
        ' message.
        If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

        Dim Procesos As String
    End Sub

    ''' <summary>
    ''' Fills detVentas2 with one row for each distinct key that Funcion.Cadenas.Extrae returns for
    ''' positions 1 and 6 of each detVentas code, in order of first appearance. It uses a linear
    ''' search, so if two detail rows give the same key, only the first adds a row. When detVentas
    ''' is empty, detVentas2 is not rebuilt and keeps its old contents.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        Dim j, num_cantidad As Integer
        If detVentas.Rows.Count > 0 Then
            Dim column As DataColumn
            Dim row As DataRow
            detVentas2 = New DataTable("detVentas2")
            column = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(column)
            For m = 1 To detVentas.Rows.Count
                'OBTENER CANTIDAD MADRE
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)

                For j = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(j - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    ' The new row is added at the end, so index num_cantidad - 1 is the row just
                    ' added.
                    num_cantidad = detVentas2.Rows.Count + 1
                    row = detVentas2.NewRow()
                    detVentas2.Rows.Add(row)
                    detVentas2.Rows(num_cantidad - 1)("Codigo") = madre
                End If
                ' ban is a shared flag and is reset for each detail row so that one duplicate does
                ' not block later keys.
                ban = 0
            Next
        End If
    End Sub

    'esto para borrar las celdas escritos en gridcliente
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Moves focus to TxtMoneda3 while saving is enabled, and to cmdNuevo otherwise, so the
        ' grid loses focus whenever it scrolls.
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and puts the current cell on the last
    ''' row. An empty table instead clears the grid's styles and source. Any exception is swallowed,
    ''' leaving the grid as it was.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Dim filaFoco As Integer
        Dim m, con, ban As Integer
        Dim CantMenajes As Double
        Dim vStrCadena As String
        Dim show As Integer
        Try
            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                Me.DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                filaFoco = detCobranza.Rows.Count - 1
                Dim fi As New DataGridCell(filaFoco, 0)
                DgCuotas.CurrentCell = fi
            Else
                Me.DgCuotas.TableStyles.Clear()
                Me.DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The instalment grid is rebuilt each time Panel1 becomes visible.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the modal customer search with the text from TextBox2 filled in; Campo_clave_tablas is
    ''' cleared beforehand. OK runs TextBox2_Validated to load the customer, and any other result
    ''' returns focus to TextBox2.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frmBuscarCliente As New ClienteMostradorSET
        Dim mStock As New Funcion.Funcion
        Campo_clave_tablas = CStr(0)
        frmBuscarCliente.TextBox2.Text = TextBox2.Text
        frmBuscarCliente.TextBox4.Focus()
        frmBuscarCliente.ShowDialog()

        If frmBuscarCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        frmBuscarCliente.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox9; the up and down arrows go to TextBox21 and TextBox23 through
    ''' the KeyDown handler below.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then
            TextBox9.Focus()
        End If

        If keyAscii = 0 Then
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
    ''' Asks for a frequency in days. Val turns text that is not a number into 0. The method resets
    ''' the instalment count and sets the first due date to the date in TextBox5 plus that many
    ''' days, so 30 gives the date 30 days later. CDate throws if TextBox5 does not hold a date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frmBuscarArticulo As New frmVencimiento
        frmBuscarArticulo.TextBox19.Focus()
        frmBuscarArticulo.ShowDialog()
        frecuencia = Val(frmBuscarArticulo.TextBox19.Text)
        frmBuscarArticulo.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Works like CargarVencimiento, but takes the days from TextBox26 and counts them from
    ''' Fecha1.FechaCadena instead of TextBox5.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = Val(TextBox26.Text)
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Opens the stock form modally, passing the product code through its Tag; the function returns
    ''' no value.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim frmBuscarArticulo As New existencias
        frmBuscarArticulo.Tag = codigo_producto
        frmBuscarArticulo.ShowDialog()
        frmBuscarArticulo.Dispose()
    End Function

    ''' <summary>
    ''' Asks whether to print. When no printer is set, it takes one from sentdetpc.Ultimo for this
    ''' machine, where the last row read wins and any error is ignored. It then prints, or warns if
    ''' the name is still empty.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim result As Integer
        Dim fila As Integer
        Dim frm As New frmMensaje

        frm.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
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
                Impremision(Principal.nomImpresora)
            End If

        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Finds DsInforme.xsd and builds the remission table. It shows that table in the Remision form
    ''' before printing, then prints the report to the named printer.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim mStock As New Funcion.Sistema
        Dim InfVenta As New SentInformes.Informes
        Dim reporteRemision As New impRemision
        Dim RutaXSD As String
        RutaXSD = mStock.AppPath(False)
        Try

            Dim ultimos3 As String
            ' A path shorter than three characters makes Substring throw, and the Try has no
            ' Catch, so the exception reaches the caller.
            ultimos3 = RutaXSD.Substring(RutaXSD.Length - 3, 3)
            If ultimos3 = "bin" Then
                ' Removing four characters takes off the separator along with "bin", so a path
                ' ending in ...\App\bin becomes ...\App.
                RutaXSD = RutaXSD.Substring(0, RutaXSD.Length - 4)
            End If
        Finally

        End Try
        RutaXSD = RutaXSD & "\DsInforme.xsd"

        MakeTableRemision()
        MakeDataSetRemision()

        Dim frmImpRemision As New Remision
        ' The Remision form gets the same detRemision table through its Tag and runs modally, so
        ' whatever it does to the table happens before the report reads it.
        frmImpRemision.Tag = detRemision
        frmImpRemision.ShowDialog()
        frmImpRemision.Dispose()

        reporteRemision.SetDataSource(InfVenta.ImpRemision(RutaXSD, EmpCodigo, EmpDescripcion, SucCodigo, _
                                                      SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        reporteRemision.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; 0 for both the start and end page means every page is
        ' printed.
        reporteRemision.PrintToPrinter(1, False, 0, 0)
        reporteRemision.Close()
        reporteRemision.Dispose()

    End Sub
    ''' <summary>
    ''' Builds a new empty table on each call, replacing the previous one, with columns Lin, Codigo,
    ''' Descripcion, Cantidad, Eliminado and CodProducto in that order. Cantidad is typed as String.
    ''' </summary>
    Private Sub MakeTableRemision()
        ' Create new DataTable instance.
        detRemision = New DataTable("detRemision")
        Dim column As DataColumn
        column = New DataColumn("Lin", GetType(Long))
        Dim column2 As New DataColumn("Codigo")
        column2.DataType = GetType(String)

        Dim columnCodProducto As New DataColumn("CodProducto")
        columnCodProducto.DataType = GetType(Long)

        Dim column3 As New DataColumn("Descripcion")
        column3.DataType = GetType(String)
        Dim column4 As New DataColumn("Cantidad")
        column4.DataType = GetType(String)
        Dim coleliminado As New DataColumn("Eliminado")
        coleliminado.DataType = GetType(Short)

        detRemision.Columns.Add(column)
        detRemision.Columns.Add(column2)
        detRemision.Columns.Add(column3)
        detRemision.Columns.Add(column4)
        detRemision.Columns.Add(coleliminado)

        detRemision.Columns.Add(columnCodProducto)

    End Sub
    ''' <summary>
    ''' Copies each detVentas row in order into detRemision, numbering Lin from 1. The Eliminado
    ''' flag is copied as it stands, with no filtering.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        'cargo de datos la tabla
        Dim row As DataRow
        Dim num_cantidad As Integer
        Dim i As Integer


        For i = 1 To detVentas.Rows.Count
            ' num_cantidad serves both as the line number and, minus one, as the index of the row
            ' just added.
            num_cantidad = detRemision.Rows.Count + 1
            row = detRemision.NewRow()
            row.Item("Lin") = num_cantidad
            detRemision.Rows.Add(row)

            detRemision.Rows(num_cantidad - 1)("Codigo") = detVentas.Rows(i - 1)("Codigo")
            detRemision.Rows(num_cantidad - 1)("Descripcion") = detVentas.Rows(i - 1)("Descripcion")
            detRemision.Rows(num_cantidad - 1)("Cantidad") = detVentas.Rows(i - 1)("Cantidad")
            detRemision.Rows(num_cantidad - 1)("Eliminado") = detVentas.Rows(i - 1)("Eliminado")
            detRemision.Rows(num_cantidad - 1)("CodProducto") = detVentas.Rows(i - 1)("CodProducto")
        Next
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox29; the KeyDown handler below sends the up arrow to TextBox18
    ''' and the down arrow to TextBox29.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then
            TextBox29.Focus()
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox18.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub
End Class
End Namespace
