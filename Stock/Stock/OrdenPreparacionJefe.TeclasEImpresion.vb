' Drives the preparation-order form's keyboard navigation, detail-line selection, order-state
' check, printer lookup, Crystal Reports printing and search dialogs. The reader field dr is
' reused by EstadoOrden, ImprimirComprobante and impresora. Each of them closes it before the next
' one opens another. EstadoOrden sets Preparado2, which ImpOrdenPreparacion reads on a reprint, so
' EstadoOrden must run first for the reprint to choose the right report. Principal.nomImpresora
' caches the printer name between prints. With Option Compare Text, string comparisons such as the
' code lookup in TextBox9_Validated ignore letter case.
Option Compare Text

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports SentInformes

Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of the detail line to load. MouseUp sets it from the grid's first column and
    ''' TextBox9_Validated sets it to a 1-based row position; both then call CargarLinea.
    ''' </summary>
    Private Linea As Integer
    ''' <summary>
    ''' Set to 2 when a product code is entered in TextBox9.
    ''' </summary>
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Reader shared by several methods. Each of them closes it before returning on the normal
    ''' path, because a second open reader on the same connection would fail.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Running total of PENDIENTEORDEN over the order's detail rows, reset on each EstadoOrden
    ''' call.
    ''' </summary>
    Private pendientepreparar As Decimal

    ''' <summary>
    ''' Picks the clicked grid row as the current line, but only while cmdGrabar is enabled, meaning
    ''' the form is in edit mode.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then Exit Sub
        ' Any exception is swallowed, for example when the click falls outside a data row, so the
        ' click just has no effect.
        Try
            Dim gg As DataGrid = sender
            Dim pos As DataGrid.HitTestInfo = gg.HitTest(e.X, e.Y)
            ' The key comes from column 0 of the clicked row, not from the row index.
            Me.Linea = dgDetalle.Item(pos.Row, 0)
            dgDetalle.Select(pos.Row)
            CargarLinea()
        Catch

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus around a fixed ring: TextBox3, TextBox4, TextBox5, TextBox35,
    ''' TextBox29, TextBox30, TextBox32, CheckBox1, TextBox9, TxtMoneda13, then back to TextBox3.
    ''' Key codes 40 and 38 are Keys.Down and Keys.Up.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox4.Focus()
            Case 38                      'flecha para arriba
                TxtMoneda13.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox5.Focus()
            Case 38                      'flecha para arriba
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox35.Focus()
            Case 38                      'flecha para arriba
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox29.Focus()
            Case 38                      'flecha para arriba
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox30.Focus()
            Case 38                      'flecha para arriba
                TextBox35.Focus()
        End Select
    End Sub
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox32.Focus()
            Case 38                      'flecha para arriba
                TextBox29.Focus()
        End Select
    End Sub
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.CheckBox1.Focus()
            Case 38                      'flecha para arriba
                TextBox30.Focus()
        End Select
    End Sub
    Private Sub CheckBox1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox1.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox9.Focus()
            Case 38                      'flecha para arriba
                TextBox32.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                TxtMoneda13.Focus()
            Case 38                      'flecha para arriba
                CheckBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Closes the ring: Down from the last field wraps to TextBox3 and Up goes back to TextBox9.
    ''' </summary>
    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                TextBox3.Focus()
            Case 38                      'flecha para arriba
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Disables the two editing containers together, which also disables every control inside them.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the typed character as its ASCII code.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then



        End If
        ' A null character is marked handled so it never reaches the control.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds up the sold, prepared and pending quantities over every detail row of the order named
    ''' by TextBox1 (sale code) and TextBox29 (order number), then sets Preparado and Preparado2.
    ''' </summary>
    Private Sub EstadoOrden()
        Dim CantVenta As Decimal
        Dim CantPrep As Decimal
        pendientepreparar = 0
        conta = 0
        ' Val turns non-numeric text into 0, so an empty sale box queries sale 0.
        dr = sentOrdenPreparacion.drDetalleOrdenPreparacionOri(Val(TextBox1.Text), TextBox29.Text.Trim)
        While dr.Read
            pendientepreparar = pendientepreparar + dr.Item("PENDIENTEORDEN")
            CantVenta = CantVenta + dr.Item("CANTIDADVENTA")
            CantPrep = CantPrep + dr.Item("CANTIDADPREPARADA")
        End While
        dr.Close()
        ' Preparado is True only when the total sold equals the total prepared, for example 10
        ' sold and 10 prepared.
        If CantVenta <> CantPrep Then
            Preparado = False
            ' While the totals differ, sold 10 and prepared 4 gives Preparado2 True; sold 10 and
            ' prepared 0 gives False. When the totals match it is set to False.
            If CantPrep = 0 Then
                Preparado2 = False
            Else
                Preparado2 = True
            End If
        Else
            Preparado = True
            Preparado2 = False
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, resolves the printer name if none is cached, then prints through
    ''' ImpOrdenPreparacion.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim Mens As New frmMensaje
        Mens.lblMensaje.Text = "Desea imprimir este Comprobante"
        Mens.ShowDialog()
        If Mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Only looks the printer up when none is cached, so an earlier name is reused on later
            ' prints.
            If Principal.nomImpresora = "" Then
                Try
                    ' Lookup uses TextBox35.Tag plus the machine IP, company and branch. If
                    ' several rows come back, the last one's printer wins.
                    dr = sentdetpc.Ultimo(Val(TextBox35.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpOrdenPreparacion(Principal.nomImpresora)
            End If
        End If
        Mens.Dispose()

    End Sub
    ''' <summary>
    ''' Clears the cached printer name and reloads it, so this always queries the database, keyed on
    ''' TextBox29.Tag. It also shows the result in Label66.
    ''' </summary>
    Sub impresora()
        Principal.nomImpresora = ""
        If Principal.nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        Principal.nomImpresora = dr.Item("impresora")
                        Me.Label66.Text = Principal.nomImpresora
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try
        End If
        If Principal.nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
        Else
        End If
    End Sub
    ''' <summary>
    ''' Asks for an expedition point and then for a copy count. A non-numeric first answer triggers
    ''' a warning before the copy prompt.
    ''' </summary>
    Sub CantidadCopias()
        Dim puntoExp As String
        puntoExp = InputBox("Ingrese el Punto de Expedición", "Impresion")
        If IsNumeric(puntoExp) Then
            puntoExp = InputBox("Ingrese la cantidad de copias", "Impresión")
        Else
            MessageBox.Show("Cantidad mayor a 0")
            puntoExp = InputBox("Ingrese la cantidad de copias", "Impresión")
        End If
    End Sub
    ''' <summary>
    ''' Prints the order after checking the database directly for reprints, instead of relying on
    ''' Preparado2.
    ''' </summary>
    Sub ImpOrdenPreparacionANTERIOR(ByVal nomImpresora As String)
        Dim direc As String
        Dim puntoExp As Integer = 0
        Dim sentSistema As New Funcion.Sistema
        Dim sentInf As New Informes
        Dim nomInfor As String = "impOrdenPreparacion"
        Dim nomInforPendiente As String = "impOrdenPreparacionPendiente"
        direc = sentSistema.AppPath(False)
        Me.Label66.Text = nomImpresora
        Dim Bins As String
        Dim CantCopias As Integer = 0
        ' Val gives 0 for blank or non-numeric input. After at most two re-prompts, a count that
        ' is still 0 or less makes the print loops below run zero times.
        CantCopias = Val(InputBox("Ingrese la cantidad de copias", "Impresion"))
        If Not IsNumeric(CantCopias) Then
            CantCopias = Val(InputBox("Ingrese la cantidad de copias", "Impresión"))
        Else
            If CantCopias <= 0 Then
                MessageBox.Show("Ingrese la cantidad Cantidad mayor a 0")
                CantCopias = Val(InputBox("Ingrese la cantidad de copias", "Impresión"))
            End If
        End If
        If CantCopias <= 0 Then
            MessageBox.Show("Ingrese la cantidad Cantidad mayor a 0")
            CantCopias = Val(InputBox("Ingrese la cantidad de copias", "Impresión"))
        End If
        Try
            ' Strips a trailing "bin" folder from the application path, so "C:\App\bin" becomes
            ' "C:\App" before the schema file name is appended.
            Bins = direc.Substring(direc.Length - 3, 3)
            If Bins = "bin" Then direc = direc.Substring(0, direc.Length - 4)
        Finally
        End Try
        direc += "\DsBalance.xsd"
        ' Reimpresion = 1 marks a reprint. The three queries then decide between the full report,
        ' the pending report, or refusing to print.
        If Reimpresion = 1 Then
            'hay que revisar si hay alguna cantidad diferente de cero preparada si es asi imprime la pendiente
            Dim CantidadPrepLineas As String = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & CLng(Val(TextBox1.Text.Trim)) & " AND OPR.NUMORPREPARACION = '" & TextBox29.Text.Trim.Replace("'", "''") & "' AND isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0)<> isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) /*HAVING ISNULL(SUM(OPR.CANTIDADPREPARAR),0)-ISNULL(SUM(OPR.CANTIDAD),0)>0 */ ")
            ' No differing lines: the full report is printed only if some line has a zero CANTIDAD
            ' total. Otherwise the order counts as finished and the reprint is refused.
            If CantidadPrepLineas = "" Then
                ''computamos las que estan totalmente preparadas sin importar codvenetadetalle
                CantidadPrepLineas = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & CLng(Val(TextBox1.Text.Trim)) & " AND OPR.NUMORPREPARACION = '" & TextBox29.Text.Trim.Replace("'", "''") & "' AND isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0)=0")
                If CantidadPrepLineas <> "" Then
                    Dim informe As New impOrdenPreparacion
                    Dim ds = sentInf.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
                    Dim i As Integer
                    informe.SetDataSource(ds)
                    informe.PrintOptions.PrinterName = nomImpresora
                    For i = 1 To CantCopias
                        ' Each pass prints one uncollated copy of all pages (page range 0 to 0),
                        ' so CantCopias passes give CantCopias copies.
                        informe.PrintToPrinter(1, False, 0, 0)
                    Next
                Else
                    MessageBox.Show("La orden ya esta terminada no se puede reimprimir")
                End If
            Else
                ''computamos las que estan totalmente preparadas sin importar codvenetadetalle
                CantidadPrepLineas = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & CLng(Val(TextBox1.Text.Trim)) & " AND OPR.NUMORPREPARACION = '" & TextBox29.Text.Trim.Replace("'", "''") & "' AND isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0)=0")
                ' Differing lines exist: lines with a zero CANTIDAD total get the full report,
                ' otherwise the pending-only report is printed.
                If CantidadPrepLineas <> "" Then
                    Dim informe As New impOrdenPreparacion
                    Dim ds = sentInf.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
                    Dim i As Integer
                    informe.SetDataSource(ds)
                    informe.PrintOptions.PrinterName = nomImpresora
                    For i = 1 To CantCopias
                        informe.PrintToPrinter(1, False, 0, 0)
                    Next
                Else
                    Dim informe As New impOrdenPreparacionPendiente
                    Dim ds = sentInf.infOrdenPreparacionPendiente(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
                    Dim i As Integer
                    informe.SetDataSource(ds)
                    informe.PrintOptions.PrinterName = nomImpresora
                    For i = 1 To CantCopias
                        informe.PrintToPrinter(1, False, 0, 0)
                    Next

                End If
            End If

        Else
            Dim informe As New impOrdenPreparacion
            Dim ds = sentInf.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
            Dim i As Integer
            informe.SetDataSource(ds)
            informe.PrintOptions.PrinterName = nomImpresora
            For i = 1 To CantCopias
                informe.PrintToPrinter(1, False, 0, 0)
            Next

        End If


    End Sub
    ''' <summary>
    ''' Prints the preparation order on the given printer. On a reprint it picks the full or pending
    ''' report from Preparado2, which EstadoOrden must have set.
    ''' </summary>
    Sub ImpOrdenPreparacion(ByVal nomImpresora As String)
        Dim direc As String
        Dim puntoExp As Integer = 0
        Dim sentFuncion As New Funcion.Sistema
        Dim sentInf As New Informes
        Dim nomInfor As String = "impOrdenPreparacion"
        Dim nomInforPendiente As String = "impOrdenPreparacionPendiente"
        direc = sentFuncion.AppPath(False)
        Me.Label66.Text = nomImpresora
        Dim Bins As String
        Dim CantCopias As String = ""

        ' Re-prompts until the answer is numeric and above 0. Cancel returns an empty string,
        ' which fails IsNumeric, so the prompt repeats.
        Do
            CantCopias = InputBox("Ingrese la cantidad de copias a imprimir", "Impresión")
        Loop While Not IsNumeric(CantCopias) Or Not Val(CantCopias) > 0
        ' Caps the count at four, for example an answer of 7 prints 4 copies.
        If CInt(CantCopias) > 4 Then
            CantCopias = 4
        End If
        Try
            Bins = direc.Substring(direc.Length - 3, 3)
            If Bins = "bin" Then direc = direc.Substring(0, direc.Length - 4)
        Finally
        End Try
        direc += "\DsBalance.xsd"
        If Reimpresion = 1 Then
            'hay que revisar si hay alguna cantidad diferente de cero preparada si es asi imprime la pendiente
            If Preparado2 = False Then
                Dim informe As New impOrdenPreparacion
                Dim ds = sentInf.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
                Dim i As Integer
                informe.SetDataSource(ds)
                informe.PrintOptions.PrinterName = nomImpresora
                ' The string count converts to an integer as the loop bound, and each pass prints
                ' one full copy.
                For i = 1 To CantCopias
                    informe.PrintToPrinter(1, False, 0, 0)
                Next
            Else
                Dim informe As New impOrdenPreparacionPendiente
                Dim ds = sentInf.infOrdenPreparacionPendiente(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
                Dim i As Integer
                informe.SetDataSource(ds)
                informe.PrintOptions.PrinterName = nomImpresora
                For i = 1 To CantCopias
                    informe.PrintToPrinter(1, False, 0, 0)
                Next

            End If
        Else
            Dim informe As New impOrdenPreparacion
            Dim ds = sentInf.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, Principal.EmpDescripcion, direc)
            Dim i As Integer
            informe.SetDataSource(ds)
            informe.PrintOptions.PrinterName = nomImpresora
            For i = 1 To CantCopias
                informe.PrintToPrinter(1, False, 0, 0)
            Next

        End If
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the generic search dialog on products joined with their line.
    ''' MdBuscador.Campo_clave_tablas holds "0" unless a product is picked, in which case it holds
    ''' the chosen key.
    ''' </summary>
    Sub buscar_producto()
        Dim prod As New BuscarCodigo
        Dim miFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = "0"
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        ' The filter ends in "P.CODEMPRESA = " with no value, so the company code must be appended
        ' before the query runs.
        prod.sentencia_where = "P.CODEMPRESA = "
        prod.Text = "Producto"
        prod.ShowDialog()
        If prod.DialogResult = DialogResult.OK Then
            Dim BusReturn As parametros = prod.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = BusReturn.CodBuscar
        End If
        prod.Dispose()
    End Sub
    ''' <summary>
    ''' Lists sales that have preparation orders, excluding ESTADO 5, showing the sale number with
    ''' its payment mode (0 CONTADO, 1 CREDITO). It then loads the chosen order.
    ''' </summary>
    Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V inner join ORDENPREPARACION OPR on V.CODVENTA = OPR.CODVENTA", _
                                                     "CONVERT(VARCHAR(10), FECHAORPREPARACION, 103)", _
                                                     "V.CODVENTA", _
                                                     "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", _
                                                     "Buscar Órdenes de Preparación", _
                                                     "ESTADO <> 5 AND V.CODEMPRESA = ", _
                                                     "OPR.NUMORPREPARACION, V.CODVENTA, V.NUMVENTA, V.MODALIDADPAGO, V.FECHAVENTA, OPR.FECHAORPREPARACION", _
                                                     "", "OPR.NUMORPREPARACION", "Número Orden", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "Fecha Venta", "", "", "", "", "", "")
        ' Any value other than the "0" sentinel is taken as a selection. The sale code fills
        ' TextBox1, and Campo1_clave is passed along to load the bindings.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas, MdBuscador.Campo1_clave)
        End If
    End Sub
    ''' <summary>
    ''' Generic search: stores the table and column names in the shared Principal search settings,
    ''' shows the dialog, and leaves the picked key in MdBuscador.Campo_clave_tablas ("0" if
    ''' cancelled).
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim BuscarT As New BuscarCodigo
        Dim miFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = "0"
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        MdBuscador.Campo_clave_tablas = "0"
        BuscarT.Text = nombre_tabla
        BuscarT.ShowDialog()
        If BuscarT.DialogResult = DialogResult.OK Then
            Dim BusReturn As parametros = BuscarT.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = BusReturn.CodBuscar
        End If
        BuscarT.Dispose()
    End Sub

    ''' <summary>
    ''' Down moves to TextBox2. Up does nothing.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                Me.TextBox2.Focus()
            Case 38                      'flecha para arriba
        End Select
    End Sub

    ''' <summary>
    ''' While editing is enabled, scrolling the grid puts focus back on the product-code box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' txtFocus.Text acts as a step marker. "linea" runs agregarDetalle and then, because the text
    ''' has just been changed, the next If also matches and runs agregarNuevoDetalle. "nolimpiar"
    ''' only refocuses TextBox9, and any other text does nothing.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Finds the typed code in detPreparar and loads that line. An empty box moves focus to
    ''' cmdGrabar instead.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim i As Integer
        Dim Pos As Integer = 0
        If TextBox9.Text <> "" Then
            Me.EstadoDetalle = 2
            ' Linear scan where the first match wins. Linea is 1-based, so a match in the first
            ' row gives Linea = 1.
            For i = 1 To detPreparar.Rows.Count
                If detPreparar.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                    Pos = 1
                    Me.Linea = i
                    Exit For
                End If
            Next
            ' Pos stays 0 when no row matched, so the user is warned and kept on the code box.
            If Pos = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
            Else
                CargarLinea()
            End If
        Else
            cmdGrabar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Down goes to cmdGrabar only when CheckBox1 is checked, otherwise focus stays on the
    ''' checkbox. Up jumps to TextBox4.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 40                      'flecha para abajo
                If CheckBox1.Checked Then
                    cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If
            Case 38                      'flecha para arriba
                TextBox4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the application folder, dropping a trailing bin folder the same way the print
    ''' routines do.
    ''' </summary>
    Sub InformeEntregas()
        'path del usuario para el informe
        Dim direc As String
        Dim sentFuncion As New Funcion.Sistema
        Dim sentInf As New Informes
        Dim sentfrm As New VerInformes
        direc = sentFuncion.AppPath(False)
        Dim Bins As String
        Try
            ' The Try has no Catch, so an exception from Substring, such as on a path shorter than
            ' three characters, still reaches the caller.
            Bins = direc.Substring(direc.Length - 3, 3)
            If Bins = "bin" Then direc = direc.Substring(0, direc.Length - 4)
        Finally
        End Try
    End Sub
End Class
End Namespace
