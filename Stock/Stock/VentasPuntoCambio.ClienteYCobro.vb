' Part of a point-of-sale sales form: record lookups, price suggestion, branch and customer entry,
' installment setup and the payment panel. Lookups set the shared search fields (CodigoBus,
' DescripcionBus, NumCodigoBus, NombretablaBus) and then open a BuscarCodigo dialog, and callers
' read the chosen key from campo_clave_tablas right after, where 0 means nothing was chosen.
' SugerirPrecio loads a product's price rows and picks one in passes whose matching gets looser
' each time, converting currency when needed. Configuraciones reads window state and gradient
' colours from an XML settings file beside the executable, and the Closing handler writes them
' back. Clicking a payment line loads it for editing, takes its amount out of the running total
' and opens the cheque, card or credit-note editor for its type.
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports Funcion
Imports stock.sentCargoContacto
Imports stock.sentCiudad
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports stock.MetroFramework
Imports System.ComponentModel

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches active products joined with their product line; the chosen product key is left in
    ''' campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_producto()
        Dim f As New BuscarCodigo()
        Dim fun As New Funcion.Funcion()
        ' Reset before the dialog so that a cancel leaves 0, which callers treat as no selection.
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        ' The filter ends at "P.CODEMPRESA = " and needs a company value appended before it forms
        ' a complete condition.
        f.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        f.Text = "Producto"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ResultadoBusqueda As parametros = f.ResultadoBusqueda
            campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        ' The result is read from the dialog before it is disposed.
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user pick a sale of price type 2 in the current branch, then loads it into the form
    ''' and moves the navigation binding onto the same record.
    ''' </summary>
    Public Sub BuscarXNumero()
        'Ejemplo8 aqui usando la sentencia debemos quedarnos con la PK
        If UsuNivel = 1 Then
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", _
                     "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", _
                     "V.CODVENTA", _
                     "RTRIM(V.NUMVENTA)", _
                     "Buscar Ventas", _
                     " V.TIPOPRECIO=2 AND V.ESTADO IN(0,1) AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", _
                     "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        Else
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", _
                     "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", _
                     "V.CODVENTA", _
                     "RTRIM(V.NUMVENTA)", _
                     "Buscar Ventas", _
                     " V.TIPOPRECIO=2 AND V.ESTADO = 0 AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", _
                     "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        End If
        ' A non-zero key means a sale was chosen; 0 leaves the form as it was.
        If campo_clave_tablas <> 0 Then
            TextBox1.Text = campo_clave_tablas
            AsignarDataBindsBuscar(campo_clave_tablas)
            CargarDetalle()
            Dim fila As Long

            ' The counter is 1-based, so the binding position is fila - 1; for example, a match in
            ' the second row of dtcodigo gives fila 2 and position 1.
            For fila = 1 To dtcodigo.Rows.Count
                If dtcodigo.Rows(fila - 1).Item("codventa") = campo_clave_tablas Then
                    Exit For
                End If
            Next

            BindingContext(dsRecorrer, "Table").Position = fila - 1
        End If
    End Sub

    ''' <summary>
    ''' General lookup on one table: the four arguments fill the shared search fields that
    ''' BuscarCodigo reads, and the dialog caption is the table name.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim f As New BuscarCodigo()
        Dim fun As New Funcion.Funcion()
        campo_clave_tablas1 = 0
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas1 = "0"
        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ResultadoBusqueda As parametros = f.ResultadoBusqueda
            ' campo_clave_tablas is only written on OK, so after a cancel it stays 0.
            campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        f.Dispose()

    End Sub

    ''' <summary>
    ''' Suggests a sale price for product codigo and writes it to TxtMoneda4; it stays 0 when no
    ''' price row matches.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim m As Integer
        Dim i As Integer
        Dim PrecioVentaIva10 As Decimal
        Dim PrecioSugerido As Decimal
        Dim PrecioGrabado As Decimal
        Dim Cotiz1 As Decimal
        Dim Cotiz2 As Decimal
        Dim ctoPrecio As DataSet
        Dim codmoneda As Long
        Dim codTipoCliente As Long
        Dim opcPrecio As Long
        Dim codTipoClienteGenerico As String

        codTipoClienteGenerico = "OFE"
        ' When the product's OFERTA value is 1, prices are taken for the generic "OFE" customer
        ' type; otherwise the type of the customer in TextBox2.Tag is used.
        opcPrecio = Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)

        If opcPrecio = 1 Then
            codTipoCliente = Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", codTipoClienteGenerico, EmpCodigo)
        Else
            codTipoCliente = Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        End If

        ' Price rows for the product, company, branch (TextBox17.Tag) and customer type; the table
        ' is kept in the form field detPrecio.
        ctoPrecio = sentVentasPunto.Producto_Precio(codigo, EmpCodigo, TextBox17.Tag, codTipoCliente)
        detPrecio = ctoPrecio.Tables("Table")
        PrecioSugerido = 0
        ' Pass m runs from 1 to 5 and matches more loosely on each pass. A hit sets m to 5, and
        ' the increment after the For makes it 6, which ends the Do loop.
        m = 1
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                ' These run for every row, matched or not, before that row is tested in the
                ' current pass.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                txtPrecio.TextoSQL(txtPrecio.Text)
                PrecioVentaIva10 = txtPrecio.Text

                Select Case m
                    Case 1
                        ' Pass 1 needs the customer type, the sale currency (TextBox6.Tag) and the
                        ' priority (TextBox14.Tag) all to match, and it takes the price
                        ' unconverted.
                        If detPrecio.Rows(i).Item("codtipocliente") = codTipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioSugerido = txtPrecio.Text
                            m = 5
                            Exit For
                        End If
                    Case 2
                        ' Pass 2 drops the priority and keeps the unconverted price.
                        If detPrecio.Rows(i).Item("codtipocliente") = codTipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioSugerido = txtPrecio.Text
                            m = 5
                            Exit For
                        End If
                    Case 3
                        ' Passes 3 and 4 accept rows in the currencies held in TextBox15.Tag and
                        ' TextBox16.Tag.
                        If detPrecio.Rows(i).Item("codtipocliente") = codTipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Cotiz1 = TxtMoneda1.Text
                            Cotiz2 = TxtMoneda24.Text
                            ' Converts as price × TxtMoneda24 / TxtMoneda1, rounded to
                            ' canDecimales; for example, 12.5 with rates 4 and 1 at 0 decimals
                            ' gives 50.
                            txtPrecio.Text = Math.Round(PrecioVentaIva10 * Cotiz2 / Cotiz1, canDecimales)
                            PrecioSugerido = txtPrecio.Text
                            m = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codtipocliente") = codTipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Cotiz1 = TxtMoneda1.Text
                            Cotiz2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioVentaIva10 * Cotiz2 / Cotiz1, canDecimales)
                            PrecioSugerido = txtPrecio.Text
                            m = 5
                            Exit For
                        End If
                    Case 5

                        ' Pass 5 takes any row with the customer type. It has no Exit For, so the
                        ' last matching row in the table decides the price.
                        If detPrecio.Rows(i).Item("codtipocliente") = codTipoCliente Then
                            Cotiz1 = TxtMoneda1.Text
                            Cotiz2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioVentaIva10 * Cotiz2 / Cotiz1, canDecimales)
                            PrecioSugerido = txtPrecio.Text
                            m = 5
                        End If
                End Select
            Next
            m = m + 1
        Loop While m <= 5
        TxtMoneda4.Text = PrecioSugerido
    End Sub
    ''' <summary>
    ''' Accepts only letters, digits, a few symbols, backspace, Enter, space and '*'. Any other key
    ''' is set to 0 and swallowed at the end.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " " + "*"
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox5.
            If KeyAscii = Keys.Enter Then
                TextBox5.Focus()
            End If
            ' '*' is swallowed and opens the branch lookup, which fills the branch number and its
            ' name from the chosen CODSUCURSAL.
            If KeyAscii = 42 Then
                KeyAscii = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label31.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and down arrows move between fields.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checked only while a record is being edited (cmdGrabar enabled); empty text is accepted
    ''' without a lookup.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""
            ' The Tag holds the branch key that SugerirPrecio passes as the branch; 0 means the
            ' typed number does not exist.
            TextBox17.Tag = Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies per-user settings from the XML file in the executable's folder: the "add" entries
    ''' under configuration/Usuario give window state (value "1" means maximized) and the two
    ''' gradient colours.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Selecansi As System.Reflection.Assembly
        Dim NombreDirAns As String
        Dim random_FileInfo3 As FileInfo
        Selecansi = System.Reflection.Assembly.GetExecutingAssembly()
        NombreDirAns = Selecansi.Location
        Dim directorio As String
        directorio = NombreDirAns
        ' The settings file is located from the running assembly's folder, so the current working
        ' directory does not matter.
        directorio = System.IO.Path.GetDirectoryName(NombreDirAns)
        random_FileInfo3 = New FileInfo(directorio + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(random_FileInfo3.FullName)
        For Each unNodo As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If unNodo.Name = "add" Then
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If unNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    ' AColor turns the stored text into the colour for the gradient corner.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(unNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(unNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next unNodo
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it updates the same three keys from the current window state and
    ''' Color1/Color2, then saves the file. Only existing entries are changed; none are added.
    ''' </summary>
    Private Sub VentasPunto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Selecansi As System.Reflection.Assembly
        Dim NombreDirAns As String
        Dim random_FileInfo3 As FileInfo
        Selecansi = System.Reflection.Assembly.GetExecutingAssembly()
        NombreDirAns = Selecansi.Location
        Dim directorio As String
        directorio = NombreDirAns
        directorio = System.IO.Path.GetDirectoryName(NombreDirAns)
        random_FileInfo3 = New FileInfo(directorio + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(random_FileInfo3.FullName)
        For Each unNodo As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If unNodo.Name = "add" Then
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        unNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        unNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    unNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If unNodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    unNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next unNodo
        xmlDoc.Save(random_FileInfo3.FullName)
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus off it: to TextBox9 while editing, to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the installment grid to the detCobranza table of myDataSet2 and puts the current cell
    ''' on the last row; when there are no rows, the grid is cleared along with its table styles.
    ''' Exceptions are ignored.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                ' With 3 installments, the current cell becomes row 2, column 0.
                Dim dv As Integer = detCobranza.Rows.Count() - 1
                Dim dg As New DataGridCell(dv, 0)
                DgCuotas.CurrentCell = dg
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The installment grid is rebuilt each time Panel1 is shown.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()

        End If
    End Sub
    ''' <summary>
    ''' Opens the customer entry form prefilled with the number from TextBox2. On OK,
    ''' TextBox2_Validated runs to reload the customer by that number; otherwise focus returns to
    ''' TextBox2.
    ''' </summary>
    Public Sub CargarCliente()
        Dim f As New ClienteMostrador()
        Dim fun As New Funcion.Funcion()
        campo_clave_tablas = 0
        f.txtNumCliente.Text = TextBox2.Text 'tiene que mostrar el ultimo codigo agregado
        f.txtNombre.Focus()
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Call TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        f.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to TextBox9.
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Asks for the payment interval in days (Val gives 0 for non-numeric text), resets the
    ''' installment count and sets the first due date to the sale date in TextBox5 plus that
    ''' interval.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim f As New frmVencimiento()
        f.TextBox19.Focus()
        f.ShowDialog()
        frecuencia = Val(f.TextBox19.Text)
        f.Dispose()
        cantidadcuotas = 0
        ' If the count was not already 0, this triggers NumericUpDown1_ValueChanged before
        ' TextBox22 is given the new due date below.
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' Shows stock for the product, whose code is passed to the dialog through its Tag.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim f As New existencias()
        f.Tag = codigo_producto
        f.ShowDialog()
        f.Dispose()

    End Function
    ''' <summary>
    ''' Checks the first due date against the sale date before GeneraCuotas builds the installments.
    ''' Nothing runs when TextBox5 is empty, and only a due date earlier than the sale date leaves
    ''' before generation.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Dim fecha As Date
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If TextBox5.Text <> "" Then
            If IsDate(TextBox22.Text) Then
                fecha = CDate(TextBox22.Text)
                If fecha < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If
                If NumericUpDown1.Value < 0 Then
                    Mensaje("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' TxtMoneda27 acts as display only: keys are swallowed, focus is sent to TextBox9 and its text
    ''' is copied to Label37.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        Label37.Text = TxtMoneda27.Text
    End Sub

    ''' <summary>
    ''' Opens the payment panel and disables the header and detail areas so that only payment entry
    ''' can be edited; MostrarDataGridCaja fills the payment grid.
    ''' </summary>
    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        GroupBox1.Enabled = False
        Panel2.Enabled = False
        Panel3.Visible = True
        MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Reverses cmdCobro_Click and returns focus to the save button.
    ''' </summary>
    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False
        GroupBox1.Enabled = True
        Panel2.enabled = True
        cmdGrabar.Focus()

    End Sub

    ''' <summary>
    ''' Loads the clicked payment line into the edit fields so it can be changed or deleted.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        Dim margenError As Integer

        Try
            ' While a line is being edited, clicks re-select that line instead of switching to
            ' another one.
            If modificarFormaCobro = True Then
                Me.dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If
            Dim registroCobro As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = registroCobro.HitTest(e.X, e.Y)
            ' The previous line is saved so the Catch can restore it.
            margenError = lineaCobro
            ' A click outside the rows gives -1, and the row access below then throws into the
            ' Catch.
            lineaCobro = hti.Row
            Me.dgFormaCobro.Select(hti.Row)
            modificarFormaCobro = True 'cuando seleccine un registro para modificar la linea

            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodForCobro")
            TextBox23.Text = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
            Label48.Text = Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)
            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodMoneda")
            TextBox24.Text = dtFormaCobro.Rows(lineaCobro).Item("Moneda")
            Label45.Text = Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)
            TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion1")
            TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion2")
            TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro).Item("ImporteFormaCobro")

            ' Copies the line into the working fields that the payment-editing code uses.
            codForCobro = TextBox23.Tag
            FormaCobro = TextBox23.Text.Trim
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text.Trim
            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text
            Call DecimalMonedaCobro()
            importeFormaCobro.Text = TxtMoneda28.Text

            ' Takes this line's share out of the running total as amount × cotizacion1 /
            ' TxtMoneda1, rounded to canDecimalesRedondeo; for example, 20 at rate 5 with base
            ' rate 1 subtracts 100. CalcularVuelto then recomputes the change.
            importeIngresado = importeIngresado - Math.Round((CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text)), canDecimalesRedondeo)
            CalcularVuelto()
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            Label37.Text = TxtMoneda27.Text
            ' The payment type code chooses the sub-editor to load, and its modify flag is set.
            Select Case TextBox23.Text
                Case Is = "CHE"
                    Call SeleccionaCheque()
                    modificarCheque = True
                Case Is = "TAR"
                    Call SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC", "NC2"
                    Call SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case Else
                    ' Any other type starting with "NC" is also treated as a credit note.
                    If TextBox23.Text.Trim.StartsWith("NC") Then
                        Call SeleccionaNotaCredito()
                        modificarNotaCredito = True
                    End If
            End Select

            ' Deleting is allowed only once a line has been loaded.
            cmdEliminaFormaCobro.Enabled = True
        Catch ex As Exception
            lineaCobro = margenError
            MsgBox(ex.ToString)
        Finally
            ' Focus goes back to the payment type field whether or not loading succeeded.
            TextBox23.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Whatever the mode, a click on the cheque grid sends focus to the cheque entry field.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception

            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Whatever the mode, a click on the card grid sends focus to the card entry field.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception

            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub
End Class
End Namespace
