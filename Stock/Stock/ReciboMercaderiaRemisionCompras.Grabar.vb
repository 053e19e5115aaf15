' Drives saving a goods-receipt remission against a purchase, with one row per product in the
' detRecepcion table. CargarLinea copies a selected row into the edit controls, and agregarDetalle
' checks it for duplicate codes and rebinds the grid. The cmdGrabar caption doubles as a mode
' flag. RecepcionParcial sets it to "&Grabar" after confirmation, ValidarComprobante then proposes
' the next remission number, and Grabar validates, totals the quantities and inserts the
' remission, then clears the caption and reloads the form. Cancelar resets the table, the controls
' and EstadoDetalle.
Imports MetroFramework
Imports System.Data.SqlClient
Imports FacturacionElectronica.Funciones
Imports FacturacionElectronica.Parameters
Imports EsquemasFacturacionElectronica
Imports System.Xml.Serialization

Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Receives the proposed remission number; Grabar refuses to save while it is empty.
    ''' </summary>
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Tag holds the selected voucher type code; zero means none is chosen, which both
    ''' ValidarComprobante and Grabar reject.
    ''' </summary>
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Quantity to receive for the current line; CargarLinea and agregarNuevoDetalle both leave
    ''' focus here.
    ''' </summary>
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' 1-based position of the selected detail row; CargarLinea and the duplicate check subtract
    ''' one to index detRecepcion.Rows.
    ''' </summary>
    Private Linea As Integer
    ''' <summary>
    ''' 0 while adding a new line, 2 while editing the row at Linea, 1 after Cancelar, where
    ''' agregarDetalle runs no duplicate-code check at all.
    ''' </summary>
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Reader filled by sentdetpc.Ultimo and closed in ValidarComprobante's Finally block.
    ''' </summary>
    Dim dr As SqlDataReader
    Private CantidadComprada As Integer
    ''' <summary>
    ''' Holds the next number proposed by ValidarComprobante; Grabar reuses it for the short part of
    ''' the saved number.
    ''' </summary>
    Private numero As String
    Private con As Integer

    ''' <summary>
    ''' Passed unchanged to insertarRemisionCompra together with numSucursalPertenece.
    ''' </summary>
    Dim Timbrado As String
    Dim numSucursalPertenece As String

    ''' <summary>
    ''' Builds the grid style for the detRecepcion table; columns show in the order they are added,
    ''' and a column shows data only when its MappingName matches a table column.
    ''' </summary>
    Private Sub MakeDataStyle()
        'creando un objeto datagridtablestyle
        Dim myGridTableStyle As New DataGridTableStyle()
        myGridTableStyle.MappingName = "detRecepcion"
        myGridTableStyle.AlternatingBackColor = Color.LightGray

        Dim myGridcolumnstyle As New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "Lin"
        myGridcolumnstyle.HeaderText = ""
        myGridcolumnstyle.Width = 20
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridcolumnstyle = New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "Codigo"
        myGridcolumnstyle.HeaderText = "Codigo"
        myGridcolumnstyle.Width = 92
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridcolumnstyle = New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "Descripcion"
        myGridcolumnstyle.HeaderText = "Descripción"
        myGridcolumnstyle.Width = 213
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridcolumnstyle = New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "CantidadComprada"
        myGridcolumnstyle.HeaderText = "Cant.Compra"
        myGridcolumnstyle.Alignment = HorizontalAlignment.Right
        myGridcolumnstyle.Width = 75
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridcolumnstyle = New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "Pendientes"
        myGridcolumnstyle.HeaderText = "Pendientes"
        myGridcolumnstyle.Width = 75
        myGridcolumnstyle.Alignment = HorizontalAlignment.Right
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridcolumnstyle = New DataGridTextBoxColumn()
        myGridcolumnstyle.MappingName = "CantidadARecibir"
        myGridcolumnstyle.HeaderText = "Cant. a Recibir"
        myGridcolumnstyle.Width = 75
        myGridcolumnstyle.Alignment = HorizontalAlignment.Right
        myGridTableStyle.GridColumnStyles.Add(myGridcolumnstyle)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first matters because agregarDetalle calls this on every line, and the
        ' collection rejects a second style with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myGridTableStyle)
    End Sub
    ''' <summary>
    ''' Empties the edit fields and focuses the quantity box so the next line can be typed.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda13.Focus()
    End Sub
    ''' <summary>
    ''' Copies row Linea-1 into the edit controls, so Linea = 3 reads Rows(2). Each quantity passes
    ''' through the Decimal cpx before reaching its TxtMoneda, and TextoSQL is then called with that
    ''' text. Setting EstadoDetalle = 2 makes agregarDetalle skip this row in its duplicate check.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detRecepcion.Rows(Linea - 1).Item("Codigo")
        ' Tag gets the product code found by matching the typed code against CODIGOBARRA in
        ' PRODUCTOS for the current company.
        TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Global.Stock.Principal.EmpCodigo)
        TxtMoneda1.Text = "0"
        TextBox10.Text = detRecepcion.Rows(Linea - 1).Item("Descripcion")
        Dim cpx As Decimal = detRecepcion.Rows(Linea - 1).Item("CantidadCompra")
        TxtMoneda3.Text = cpx
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        cpx = detRecepcion.Rows(Linea - 1).Item("Pendientes")
        TxtMoneda4.Text = cpx
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        cpx = detRecepcion.Rows(Linea - 1).Item("CantidadRecibida")
        TxtMoneda2.Text = cpx
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        cpx = detRecepcion.Rows(Linea - 1).Item("CantidadARecibir")
        TxtMoneda13.Text = cpx
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        aux3.Text = detRecepcion.Rows(Linea - 1).Item("TOTALRECEPCION")
        aux4.Text = TxtMoneda4.Text
        TxtMoneda13.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates the edited line, rejects a product code already present in the detail, then
    ''' rebuilds and restyles the grid.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        ElseIf (TxtMoneda4.Text = "") Or (TxtMoneda2.Text = "") Then
            TxtMoneda4.Text = 0
            TxtMoneda2.Text = 0
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese la candidad entregada")
            txtFocus.Text = "nolimpia"
            TxtMoneda13.Focus()
            Exit Sub
        Else
            ' Scans rows 1 to Count. In state 2 the edited row is skipped: with codes A, B, C and
            ' Linea = 2, entering A stops but keeping B passes. State 0 checks every row.
            Dim cont As Long = detRecepcion.Rows.Count
            Dim x As Long = 1
            While x <= cont
                If EstadoDetalle = 2 And Not x = Linea Then
                    If detRecepcion.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                ElseIf EstadoDetalle = 0 Then
                    If detRecepcion.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
                x = x + 1
            End While
            ' The table is rebuilt by MakeDataSet(0), styled again and rebound to myDataSet's
            ' detRecepcion table.
            MakeDataSet(0)
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detRecepcion")
            If detRecepcion.Rows.Count < 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            limpiarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Outlines objControl with six line controls that also rise 25 pixels above it; Mostrar shows
    ''' or hides all six. For a control at (100,50), width 80, height 20: Linea1 runs x=98 from y=25
    ''' to 70, Linea6 spans x=98 to 162 at y=25, Linea5 drops at x=162 to y=50, Linea4 runs from
    ''' x=164 to 179 at y=48, Linea3 descends at x=179, and Linea2 closes the bottom at y=69.
    ''' </summary>
    Public Sub MoverLinea(ByVal objControl As Object, ByVal Mostrar As Boolean)
        ' Brought to the front first so the outline is drawn over neighbouring controls.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(objControl.Location.X - 2, objControl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objControl.Location.X - 2, objControl.Location.Y + 19, objControl.Width + 4, 3)
        Linea3.SetBounds(objControl.Location.X + objControl.Width - 1, objControl.Location.Y - 2, 3, objControl.Height + 2)
        Linea4.SetBounds(objControl.Location.X + objControl.Width - 16, objControl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objControl.Location.X + objControl.Width - 18, objControl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objControl.Location.X - 2, objControl.Location.Y - 25, objControl.Width - 16, 3)
    End Sub
    ''' <summary>
    ''' Acts only while saving is enabled. It reads the last number for the voucher type, machine,
    ''' company and branch and proposes one more, so 41 becomes 42. If that number already exists
    ''' for the same reception date, branch and company, the whole form is cancelled.
    ''' </summary>
    Private Sub ValidarComprobante()
        If cmdGrabar.Enabled = True Then
            If Not TextBox35.Tag = 0 Then
                ' Reset so that an empty result leaves no printer name from an earlier call.
                Global.Stock.Principal.nomImpresora = ""
                Try
                    ' Any error while reading the last number is shown to the user. The reader is
                    ' still closed in Finally.
                    dr = sentdetpc.Ultimo(Val(TextBox35.Tag), Global.Stock.Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            ' The number is proposed only in save mode, but the printer name is
                            ' taken from every row read.
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = dr.Item("ultimo") + 1
                                ''''aqui se lansa la validacion
                                If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISIONCOMPRAS", "NUMREMISION = " & numero & "  AND FECHARECEPCION = '" & TextBox30.Text.Replace("'", "''") & "' AND CODSUCURSAL = " & Principal.SucCodigo & "  AND CODEMPRESA = ", Principal.EmpCodigo) Then
                                    Mensaje("El número de Remisión generado ya existe")
                                    Cancelar()
                                    ' Leaving here still runs the Finally block, so the reader is
                                    ' closed.
                                    Exit Sub
                                Else
                                    TextBox29.Text = numero
                                End If
                            End If
                            Global.Stock.Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
            Else
                Mensaje("No existe tipo de comprobante")
                Cancelar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Editing is allowed only when the purchase in TextBox1 has no rows in FACTURAPAGOAFECTADA,
    ''' where Maximo above zero means a payment is applied. Assigning the text to a Long throws if
    ''' it is not numeric.
    ''' </summary>
    Private Sub RecepcionParcial()
        Dim codcompra As Long
        codcompra = TextBox1.Text
        If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codcompra & " ") > 0 Then
            Mensaje("Esta Compra no se puede modificar porque ya tiene pagos aplicados")
            Exit Sub
        End If
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea modificar el Comprobante"
        frmMsg.ShowDialog()
        ' On Yes the product fields are locked and the caption becomes "&Grabar", which
        ' ValidarComprobante and Grabar read as save mode.
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            TextBox9.ReadOnly = True
            TextBox10.ReadOnly = True
            TxtMoneda3.ReadOnly = True
            cmdGrabar.Text = "&Grabar"
        End If
        frmMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Checks run in order and the first failure stops the save with a message.
    ''' </summary>
    Private Sub Grabar()

        If detRecepcion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If TextBox35.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox29.Text = "" Then
            Mensaje("Ingrese un Nro de remision")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Tag = 0 Then
            Mensaje("La remision debe tener Nro de Movimiento")
            TextBox3.Focus()
            Exit Sub
        End If
        If detRecepcion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox35.Text & " no contiene lineas de Detalle ")
            Exit Sub

        Else
            Dim nr As Long
            ' Rejects the number if a remission already exists for the same branch
            ' (TextBox17.Tag), number and purchase (TextBox4.Tag).
            nr = Val(Principal.funcion.ExecuteScalar("SELECT MAX(CODREMISIONCOMPRA) FROM REMISIONCOMPRAS WHERE CODSUCURSAL = " & TextBox17.Tag & " AND NUMREMISION = '" & TextBox29.Text.Replace("'", "''") & "' AND CODCOMPRA = " & TextBox4.Tag & " "))
            If nr > 0 Then
                Mensaje("Ya existe una Remision con esta numeracion en esta sucursal, favor verificar")
                TextBox17.Focus()
                Exit Sub
            End If

            Dim Cantidaddespues As Decimal
            Dim TotalRemision As Decimal
            Dim aux1 As Integer
            ' Sums CantidadARecibir over all rows: quantities 3, 0 and 2 give 5 and the save goes
            ' on, while an all-zero detail stops it.
            For aux1 = 0 To detRecepcion.Rows.Count - 1

                Dim Moneda1, moneda2 As Long
                Dim CambioSeleccionado As Decimal
                Moneda1 = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD", "1", Principal.EmpCodigo, "")
                moneda2 = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", detRecepcion.Rows(aux1).Item("CodProducto"), Principal.EmpCodigo, "")
                ' When the product's currency differs from the priority-1 currency, the factor is
                ' the latest COTIZACION rate on or before the TextBox5 date, with "." turned into
                ' "," before conversion; otherwise it is 1.
                If Not Moneda1 = moneda2 Then
                    CambioSeleccionado = Funcion.Cadenas.Reemplazar(sentFuncion.Descripcion_Tabla("FACTORCOBRO", "COTIZACION", "FECHAMOVIMIENTO = (select max(FECHAMOVIMIENTO) as maximo from COTIZACION where CODEMPRESA  = " & Principal.EmpCodigo & " and CODMONEDA = " & moneda2 & " and FECHAMOVIMIENTO <= '" & TextBox5.Text.Replace("'", "''") & "') and CODMONEDA", moneda2, Principal.EmpCodigo), ".", ",")
                Else
                    CambioSeleccionado = 1
                End If

                Dim CantidadAnterior, Cantidad As Decimal
                Dim nroRemision As String
                CantidadAnterior = detRecepcion.Rows(aux1).Item("CantidadRecibida")
                Cantidad = detRecepcion.Rows(aux1).Item("CantidadARecibir")

                Cantidaddespues = Cantidad
                TotalRemision = TotalRemision + Cantidaddespues
                nroRemision = TextBox17.Text
            Next
            If TotalRemision = 0 Then
                Mensaje("No indicó la cantidad entregada, Verifique!!")
                Exit Sub
            End If
            'RECUPEROS EL CODIGO DEL COMPROBANTE
            Dim Codcomprobante As Long
            ' The voucher code is looked up by the type number typed in TextBox35.
            Codcomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo, "")

            If cmdGrabar.Text = "&Grabar" Then
                'GRABAR
                Dim fi As Long
                ' The whole detRecepcion table goes to insertarRemisionCompra; a result of 0 means
                ' nothing was saved.
                fi = sentRecepcionMercaderia.insertarRemisionCompra(TextBox1.Text, Principal.EmpCodigo, TextBox17.Tag, TextBox35.Tag, Principal.UsuCodigo, TextBox2.Tag, TextBox30.Text, detRecepcion, Principal.IpMaquina2, Nuevo, TextBox29.Text, TextBox31.Text, Codcomprobante, numSucursalPertenece, Principal.NroTimbradoRemision, Timbrado, Principal.IpMaquina, TextBox6.Text)

                If fi = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                CargarDatos = True

                ' SUBSTRING(NUMREMISION,8,6) returns characters 8 to 13 of the stored number,
                ' since SQL Server counts from 1; an empty result falls back to the generic
                ' success message.
                numero = (sentFuncion.ExecuteScalar("SELECT SUBSTRING(NUMREMISION,8,6) FROM REMISIONCOMPRAS WHERE CODREMISIONCOMPRA = " & fi & " "))
                If numero <> "" Then
                    Dim frmMsg As New frmMensaje
                    ' The dialog is reduced to a single Ok button showing the number.
                    frmMsg.cmdNo.Visible = False
                    frmMsg.cmdSi.Location = New Point(144, 104)
                    frmMsg.lblmensaje2.Visible = True
                    frmMsg.lblmensaje2.Text = "NOTA DE REMISION N°: " & numero
                    frmMsg.cmdSi.Text = "Ok"
                    frmMsg.ShowDialog()
                    If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                        frmMsg.Dispose()
                        frmMsg.cmdSi.Text = "Si"
                    End If
                    frmMsg.lblmensaje2.Visible = False
                    frmMsg.Dispose()
                Else
                    Mensaje("Registro grabado correctamente")
                End If

                ' Clearing the caption leaves save mode, and _Load then reloads the form.
                cmdGrabar.Text = ""
            End If
            _Load(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Prints the ImpTransferenciaAuto report with 350 on each margin. PageMargins is a structure,
    ''' so the edits take effect only through ApplyPageMargins. PrintToPrinter(1, False, 0, 0)
    ''' prints one uncollated copy, and 0, 0 means all pages.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim myMargins As CrystalDecisions.Shared.PageMargins
        Dim reportetipo As Object = New ImpTransferenciaAuto
        myMargins = reportetipo.PrintOptions.PageMargins
        With myMargins
            .bottomMargin = 350
            .leftMargin = 350
            .rightMargin = 350
            .topMargin = 350
        End With
        reportetipo.PrintOptions.ApplyPageMargins(myMargins)
        reportetipo.PrintOptions.PrinterName = printerName
        reportetipo.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Leaves EstadoDetalle at 1, so agregarDetalle checks no duplicates until another state is
    ''' set; CargarDatos is raised before VerificarDatos runs.
    ''' </summary>
    Private Sub Cancelar()
        detRecepcion.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
    End Sub
End Class
End Namespace
