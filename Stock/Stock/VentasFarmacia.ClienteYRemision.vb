' Handles the customer, branch, price-list, route and commission fields of the pharmacy sales
' form, plus the remission-note printing path. A code typed into a box is checked when the box is
' left: the table key goes into the box's Tag and a description goes into a nearby label. Pressing
' * opens a search dialog that fills the same pair. Configuraciones reads the window state and two
' gradient colors from ElriVo.xml beside the executable, and the Closing handler writes them back.
' Printing copies detVentas into detRemision, shows it in a Remision dialog, and then prints it on
' the printer held in nomImpresora.
Imports MetroFramework
Imports System.Data
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports System.IO
Imports System.Xml

Imports MetroFormCustomControls
Imports MetroFramework.Drawing
Imports System.Math

Imports BD
Imports WinPopup
Imports sentLimiteCredito
Imports TxtMoneda
Imports Fecha
Imports SentInformes
Imports Reportes
Imports SentRangoComprobanteDetalle
Imports SentAjustes
Imports SentVentas
Imports SentDevolucion
Imports ZalroRex
Imports SentCaja
Imports SentPresupuesto
Imports SentApoyoSocial
Imports sentMantenimientoPrecio
Imports SentCategoria
Imports QuaneRio
Imports SentCiudad
Imports SentClientes
Imports TextConta
Imports SentClientesCtaBancaria
Imports SentClientesFichas
Imports SentCobrador
Imports cmdCargar
Imports cmdNuevo
Imports cmdBorrar
Imports cmdGrabar
Imports sentEntregaMercaderia
Imports SentSucursal
Imports SentColores
Imports SentCompras
Imports SentCompraImportacion
Imports SentConcepto
Imports SentCondicionCompra
Imports SentConfiguracion
Imports SentPrecioVenta
Imports SentIva
Imports sentCostoVariable
Imports sentCotizaciones
Imports SentCuentaProductoSucursal
Imports SentDepartamento
Imports sentDescuentoClienteProducto
Imports sentDescuentoProducto
Imports SentDevolucionCompra
Imports SentDevolucionEnvase
Imports SentAuditoria
Imports SentDiagnosticoPacientes
Imports SentDiscapacidad

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key is checked against the whitelist in key. A key that is not in it sets KeyAscii to
    ''' 0, and the final check then marks the event handled, so the character never reaches the box.
    ''' For example, typing % gives InStr = 0, so the key is swallowed. The * key is in the
    ''' whitelist, so it passes the filter and reaches the search branch.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim key As Object
        ' Allowed are letters (including ñ and accented vowels), digits, / & # @, backspace,
        ' carriage return, space and the * that triggers the search.
        key = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(CType(key, String), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                ' A returned key of 0 means the search was cancelled. In that case the box and
                ' label keep what they had.
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")

                If MdBuscador.Campo_clave_tablas = 0 Then
                Else
                    txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                    txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                    lblDescripSuc.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Marking the * handled stops the asterisk itself from being typed into the box.
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys give a fixed field order: Up goes back to TextBox23 and Down goes on to
    ''' TextBox3.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox23.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' This runs only while cmdGrabar is enabled, and an empty box is skipped. The branch number is
    ''' resolved to its CODSUCURSAL in Tag, and a 0 result keeps the focus here. Then the branch's
    ''' CODSUCURSALPERTENECE is looked up and turned into a number. When that number comes back 0,
    ''' numSucursalPertenece falls back to the selected branch's own number. For example, a branch
    ''' with no parent ends up pointing at itself.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If Me.cmdGrabar.Enabled = True Then

            If txtNumSucursal.Text.Length = 0 Then
                Exit Sub
            End If


            ' Clearing the label first means a failed lookup leaves no stale description behind.
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, CStr(EmpCodigo))
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
                Exit Sub
            End If

            lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, CStr(EmpCodigo))

            ' This lookup uses the resolved key in Tag, not the typed number, so it depends on the
            ' Tag set just above.
            codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, CStr(EmpCodigo))
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, CStr(EmpCodigo))
            If numSucursalPertenece = 0 Then
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, CStr(EmpCodigo))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each add entry is matched on its key. For Ventas, a value of "1" maximizes the form and any
    ''' other value restores it to normal. VentasColor1 and VentasColor2 are converted by AColor
    ''' into the two gradient colors. Keys with other names are ignored.
    ''' </summary>
    Public Sub Configuraciones()

        Dim dirGrupos As String
        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly
        '//Obtiene el archivo
        dirGrupos = miAssembly.Location
        '//Obtiene el directorio
        dirGrupos = Path.GetDirectoryName(dirGrupos)
        '//Capturamos el archivo de configuraciones
        Dim ArchivoDeGrupos As FileInfo = New FileInfo(dirGrupos & "\ElriVo.xml")
        Dim DocConfiguraciones As XmlDocument = New XmlDocument
        '//Cargamos el archivo de configuraciones
        DocConfiguraciones.Load(ArchivoDeGrupos.FullName)

        '//Declaramos unas variables a utilizar
        Dim Config As XmlNode
        ' Every add element under Usuario needs both a key and a value attribute. A missing
        ' attribute, a missing Usuario node or a missing ElriVo.xml throws here.
        For Each Config In DocConfiguraciones.Item("configuration").Item("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Config.Attributes.GetNamedItem("value").Value = "1" Then
                        MyBase.WindowState = FormWindowState.Maximized
                    Else
                        MyBase.WindowState = FormWindowState.Normal
                    End If
                End If
                If Config.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Config.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Config.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Config.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The same settings file is reloaded and only the matched values are rewritten. A maximized
    ''' window saves "1", and any other state, including minimized, saves "0". The file is saved
    ''' before the database calls, so settings persist even if those calls fail. A failure shows a
    ''' message but never sets e.Cancel, so the form still closes.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '//Declaramos unas variables a utilizar
        Dim dirGrupos As String
        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly
        '//Obtiene el archivo
        dirGrupos = miAssembly.Location
        '//Obtiene el directorio
        dirGrupos = Path.GetDirectoryName(dirGrupos)
        '//Capturamos el archivo de configuraciones
        Dim ArchivoDeGrupos As FileInfo = New FileInfo(dirGrupos & "\ElriVo.xml")
        Dim Configuraciones As XmlDocument = New XmlDocument
        '//Cargamos el archivo de configuraciones
        Configuraciones.Load(ArchivoDeGrupos.FullName)

        '//Declaramos unas variables a utilizar
        Dim Config As XmlNode
        For Each Config In Configuraciones.Item("configuration").Item("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If MyBase.WindowState = FormWindowState.Maximized Then
                        Config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Config.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color1 and Color2 hold the names recorded in ColorChanged, and
                    ' Configuraciones reads them back with AColor.
                    Config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Config.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        '//Guardamos los cambios
        Configuraciones.Save(ArchivoDeGrupos.FullName)
        If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        ' Authorization rows are cleared only when one of the two authorization flags is 1. The
        ' call uses txtNumSucursal.Tag, so that box must still hold a resolved branch key at
        ' close.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, Me.txtNumSucursal.Tag, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list holding each distinct value that
    ''' Funcion.Cadenas.Extrae(Codigo, 1, 6) gives across detVentas, in order of first appearance.
    ''' When two lines give the same value, only the first adds a row. With an empty detVentas,
    ''' detVentas2 is not rebuilt and keeps whatever it held before. The counters ban and con and
    ''' the strings madre and madretabla are form-level fields that this method overwrites.
    ''' </summary>
    Public Sub RecargarCantidadMadre()

        Dim dr2 As DataRow
        Dim nuevafila As Integer
        Dim j As Integer

        con = 0
        ban = 0

        If detVentas.Rows.Count > 0 Then

            ' A fresh table on every call keeps values from an earlier run from piling up.
            detVentas2 = New DataTable("detVentas2")
            Dim clm_Codigo As DataColumn = New DataColumn("Codigo", GetType(String))

            detVentas2.Columns.Add(clm_Codigo)

            For m = 1 To detVentas.Rows.Count

                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)

                ' This is a linear scan over the values gathered so far. ban becomes 1 as soon as
                ' a match is found.
                For j = 1 To detVentas2.Rows.Count

                    madretabla = detVentas2.Rows(j - 1).Item("Codigo")

                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If

                Next

                If ban = 0 Then

                    ' Because the new row is added before being filled, nuevafila - 1 is its
                    ' index.
                    nuevafila = detVentas2.Rows.Count + 1

                    dr2 = detVentas2.NewRow
                    detVentas2.Rows.Add(dr2)
                    detVentas2.Rows(nuevafila - 1).Item("Codigo") = madre
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves the focus off the grid. In editing mode the focus goes to
    ''' TxtMoneda3, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If Me.cmdGrabar.Enabled = True Then
            Me.TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and puts the current cell on the last
    ''' row, column 0. For example, 4 installments give rowCur = 3. With no rows, the table styles
    ''' are cleared and the grid is left unbound. Any exception is swallowed, so a binding failure
    ''' leaves the grid as it was.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim rowCur As Integer = CInt(detCobranza.Rows.Count() - 1) ' go to last row
                Dim colCur As Integer = 0
                Dim cell As New DataGridCell(rowCur, colCur)
                DgCuotas.CurrentCell = cell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The grid is refreshed only when the panel turns visible, not when it hides.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged

        If Me.Panel1.Visible = True Then
            MostrarDataGrid()
        End If

    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is reset first, so a stale key from an earlier search cannot be mistaken
    ''' for a new choice. The text already typed is handed to the client dialog as its starting
    ''' search. On OK, TextBox2_Validated runs with Nothing as its event args, so the normal
    ''' validation resolves the chosen client. Any other result returns the focus to TextBox2.
    ''' </summary>
    Public Sub CargarCliente()

        Dim Ven_CargarCliente As New ClienteMostrador2
        Dim MiClaseFun As New Funcion.Funcion
        'limpiamos las variables publicas
        Campo_clave_tablas = 0

        Ven_CargarCliente.TextBox2.Text = Me.TextBox2.Text ' Ingresa el cliente buscado

        Ven_CargarCliente.TextBox4.Focus()
        Ven_CargarCliente.ShowDialog()
        If Ven_CargarCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.TextBox2_Validated(Me, Nothing)
        Else
            Me.TextBox2.Focus()
        End If
        Ven_CargarCliente.Dispose()

    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves on to TextBox9. KeyAscii is only 0 for a NUL character, which is the one
        ' case marked handled.
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox21 and Down goes on to TextBox23.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox21.Focus()
            Case Keys.Down
                Me.TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The dialog's TextBox19 is read with Val, so empty or non-numeric text gives 0 days. The
    ''' installment count is reset to 0. The due date becomes the date in TextBox5 plus frecuencia
    ''' days: with 30 typed, it is 30 days after that date. CDate throws if TextBox5 does not hold a
    ''' date.
    ''' </summary>
    Private Sub CargarVencimiento()

        Dim ven_Vencimiento As New frmVencimiento

        ven_Vencimiento.TextBox19.Focus()
        ven_Vencimiento.ShowDialog()

        frecuencia = Val(ven_Vencimiento.TextBox19.Text)

        ven_Vencimiento.Dispose()

        cantidadcuotas = 0
        Me.NumericUpDown1.Value = cantidadcuotas
        Me.TextBox22.Text = CDate(Me.TextBox5.Text).AddDays(frecuencia)

    End Sub

    ''' <summary>
    ''' Shows the stock dialog for one product, passing the code in the dialog's Tag. The function
    ''' has no Return, so callers get Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)

        Dim frETotales As New existencias

        frETotales.Tag = codigo_producto

        frETotales.ShowDialog()

        frETotales.Dispose()

    End Function


    ''' <summary>
    ''' Asks before printing. When no printer name is cached, the impresora column is read from the
    ''' sentdetpc.Ultimo rows for TextBox3.Tag and this machine, and the last row read wins. Any
    ''' error during that lookup is swallowed and leaves the name empty, which ends in the "no
    ''' printer" message. Once found, nomImpresora stays set for later calls.
    ''' </summary>
    Private Sub ImprimirRemision()

        Dim rpt As New frmMensaje

        rpt.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        rpt.ShowDialog()

        If rpt.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            nomImpresora = dr("impresora")
                        End While

                    Catch
                    Finally
                        ' The reader is closed in Finally, so it is released even when reading
                        ' fails.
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
        rpt.Dispose()
    End Sub

    ''' <summary>
    ''' The application path loses a trailing "bin" together with the separator before it (4
    ''' characters), and "\DsBalance.xsd" is appended. For example, a path ending in \Farmacia\bin
    ''' becomes \Farmacia\DsBalance.xsd. MakeTableRemision must run before MakeDataSetRemision,
    ''' because the second method fills the table the first creates. The Remision dialog gets
    ''' detRemision in its Tag and is shown modally before the report is built from that same table.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        'impRemision
        Dim strPath As String
        Dim MiClaseSist As New Funcion.Sistema
        Dim MiClaseRep As New Informes
        Dim MiRepo As New impRemision


        strPath = MiClaseSist.AppPath(False)
        Try
            'Quitamos el bin\Debug o bin\Release
            Dim mystring As String = strPath.Substring(strPath.Length - 3, 3)
            If mystring = "bin" Then
                strPath = strPath.Substring(0, strPath.Length - 4)
            End If
        Finally
        End Try

        'Agregamos el origen del archivo de datos *.xsd


        strPath = strPath & "\DsBalance.xsd"
        MakeTableRemision()
        MakeDataSetRemision()
        Dim Form As New Remision
        Form.Tag = detRemision
        Form.ShowDialog()
        Form.Dispose()
        MiRepo.SetDataSource(MiClaseRep.ImpRemision(strPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))

        MiRepo.PrintOptions.PrinterName = nomImpresora
        ' The report prints one uncollated copy. A page range of 0 to 0 prints every page.
        MiRepo.PrintToPrinter(1, False, 0, 0)
        MiRepo.Close()
        MiRepo.Dispose()
    End Sub

    ''' <summary>
    ''' Creates a new, empty detRemision on every call. CodProducto is added last, after the
    ''' declared order, but rows are filled by column name. Cantidad is a String column, so
    ''' quantities copied from detVentas are stored as text.
    ''' </summary>
    Private Sub MakeTableRemision()

        detRemision = New DataTable("detRemision")

        Dim clmLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim clmCodigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim clmCodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim clmDescripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim clmCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim clmEliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))

        detRemision.Columns.Add(clmLin)
        detRemision.Columns.Add(clmCodigo)
        detRemision.Columns.Add(clmDescripcion)
        detRemision.Columns.Add(clmCantidad)
        detRemision.Columns.Add(clmEliminado)
        detRemision.Columns.Add(clmCodProducto)
    End Sub

    ''' <summary>
    ''' Copies every detVentas line in order, including lines flagged in Eliminado. Lin numbers them
    ''' from 1: three sale lines give Lin 1, 2 and 3. Each row is added first and then filled
    ''' through its index NuevaFila - 1.
    ''' </summary>
    Private Sub MakeDataSetRemision()

        Dim NuevaFila, i As Integer
        Dim dr As DataRow

        For i = 1 To detVentas.Rows.Count
            NuevaFila = detRemision.Rows.Count + 1

            dr = detRemision.NewRow
            dr("Lin") = NuevaFila
            detRemision.Rows.Add(dr)
            detRemision.Rows(NuevaFila - 1).Item("Codigo") = detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(NuevaFila - 1).Item("Descripcion") = detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(NuevaFila - 1).Item("Cantidad") = detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(NuevaFila - 1).Item("Eliminado") = detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(NuevaFila - 1).Item("CodProducto") = detVentas.Rows(i - 1).Item("CodProducto")

        Next

    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves from the commission field to the professional field, TextBox29.
        If KeyAscii = 13 Then
            Me.TextBox29.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up goes back to TextBox18 and Down goes on to TextBox29.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' This acts only in editing mode, when the save button reads "&amp;Grabar" and a commission is
    ''' entered. The professional number is uppercased and resolved to CODCLIENTE in Tag. The label
    ''' shows the trimmed surname and name only when the key is positive, so an unknown number
    ''' leaves the label blank with no message. Only an empty box raises the warning.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then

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

        ' Up goes back to TxtMoneda27 and Down goes on to TextBox18.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda27.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Keys are filtered against StringCadena as in the branch box. A * search that returns 0
    ''' clears Tag, number and label. A chosen key fills all three, looking up the number and name
    ''' from CLIENTES.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox18.Focus()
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

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each line is recomputed from precioventabruto, so calling this again does not stack
    ''' discounts. First neto = bruto minus round(bruto × porcen / 100). When iva &gt; 0 and
    ''' TextBox11 is 1, VAT is removed by dividing by (100 + poriva) / 100. Last, the commission
    ''' percentage from TxtMoneda27 is subtracted from that neto. Example with canDecimales 0: bruto
    ''' 1000 and porcen 10 give 900, VAT 10 gives 818, and commission 5 gives 818 - 41 = 777.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim i As Integer
        Dim precio_neto As Decimal
        Dim PorcenG3 As Decimal

        Dim precio As Decimal
        Dim cantidad As Decimal
        Dim m_Productos As Long
        Dim cod_estado_producto As Long
        Dim poriva As Decimal

        Dim estado_producto As Boolean

        ' CType fails on an empty or non-numeric commission box.
        porcenComision = CType(TxtMoneda27.Text, Decimal)

        If detVentas.Rows.Count > 0 Then
            estado_producto = True
            For i = 0 To detVentas.Rows.Count - 1
                m_Productos = detVentas.Rows(i).Item("codproducto")
                cod_estado_producto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", m_Productos, EmpCodigo)
                cantidad = detVentas.Rows(i).Item("cantidad")
                precio = detVentas.Rows(i).Item("precioventabruto")

                PorcenG3 = (precio * porcen) / 100
                PorcenG3 = Round(PorcenG3, canDecimales)

                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - PorcenG3
                precio_neto = detVentas.Rows(i).Item("precioventaneto")

                If detVentas.Rows(i).Item("iva") > 0 Then
                    'calculamos el precio sin iva

                    If TextBox11.Text = 1 Then
                        precio_neto = detVentas.Rows(i).Item("precioventaneto")
                        poriva = detVentas.Rows(i).Item("poriva")
                        precio_neto = Round(precio_neto / ((100 + poriva) / 100), canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precio_neto
                    End If
                End If

                PorcenG3 = (precio_neto * porcenComision) / 100
                PorcenG3 = Round(PorcenG3, canDecimales)

                precio_neto = precio_neto - PorcenG3
                detVentas.Rows(i).Item("precioventaneto") = precio_neto
            Next

        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the form with the new gradient. The color names are kept in Color1 and
    ''' Color2 so the Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        MyBase.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' The answer is returned through the shared field sino, trimmed and uppercased. Because sino
    ''' is reset to "" first, closing the dialog without typing leaves it empty.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()

        Dim msj As New frmMensajeImprimeDesc

        sino = ""
        msj.TextBox19.Focus()

        msj.ShowDialog()

        sino = msj.TextBox19.Text.Trim.ToUpper

        msj.Dispose()


    End Sub

    ''' <summary>
    ''' This uses the same sino pattern as confirmarImpresiondescuento, and the caller reads sino
    ''' afterwards.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim msj As New frmMensajeSiNo

        sino = ""
        msj.TextBox19.Focus()

        msj.Text = "ADVERTENCIA"
        msj.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        msj.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "

        msj.ShowDialog()

        sino = msj.TextBox19.Text.Trim.ToUpper

        msj.Dispose()


    End Sub

    ''' <summary>
    ''' This is the sino pattern again, with the dialog tinted DarkOrange for a product already
    ''' entered.
    ''' </summary>
    Private Sub bonificacion()

        Dim msj As New frmMensajeSiNo

        msj.TopLeftColor.Color = Color.DarkOrange

        sino = ""
        msj.TextBox19.Focus()

        msj.Text = "ADVERTENCIA "
        msj.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        msj.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "

        msj.ShowDialog()

        sino = msj.TextBox19.Text.Trim.ToUpper

        msj.Dispose()


    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox27. The * search over RUTAS runs even when the box is read-only. A
    ''' cancelled search (key 0) leaves the box and Label41 unchanged.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox27.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TextBox20.Tag = MdBuscador.Campo_clave_tablas
                TextBox20.Text = MdBuscador.Campo_numero_tablas
                Label41.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In editing mode, the list number is resolved to CODLISTA. A 0 shows a message and keeps the
    ''' focus here. A valid list fills Label39 and sets listaprecio. On failure, listaprecio keeps
    ''' its previous value.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim desLista As String
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
            Else
                desLista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = desLista

                listaprecio = TextBox21.Tag

            End If
        End If

    End Sub

    ''' <summary>
    ''' A * search runs only when the box is editable. A cancelled search clears both Tag and text.
    ''' listaprecio is set only in TextBox21_Validated, so a picked list takes effect once the box
    ''' is validated.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox20.Focus()
        End If
        If KeyAscii = 42 And TextBox21.ReadOnly = False Then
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

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A blank box becomes 0. Val reads the leading number, so a value such as 150 or -5 shows the
    ''' 0-to-100 message and keeps the focus in the box.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If Me.TxtMoneda29.Text = "" Then
            Me.TxtMoneda29.Text = 0
        End If
        If Val(Me.TxtMoneda29.Text) > 100 Or Val(Me.TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            Me.TxtMoneda29.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MoverLinea is called with True when the box gains focus and with False when it loses focus
    ''' in TxtMoneda29_LostFocus.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
End Class
End Namespace
