' Supports a sales form for fixed assets: keyboard navigation and validated lookups for branch,
' price list, route and client fields, printing a delivery note, and repricing sale lines. Lookups
' go through sentFuncion.Validar_Tabla, which turns a typed number into a key where 0 means not
' found, and Descripcion_Tabla, which supplies the matching text. Pressing '*' opens a search
' dialog that reports the chosen key through the shared Campo_clave_tablas. Window state and
' gradient colours are read from ElriVo.xml by Configuraciones and written back on closing, using
' the Color1/Color2 names kept by ColorChanged. Small confirmation dialogs return their answer
' through the shared field sino.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports Funcion.Sistema
Imports SentInformes.Informes

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    Private Sub txtNumSucursal_KeyPress(ByVal o As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        ' Characters not in the allowed set end with KeyAscii 0, and the last line then marks the
        ' key handled so it never reaches the textbox. Backspace, Enter, space and '*' are
        ' included so that editing, moving on and searching still work.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(Keys.Back) + Chr(Keys.Enter) + " *"
        If InStr(CStr(cadena), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtSucursalCob.Focus()

            ' '*' (42) opens the branch search only while the field is editable, and a result of 0
            ' in Campo_clave_tablas means nothing was picked, so the field is cleared.
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If

                ' Handled stops the '*' itself from being typed into the branch number.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        ' Up and Down arrows move through the form's fields in a fixed order.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                txtSucursalCob.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' Only checked while cmdGrabar is enabled; an empty field is left alone so the user can
        ' tab past it.
        If cmdGrabar.Enabled Then
            If txtNumSucursal.Text.Length = 0 Then Exit Sub
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            ' Validar_Tabla returns 0 when no branch has this number, so focus goes back to the
            ' field until a valid one is entered.
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
                ' Looks up the branch this one belongs to. If that parent's number is 0, as when
                ' there is no parent, the branch's own number is used instead, so
                ' numSucursalPertenece always holds a usable number.
                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CStr(txtNumSucursal.Tag), CStr(EmpCodigo))
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
                If numSucursalPertenece = 0 Then numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(txtNumSucursal.Tag), EmpCodigo)
            End If
        End If
    End Sub

    Sub Configuraciones()
        ' The settings file is taken from the folder of the running assembly, not from the current
        ' directory.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = Asm.Location
        Dim appPath As String = path
        appPath = System.IO.Path.GetDirectoryName(path)
        Dim fInfo As New FileInfo(appPath & "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(fInfo.FullName)

        Dim nodo As XmlNode
        ' Only "add" elements under configuration/Usuario are read. The key "Ventas" chooses
        ' maximized ("1") or normal window, and VentasColor1/VentasColor2 give the gradient colour
        ' names.
        For Each nodo In xmlDoc("configuration")("Usuario")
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
    ''' Mirrors Configuraciones: the same keys are rewritten from the current window state and the
    ''' Color1/Color2 names, then the file is saved. Then the machine's record is updated through
    ''' sentdetpc and any authorizations are released.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = Asm.Location
        Dim appPath As String = path
        appPath = System.IO.Path.GetDirectoryName(path)
        Dim fInfo As New FileInfo(appPath & "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(fInfo.FullName)

        Dim nodo As XmlNode
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    ' "1" is stored only for a maximized window; minimized and normal both save
                    ' "0".
                    If WindowState = FormWindowState.Maximized _
                    Then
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
        xmlDoc.Save(fInfo.FullName)

        If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) Then Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        ' Limpiar runs only when the expiry or limit authorization flag is 1, and it uses the
        ' branch key held in txtNumSucursal.Tag.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds detVentas2 as a list of the distinct keys that Cadenas.Extrae(...,1,6) takes from
    ''' each detVentas code. For each line the inner loop scans the keys already collected, and ban
    ''' = 1 marks a duplicate so it is not added again. Example: three lines whose codes give the
    ''' keys A, A and B leave two rows, A and B.
    ''' </summary>
    Sub RecargarCantidadMadre()
        Dim i2 As Integer
        Dim col As DataColumn
        Dim Dr As DataRow
        Dim cantidaRen As Integer
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            ' The table is rebuilt on every call, so keys from an earlier call do not carry over.
            detVentas2 = New DataTable("detVentas2")
            col = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(col)
            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                For i2 = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(i2 - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next i2
                If ban = 0 Then
                    cantidaRen = detVentas2.Rows.Count + 1
                    Dr = detVentas2.NewRow
                    detVentas2.Rows.Add(Dr)
                    detVentas2.Rows(cantidaRen - 1).Item("Codigo") = madre
                End If
            Next m
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus out of it, to TxtMoneda3 while editing or to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MostrarDataGrid()
        Try
            ' The DataSource is cleared first so the grid rebinds each time the panel is shown.
            DgCuotas.DataSource = Nothing
            If (detCobranza.Rows.Count <> 0) Then

                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                ' Places the current cell on the last instalment row (row Count - 1, column 0).
                Dim celda As New System.Windows.Forms.DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = celda
            Else
                ' With no rows, the table styles are cleared as well, so an empty grid shows no
                ' columns.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try

    End Sub

    Private Sub Panel1_VisibleChanged(sender As Object, e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is reset before the client dialog opens, so a stale key from an earlier
    ''' search is not read afterwards. The typed client number is passed in as the dialog's starting
    ''' value.
    ''' </summary>
    Sub CargarCliente()
        Dim frmcliente As New ClienteMostrador2
        Dim sentfunc As New Funcion.Funcion
        Campo_clave_tablas = 0
        frmcliente.TextBox2.Text = TextBox2.Text
        frmcliente.TextBox4.Focus()
        frmcliente.ShowDialog()
        Dim e As System.EventArgs
        ' On OK the normal validation of TextBox2 is run again to load the client; e is never
        ' assigned, so the handler receives Nothing as its EventArgs.
        If frmcliente.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()
        End If
        frmcliente.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Only Enter does anything here; no characters are filtered out.
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The frequency in days comes from the dialog's TextBox19. Val turns text that is not numeric
    ''' into 0, which makes the due date equal to the date in TextBox5. Example: 30 gives a due date
    ''' 30 days after TextBox5.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim FrmVenci As New frmVencimiento
        FrmVenci.TextBox19.Focus()
        FrmVenci.ShowDialog()
        frecuencia = CDec(Val(FrmVenci.TextBox19.Text))
        FrmVenci.Dispose()
        'sacar cantidad de cuotas
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        'calcular fecha vencimiento
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Same calculation as CargarVencimiento, but the day count comes from TextBox26 instead of a
    ''' dialog.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = CDec(Val(TextBox26.Text))
        'sacar cantidad de cuotas
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        'calcular fecha vencimiento
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Public Function verexistencias(ByVal codigo_producto As Long) As Object
        Dim frmexistencias As New existencias
        ' The product code goes to the stock dialog through its Tag.
        frmexistencias.Tag = codigo_producto
        frmexistencias.ShowDialog()
        frmexistencias.Dispose()
    End Function

    Private Sub ImprimirRemision()
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' nomImpresora is a form-level field, so the printer is looked up only once. Later
            ' prints reuse the first name found.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' When the query returns several rows, the last one read sets the printer.
                        While dr.Read()
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                        ' The inner block rethrows after the Finally has closed the reader, so the
                        ' outer handler reports the error and leaves without printing.
                        Throw
                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception
                    Mensaje(ex.Message)
                    frmMsg.Dispose()
                    Exit Sub
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        frmMsg.Dispose()
    End Sub

    Sub Impremision(ByVal nomImpresora As String)
        Dim FilePath As String
        Dim sistema As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes
        Dim frmImpRemision As New impRemision

        FilePath = sistema.AppPath(False)
        Try
            ' When the application path ends in "bin", those three letters and the separator
            ' before them (4 characters) are removed, so the report schema is looked for in the
            ' parent folder. Example: "...\App\bin" becomes "...\App" and then
            ' "...\App\DsInforme.xsd".
            Dim lastChars As String = FilePath.Substring(FilePath.Length - 3, 3)
            If lastChars = "bin" Then
                FilePath = FilePath.Substring(0, FilePath.Length - 4)
            End If
        Finally
        End Try

        FilePath += "\DsInforme.xsd"

        ' MakeTableRemision must run first, because MakeDataSetRemision writes into the columns it
        ' creates.
        MakeTableRemision()
        MakeDataSetRemision()
        Dim frm As New Remision
        ' The delivery-note table is handed to the Remision dialog through Tag before the report
        ' data is built from it.
        frm.Tag = detRemision
        frm.ShowDialog()
        frm.Dispose()

        frmImpRemision.SetDataSource(Informes.ImpRemision(FilePath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        frmImpRemision.PrintOptions.PrinterName = nomImpresora
        ' One copy is printed to the chosen printer, without collating, with page range 0 to 0.
        frmImpRemision.PrintToPrinter(1, False, 0, 0)
        frmImpRemision.Close()
        frmImpRemision.Dispose()

    End Sub

    Private Sub MakeTableRemision()
        Dim col As DataColumn
        ' A new table is created on each call, so lines from an earlier delivery note do not carry
        ' over. Cantidad is a string column even though it comes from the sale quantity.
        detRemision = New DataTable("detRemision")

        'Creamos las columnas
        col = New DataColumn("Lin", GetType(Long))
        Dim col2 As New DataColumn("Codigo", GetType(String))
        Dim col4 As New DataColumn("CodProducto", GetType(Long))
        Dim col3 As New DataColumn("Descripcion", GetType(String))

        Dim col10 As New DataColumn("Cantidad", GetType(String))
        Dim col9 As New DataColumn("Eliminado", GetType(Int16))

        'Las añadimos 
        detRemision.Columns.Add(col)
        detRemision.Columns.Add(col2)
        detRemision.Columns.Add(col3)
        detRemision.Columns.Add(col10)

        detRemision.Columns.Add(col9)
        detRemision.Columns.Add(col4)
    End Sub

    Private Sub MakeDataSetRemision()

        'Metemos unos datos
        Dim Dr As DataRow
        Dim cantidaRen, i As Integer

        'Cargamos los datos
        For i = 1 To detVentas.Rows.Count
            cantidaRen = detRemision.Rows.Count + 1
            Dr = detRemision.NewRow
            Dr.Item("Lin") = cantidaRen
            detRemision.Rows.Add(Dr)
            detRemision.Rows(cantidaRen - 1).Item("Codigo") = detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(cantidaRen - 1).Item("Descripcion") = detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(cantidaRen - 1).Item("Cantidad") = detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(cantidaRen - 1).Item("Eliminado") = detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(cantidaRen - 1).Item("CodProducto") = detVentas.Rows(i - 1).Item("CodProducto")
        Next

    End Sub

    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Enter moves on to the professional field (TextBox29).
        If KeyAscii = 13 Then TextBox29.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled Then
            ' Checked only in "&Grabar" mode and only when TxtMoneda27 has a value. A filled
            ' TxtMoneda27 makes an assigned professional compulsory.
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                ' The client number is upper-cased before the lookup so that typed letters match
                ' however they were entered.
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, CStr(EmpCodigo))
                    ' A Tag of 0 means no match; the name label then stays blank, but no message
                    ' is shown.
                    If TextBox29.Tag > 0 Then
                        ' The SQL expression joins surname and first name with one space and trims
                        ' both ends.
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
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
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' The allowed characters come from the shared StringCadena rather than a local list;
        ' anything else is dropped.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox18.Focus()

            ' '*' opens the client search. A result of 0 clears the number, the key and the name.
            If KeyAscii = 42 Then

                Buscar_Tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "", "", "", "", "", "", "", "", "", "", "", "", "")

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

    Private Sub descuentaPrecioNeto()
        Dim i As Integer
        Dim ivita As Decimal
        Dim Totaldescuento As Decimal
        Dim precioneto As Decimal
        Dim preciobruto As Decimal
        Dim cantidad As Decimal
        Dim codestado As Long
        Dim codprodu As Long
        Dim poriva As Decimal

        '****************NUeva actualizacion de descuentos*/
        porcenComision = CDec(TxtMoneda27.Text)
        If detVentas.Rows.Count > 0 Then
            Dim Porcentaje_descuento As Boolean = True
            ' Each line is repriced from its gross price. First the general discount porcen is
            ' applied, then for consumidor final (TextBox11 = 1) VAT is removed from taxed lines,
            ' and last the commission percentage is taken off. Example with canDecimales 2: gross
            ' 1000 and porcen 10 give 900; a 10 % VAT line becomes 900 / 1.10 = 818.18;
            ' porcenComision 5 takes off 40.91, leaving 777.27.
            For i = 0 To detVentas.Rows.Count - 1
                codprodu = CLng(detVentas.Rows(i).Item("codproducto"))
                codestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(codprodu), EmpCodigo)

                cantidad = detVentas.Rows(i).Item("cantidad")
                preciobruto = CDec(detVentas.Rows(i).Item("precioventabruto"))

                'Descuento original TOTAL
                Totaldescuento = CDec((preciobruto * porcen) / 100)
                Totaldescuento = Math.Round(Totaldescuento, canDecimales)
                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - Totaldescuento
                precioneto = CDec(detVentas.Rows(i).Item("precioventaneto"))
                '****************COnsumidor final*******************
                If detVentas.Rows(i).Item("iva") > 0 Then
                    If CDbl(TextBox11.Text) = 1 Then
                        precioneto = CDec(detVentas.Rows(i).Item("precioventaneto"))
                        poriva = CDec(detVentas.Rows(i).Item("poriva"))
                        ' Dividing by (100 + poriva) / 100 takes the VAT out of a price that
                        ' includes it, and the result is rounded to canDecimales.
                        precioneto = Math.Round((precioneto / ((100 + poriva) / 100)), canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precioneto
                    End If
                End If

                Totaldescuento = CDec((precioneto * porcenComision) / 100)
                Totaldescuento = Math.Round(Totaldescuento, canDecimales)
                precioneto = precioneto - Totaldescuento
                detVentas.Rows(i).Item("precioventaneto") = precioneto

            Next
        End If

    End Sub

    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so the gradient shows the new colours at once. The colour names are kept in
        ' Color1/Color2 for Ventas_Closing to save.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub confirmarImpresiondescuento()
        Dim frmMsg As New frmMensajeImprimeDesc
        ' sino is cleared before the dialog opens. Afterwards it holds the trimmed, upper-cased
        ' answer for the caller to check.
        sino = ""
        frmMsg.TextBox19.Focus()
        frmMsg.ShowDialog()
        sino = frmMsg.TextBox19.Text.Trim.ToUpper
        frmMsg.Dispose()
    End Sub

    ''' <summary>
    ''' Asks whether to invoice despite too little stock; the answer is left in sino as in
    ''' confirmarImpresiondescuento.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim frmMsg As New frmMensajeSiNo
        sino = ""
        frmMsg.TextBox19.Focus()
        frmMsg.Text = "ADVERTENCIA"
        frmMsg.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frmMsg.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frmMsg.ShowDialog()
        sino = frmMsg.TextBox19.Text.Trim.ToUpper
        frmMsg.Dispose()
    End Sub


    ''' <summary>
    ''' Same Yes/No dialog, coloured orange, used when a product is already on the sale, to ask
    ''' about adding bonus items; the answer is returned through sino.
    ''' </summary>
    Private Sub bonificacion()
        Dim frmMsg As New frmMensajeSiNo
        frmMsg.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frmMsg.TextBox19.Focus()
        frmMsg.Text = "ADVERTENCIA "
        frmMsg.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        frmMsg.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        frmMsg.ShowDialog()
        sino = frmMsg.TextBox19.Text.Trim.ToUpper
        frmMsg.Dispose()
    End Sub
    Private Sub TextBox20_KeyPress(ByVal o As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()

        ' Buscar_Tabla_Ultimo also fills Campo_numero_tablas and Campo_descripcion_tablas, so no
        ' second lookup is needed. When nothing is chosen the route fields keep their previous
        ' values instead of being cleared.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If cmdGrabar.Enabled Then
            Dim lista As Long
            Dim DesLista As String
            Label39.Text = ""
            ' The typed list number becomes a key in Tag. Only a found list updates listaprecio,
            ' so after a failed lookup listaprecio keeps the previous list.
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                DesLista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = DesLista
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal o As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If
        ' No characters are filtered here; only Enter and '*' (when editable) are acted on.
        If KeyAscii = 42 And TextBox21.ReadOnly = False Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        ' An empty discount becomes 0. Val reads text that is not numeric as 0, so such text
        ' passes the range check. Values below 0 or above 100 return focus to the field.
        If CStr(TxtMoneda29.Text) = "" Then TxtMoneda29.Text = 0
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub
End Class
End Namespace
