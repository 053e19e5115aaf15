' Suggests a sale price for a product, computes the client's outstanding balance and available
' credit, and prints a delivery note (remisión) for the current sale. It also handles the branch
' field, keyboard navigation between fields, and the client and due-date dialogs. Window state and
' colours are loaded from ElriVo.xml beside the assembly by Configuraciones and written back to it
' on closing. Results pass between methods through form fields such as detPrecio, totalsaldo,
' minimafecha, detVentas2 and detRemision. Principal.nomImpresora caches the printer after the
' first lookup, so later remisión prints skip that lookup.
Option Strict Off
Option Explicit On

Imports Funcion.Cadenas
Imports System.Drawing.Printing
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Data
Imports Stock.Reportes
Imports System.Xml

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for a price for product codigo in list CODIGO_LISTA, relaxing the match over five
    ''' passes. Pass 1 needs the list, the currency in TextBox6.Tag and the priority in
    ''' TextBox14.Tag. Pass 2 drops the priority. Passes 3 and 4 accept the currencies in
    ''' TextBox15.Tag and TextBox16.Tag and convert the price. Pass 5 accepts any currency in the
    ''' list. When no row matches in any pass, the result stays 0. The result goes to
    ''' precioventalista and TxtMoneda4.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim fila, prioridad As Integer
        Dim precio_sugerido, precio_aux_sugerido As Decimal
        Dim codmoneda As Long
        Dim ctacotizacion1_sugerido, ctacotizacion2_sugerido As Decimal
        Dim codlista_aux As Long

        Dim dataset_sugerido As DataSet

        codlista_aux = CODIGO_LISTA

        dataset_sugerido = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)

        detPrecio = dataset_sugerido.Tables("Table")

        precio_sugerido = 0

        prioridad = 1

        Do While prioridad <= 5
            ' Every row, matching or not, writes its precioventa into txtPrecio. DecimalPrecio and
            ' CotizacionMonedaPrecio run with that row's currency before the priority test.
            For fila = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(fila).Item("codmoneda")
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")
                precio_aux_sugerido = CDec(txtPrecio.Text)
                Dim codigoLista As Decimal = detPrecio.Rows(fila).Item("codlista")

                Select Case prioridad

                    Case 1
                        'utiliza la moneda del remitente
                        If detPrecio.Rows(fila).Item("codlista") = codlista_aux And detPrecio.Rows(fila).Item("codmoneda") = TextBox6.Tag And (detPrecio.Rows(fila).Item("codprioridad") = TextBox14.Tag) Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")
                            precio_sugerido = CDec(txtPrecio.Text)
                            ' Setting prioridad to 5 ends the outer loop after this pass, since
                            ' the increment below makes it 6. The rows left in this pass are
                            ' skipped, so this price is kept.
                            prioridad = 5
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(fila).Item("CODLISTA") = codlista_aux And detPrecio.Rows(fila).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")
                            precio_sugerido = CDec(txtPrecio.Text)
                            prioridad = 5
                            Exit For
                        End If

                    Case 3
                        'utiliza la moneda extra 1
                        If detPrecio.Rows(fila).Item("CODLISTA") = codlista_aux And detPrecio.Rows(fila).Item("codmoneda") = TextBox15.Tag Then
                            ctacotizacion1_sugerido = TxtMoneda1.Text
                            ctacotizacion2_sugerido = TxtMoneda24.Text
                            ' Converts by multiplying by TxtMoneda24 and dividing by TxtMoneda1.
                            ' For example, price 10 with TxtMoneda24 = 7000 and TxtMoneda1 = 1
                            ' gives 70000, which is then passed through Ajuste with canDecimales.
                            ' A TxtMoneda1 of zero makes the Decimal division throw.
                            txtPrecio.Text = sentFuncion.Ajuste((precio_aux_sugerido * ctacotizacion2_sugerido) / ctacotizacion1_sugerido, canDecimales)
                            precio_sugerido = CDec(txtPrecio.Text)
                            prioridad = 5
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(fila).Item("CODLISTA") = codlista_aux And detPrecio.Rows(fila).Item("codmoneda") = TextBox16.Tag Then
                            ctacotizacion1_sugerido = TxtMoneda1.Text
                            ctacotizacion2_sugerido = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio_aux_sugerido * ctacotizacion2_sugerido) / ctacotizacion1_sugerido, canDecimales)
                            precio_sugerido = CDec(txtPrecio.Text)
                            prioridad = 5
                            Exit For
                        End If

                    Case 5
                        ' Has no Exit For, unlike the other cases, so each later matching row in
                        ' this pass overwrites the price and the last matching row wins.
                        If detPrecio.Rows(fila).Item("CODLISTA") = codlista_aux Then
                            ctacotizacion1_sugerido = TxtMoneda1.Text
                            ctacotizacion2_sugerido = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio_aux_sugerido * ctacotizacion2_sugerido) / ctacotizacion1_sugerido, canDecimales)
                            precio_sugerido = CDec(txtPrecio.Text)
                            prioridad = 5
                        End If

                End Select

            Next fila

            prioridad = prioridad + 1

        Loop

        precioventalista = precio_sugerido

        TxtMoneda4.Text = precio_sugerido
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    ''' <summary>
    ''' Adds up invoice and promissory-note balances for the client in TextBox2.Tag, converting each
    ''' with its own cotizacion1. For example, a saldo of 100 at cotizacion1 7000 adds 700000. The
    ''' total goes to TxtMoneda25.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0

        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)

        Do While dr.Read()
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()

        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)

        Do While dr.Read()
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()

        ' Clears the bindings first so the assigned Text is not driven by an earlier data binding.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Computes available credit as LimiteCredito minus the balances and cheques returned for the
    ''' client up to the date in TextBox5, and puts it in TxtMoneda25. Pending cheques go to
    ''' TxtMoneda35. The earliest due date goes to minimafecha.
    ''' </summary>
    Private Sub saldocliente()
        Dim fechavenfactura, fechavenpagare As String
        Dim cuentafactura, cuentapagare As Integer

        totalsaldo = 0
        totalcheques = 0
        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)

        ' The sums cover every row. The due dates and counts keep only the values from the last
        ' row read.
        Do While dr.Read()
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            fechavenfactura = dr.Item("vencimientofactura")
            fechavenpagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()

        ' minimafecha is only assigned here, never cleared, so when there are no pagarés a value
        ' left from an earlier call takes part in the comparison below.
        If cuentapagare > 0 Then
            minimafecha = fechavenpagare
        End If

        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(fechavenfactura) < CDate(minimafecha) Then
                    minimafecha = fechavenfactura
                End If
            Else
                minimafecha = fechavenfactura
            End If
        End If

        TxtMoneda25.DataBindings.Clear()
        ' For example, a limit of 1000000 with a balance of 300000 and cheques of 200000 shows
        ' 500000.
        TxtMoneda25.Text = LimiteCredito - totalsaldo - totalcheques
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress

        ' Lets through only the listed letters, digits and symbols, plus backspace, Enter, space
        ' and '*'. Enter moves to TextBox3, and '*' opens the branch lookup when the field is
        ' editable.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim var As Object
        var = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"

        If InStr(var, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                ' buscar_tabla leaves the chosen key in Campo_clave_tablas, and 0 means nothing
                ' was picked, so the field is cleared.
                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        ' Changing KeyAscii does not alter e.KeyChar, so a rejected key is dropped only by setting
        ' e.Handled.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode 'aqui con e.KeyCode capturamos el codigo de la tecla
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' Validation runs only while cmdGrabar is enabled. An empty field is left as is.
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If txtNumSucursal.Text = "" Then
            Exit Sub
        Else
            lblDescripSuc.Text = ""
            ' Validar_Tabla returns the CODSUCURSAL for the typed number, and 0 means the number
            ' was not found.
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo, "")
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Me.txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                ' Finds the branch this one belongs to. When that parent's number comes back as 0,
                ' the branch's own number is used. For example, a branch with no parent gets its
                ' own number in numSucursalPertenece.
                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo, "")
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
                If numSucursalPertenece = 0 Then
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml. The key Ventas maximizes
    ''' the window when its value is "1" and shows it normal otherwise. VentasColor12 and
    ''' VentasColor22 set the two gradient colours through AColor.
    ''' </summary>
    Public Sub Configuraciones()

        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = archivo.Location        'obtain the location of the module
        Dim sinExtension As String = path

        sinExtension = System.IO.Path.GetDirectoryName(path)

        Dim info As New IO.FileInfo(sinExtension & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument

        ' A missing ElriVo.xml beside the assembly throws here.
        document.Load(info.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In document.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor12" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor22" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes the window state back into ElriVo.xml, then marks this machine inactive through
    ''' ModificarActivoDetpc. When either authorization flag is 1, it also clears the authorizations
    ''' for this machine and the branch in txtNumSucursal.Tag. The colour keys written here are
    ''' VentasColor1 and VentasColor2, which differ from the keys Configuraciones reads.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = archivo.Location        'obtain the location of the module
        Dim sinExtension As String = path

        sinExtension = System.IO.Path.GetDirectoryName(path)

        Dim info As New IO.FileInfo(sinExtension & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument

        document.Load(info.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In document.Item("configuration").Item("Usuario")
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

        ' The file is saved before the database calls, so a failure in those calls still leaves
        ' the settings stored. A failure is only reported through Mensaje and does not cancel
        ' closing.
        document.Save(info.FullName)

        If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills detVentas2 with the distinct keys that Extrae returns for arguments 1 and 6 on each
    ''' detVentas Codigo, in first-seen order. For example, rows giving keys A, B, A produce A, B.
    ''' When detVentas is empty, detVentas2 is not rebuilt and keeps its earlier contents.
    ''' </summary>
    Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then

            detVentas2 = New DataTable("detVentas2")
            Dim myDataColumn As DataColumn
            myDataColumn = New DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(myDataColumn)

            For m = 1 To detVentas.Rows.Count

                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                ban = 0

                ' Linear search of the keys collected so far. ban = 1 marks a duplicate so it is
                ' not added again.
                For Item As Integer = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(Item - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next

                If ban = 0 Then

                    Dim Myrow2 As DataRow
                    Dim fila2 = detVentas2.Rows.Count + 1
                    Myrow2 = detVentas2.NewRow()
                    detVentas2.Rows.Add(Myrow2)
                    detVentas2.Rows(fila2 - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus away from it: to TxtMoneda3 while cmdGrabar is
    ''' enabled, and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and selects column 0 of the last row.
    ''' With no rows, it clears the styles and the source instead. Any exception is swallowed.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")
                Dim currentCell As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = currentCell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds the instalment grid each time Panel1 becomes visible, so it shows the current
    ''' detCobranza rows.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the ClienteMostrador dialog with the current client filled in. On OK, it copies the
    ''' chosen text back and runs TextBox2_Validated directly to load the client. Otherwise it
    ''' clears the field and returns focus to it. Campo_clave_tablas is reset to 0 before the dialog
    ''' opens.
    ''' </summary>
    Sub CargarCliente()

        Dim f As New ClienteMostrador
        Dim fun As New Funcion.Funcion

        Campo_clave_tablas = 0

        f.TextBox2.Text = TextBox2.Text
        f.TextBox2.Tag = TextBox2.Tag
        f.TextBox4.Focus()
        f.ShowDialog()

        Dim e As System.EventArgs

        If f.DialogResult = DialogResult.OK Then
            TextBox2.Text = ""
            TextBox2.Text = f.TextBox2.Text
            Me.TextBox2_Validated(Me, e)
        Else
            TextBox2.Text = ""
            TextBox2.Focus()
        End If
        f.Dispose()

    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves to TextBox9. Nothing in this handler resets KeyAscii, so the check below
        ' applies only to a NUL character.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode 'aqui con e.KeyCode capturamos el codigo de la tecla
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                Me.TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Asks for a number of days in frmVencimiento, resets the instalment count to 0, and sets
    ''' TextBox22 to the date in TextBox5 plus those days. For example, 30 puts it thirty days
    ''' later. Val turns non-numeric input into 0, and CDate throws if TextBox5 does not hold a
    ''' date.
    ''' </summary>
    Private Sub CargarVencimiento()

        Dim f As New frmVencimiento

        f.TextBox19.Focus()

        f.ShowDialog()

        frecuencia = Val(f.TextBox19.Text)

        f.Dispose()

        cantidadcuotas = 0

        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    ''' <summary>
    ''' Shows the stock form modally for the product code passed in its Tag. No value is returned,
    ''' so callers get Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim f As New existencias

        f.Tag = codigo_producto

        f.ShowDialog()

        f.Dispose()

    End Function

    Private Sub ImprimirRemision()
        Dim cod As Integer

        Dim msg As New frmMensaje

        msg.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"

        msg.ShowDialog()

        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' When no printer is cached, looks one up for the user in TextBox3.Tag on this
            ' machine, keeping the last row read. Errors are swallowed, leaving the name empty.
            If Principal.nomImpresora = "" Then
                'Busco una impresora del sistema (por maquina)
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        Do While dr.Read()
                            Principal.nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If

            ' A name found here stays in Principal.nomImpresora, so later prints skip the lookup.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(Principal.nomImpresora)
            End If

        End If

        msg.Dispose()

    End Sub

    ''' <summary>
    ''' Builds detRemision from the sale lines and shows it in the Remision form. It then fills the
    ''' impRemision report through ImpRemision with the DsBalance.xsd schema and prints one copy to
    ''' nomImpresora.
    ''' </summary>
    Sub Impremision(ByVal nomImpresora As String)
        Dim rutaAplicacion As String
        Dim fun As New Funcion.Sistema
        Dim infor As New SentInformes.Informes
        Dim reporte As New impRemision

        rutaAplicacion = fun.AppPath(False)

        Try

            Dim tres As String
            ' Substring throws on a path shorter than three characters. The Try has no Catch, so
            ' that exception propagates to the caller.
            tres = rutaAplicacion.Substring(rutaAplicacion.Length - 3, 3)

            ' Removes the trailing "bin" and the separator before it, four characters in all, so
            ' the schema is looked for in the parent folder.
            If tres = "bin" Then
                rutaAplicacion = rutaAplicacion.Substring(0, rutaAplicacion.Length - 4)
            End If
        Finally
        End Try

        rutaAplicacion = rutaAplicacion & "\DsBalance.xsd"

        ' The table must be created before it is filled, because MakeDataSetRemision writes into
        ' detRemision's columns.
        MakeTableRemision()
        MakeDataSetRemision()

        Dim f As New Remision

        f.Tag = detRemision

        f.ShowDialog()

        f.Dispose()

        reporte.SetDataSource(infor.ImpRemision(rutaAplicacion, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, detRemision))

        reporte.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy. Start and end pages of 0 print every page.
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

    ''' <summary>
    ''' Recreates detRemision on each call, discarding earlier rows. Columns are added in the order
    ''' Lin, Codigo, Descripcion, Cantidad, Eliminado, CodProducto, and Cantidad holds text.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")

        ' Create columns and add to dt

        Dim myDataColumn1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim myDataColumn2 As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim myDataColumn3 As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim myDataColumn8 As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim myDataColumn9 As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim myDataColumn13 As DataColumn = New DataColumn("Eliminado", GetType(System.Int16))

        detRemision.Columns.Add(myDataColumn1)
        detRemision.Columns.Add(myDataColumn2)
        detRemision.Columns.Add(myDataColumn8)
        detRemision.Columns.Add(myDataColumn9)
        detRemision.Columns.Add(myDataColumn13)
        detRemision.Columns.Add(myDataColumn3)

    End Sub

    ''' <summary>
    ''' Copies every detVentas row, including those with Eliminado set, numbering Lin from 1. For
    ''' example, three sale lines give Lin 1, 2 and 3.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim Myrow As DataRow

        For c As Integer = 1 To detVentas.Rows.Count
            Dim fila = detRemision.Rows.Count + 1
            Myrow = detRemision.NewRow()
            Myrow("Lin") = fila
            detRemision.Rows.Add(Myrow)
            detRemision.Rows(fila - 1).Item("Codigo") = detVentas.Rows(c - 1).Item("Codigo")
            detRemision.Rows(fila - 1).Item("Descripcion") = detVentas.Rows(c - 1).Item("Descripcion")
            detRemision.Rows(fila - 1).Item("Cantidad") = detVentas.Rows(c - 1).Item("Cantidad")
            detRemision.Rows(fila - 1).Item("Eliminado") = detVentas.Rows(c - 1).Item("Eliminado")
            detRemision.Rows(fila - 1).Item("CodProducto") = detVentas.Rows(c - 1).Item("CodProducto")
        Next

    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves to TextBox29, and the arrow keys in TxtMoneda27_KeyDown move between
        ' TextBox18 and TextBox29.
        If KeyAscii = 13 Then
            TextBox29.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode 'aqui con e.KeyCode capturamos el codigo de la tecla
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox29.TextChanged
    End Sub
End Class
End Namespace
