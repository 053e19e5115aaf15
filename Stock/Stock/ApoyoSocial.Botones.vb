' Code-behind for a stock form that loads, shows, prints and edits a voucher record together with
' its lines. A lookup by the number in TextBox1 fills the header controls through temporary data
' bindings, then fixes the currency decimals and loads the detail. The toolbar buttons pass
' straight to form routines such as Nuevo, Grabar or Buscar. Keystrokes drive entry: Enter moves
' focus forward, '*' opens a MdBuscador lookup, and the arrow keys move between fields. Form-level
' state ties the methods together: dtDescripcion, Candecimales, nomImpresora, detAjustes,
' EstadoDetalle and Linea.
#Region "Imports"
Imports System.Windows.Forms
Imports MetroFramework
Imports VB = Microsoft.VisualBasic
Imports MetroFramework.Forms
Imports Funcion
Imports SentApoyoSocial
Imports TxtMoneda
Imports System.Drawing.Printing
#End Region

Namespace Stock
Partial Public Class ApoyoSocial
    Inherits System.Windows.Forms.Form

#Region "Controles"
#End Region

#Region "Sentencias"
#End Region

#Region "Variables"
#End Region

#Region "Procedimientos"

    'FUNCIONES
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' Old bindings must be gone before the Add calls below, because Windows Forms throws when
        ' a second binding targets the same property of a control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        ' The record is looked up by Val of TextBox1, not by parametro_busqueda, so non-numeric
        ' text searches for 0. "12abc", for example, searches for 12.
        dtDescripcion = sentApoyoSocial.DsRecorrerDescripcion(Val(Me.TextBox1.Text), EmpCodigo)

        Me.txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        Me.Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAPOYO"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

        Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Me.Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Me.TxtMoneda19.DataBindings.Add(New Binding("Text", dtDescripcion, "PRECIOVENTA"))

        Me.TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' DecimalMoneda has to run while the bindings are still active, because it reads the
        ' record's currency code from TextBox6.Tag.
        DecimalMoneda()
        verPrecio()

        ' Once the values are in the controls, the bindings are removed again. The controls keep
        ' their values as plain properties, and edits no longer flow back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' The detail lines load only after the header fields, including the currency and decimals,
        ' are set.
        CargarDetalle()

    End Sub
    Private Sub ImprimirComprobante()
        ' Printing needs a loaded voucher number in TextBox1. With an empty box nothing happens
        ' and no prompt appears.
        If Me.TextBox1.Text.Length > 0 Then
            If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = vbYes Then
                ' nomImpresora is form-level, so once a valid printer is found it is kept, and
                ' later prints skip this loop entirely.
                While nomImpresora = ""
                    Mensaje("No ha seleccionado una impresora", WinPopup1)
                    If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                        ' The key-column argument is a chained condition whose last column, IP, is
                        ' paired with IpMaquina. The result is the printer stored for this branch,
                        ' this voucher type and this machine. Each pass uses the same filters, so
                        ' pressing OK again returns the same name.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Dim pr As New PrintDocument
                        pr.PrinterSettings.PrinterName = nomImpresora
                        'comprobamos que el nombre de la impresora sea correcto/válido
                        If Not pr.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        ' The PrintDocument exists only for this check, so it is disposed on every
                        ' pass.
                        pr.Dispose()
                    Else
                        Exit While
                    End If
                End While

                If nomImpresora = "" Then
                    Mensaje("Comprobante no impreso", WinPopup1)
                Else
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New Reportes.impApoyo
                    ' The report receives Candecimales, so DecimalMoneda must have run for the
                    ' current currency before printing.
                    reporte.SetDataSource(informe.ImpApoyo(Val(Me.TextBox1.Text), Candecimales))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    ' One copy, not collated. Start and end pages of 0 make the Crystal Reports
                    ' engine print every page.
                    reporte.PrintToPrinter(1, False, 0, 0)
                End If
            End If
        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Try

                ' Predeterminado returns a DataSet, and the default currency is taken from the
                ' first row of its "Table" table.
                dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

                ' With no row, Rows(0) throws and the catch below runs, so an empty result counts
                ' the same as a failed query.
                Me.TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
                Me.TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
                Me.Label10.Text = dtMoneda.Rows(0).Item("DESMONEDA")
                ' MonedaCotizacion runs only after TextBox6 holds the default currency.
                MonedaCotizacion()

            Catch ex As Exception
                Mensaje("No existe moneda predeterminada", WinPopup1)
                ' If there is no default currency, the whole entry is abandoned through Cancelar
                ' instead of continuing without a currency.
                Cancelar()
            End Try
        Finally
        End Try
    End Sub
    Private Sub DecimalMoneda()
        ' TxtMoneda2 follows a company-wide decimal setting. The other amount boxes follow the
        ' current currency.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact result "0" gives whole numbers. For a currency with DECIMALES "0",
        ' Candecimales becomes 0 and TxtMoneda19, TxtMoneda6, TxtMoneda12 and the printed report
        ' show integers. Any other result gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If


        Me.TxtMoneda19.TxtMonedaDecimales = Candecimales

        Me.TxtMoneda6.TxtMonedaDecimales = Candecimales

        Me.TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub
    Private Sub MonedaCotizacion()

        Try


        Catch ex As Exception
            Exit Sub

        Finally
        End Try
    End Sub
    Private Sub CotizacionMonedaProducto()


    End Sub
    Public Sub DecimalCotizacionProducto()



    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' Each toolbar button hands its click to the form routine of the same name and does no work of
    ''' its own.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Sets the same "linea" signal on txtFocus that Enter sends from the amount boxes, so the
    ''' click and the keystroke take the same route.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 swap visibility on hover. Only the hovered control, Borrar2, handles the
    ''' click, so deleting needs the pointer over the button.
    ''' </summary>
    Private Sub b_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 use the same hover swap as the delete buttons. Only Volcar2 handles the
    ''' click.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
#End Region

#Region "Teclas"

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)
        If VB.InStr(StringCadena, Chr(ctrlKeyPressed)) = 0 Then ctrlKeyPressed = 0
        ' Code 13 is Enter and code 42 is '*'. The same two codes are used by every KeyPress
        ' handler below.
        If ctrlKeyPressed = 13 Then
            TextBox2.Focus()
        End If
        ' The client lookup runs only while TextBox2 is editable.
        If ctrlKeyPressed = 42 And Me.TextBox2.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento", "", "")
            ' A key of 0 means nothing was chosen in the lookup, so the client fields are cleared
            ' instead of keeping stale values.
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Me.Label29.Text = ""
            Else
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                ' The number and name are read again from CLIENTES by the chosen key instead of
                ' being taken from the lookup's own fields.
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                Me.Label29.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If

            ' Marking '*' as handled stops the character from being typed into the box.
            e.Handled = True
        End If
        If ctrlKeyPressed = 0 Then e.Handled = True
    End Sub
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim ctrlKeyPressed = New Short

        ctrlKeyPressed = Asc(e.KeyChar)

        If ctrlKeyPressed = 13 Then
            Me.TextBox3.Focus()
        End If

        If ctrlKeyPressed = 42 And Me.txtNumSucursal.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The fields change only when something was chosen. Cancelling the lookup keeps the
            ' current branch.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                lblDescripSucursal.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ctrlKeyPressed As Short
        ctrlKeyPressed = Asc(e.KeyChar)

        If ctrlKeyPressed = 13 Then
            Me.Fecha1.Focus()
        End If

        ' Unlike the branch lookup, this one does not check whether the box is read-only.
        If ctrlKeyPressed = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress

        Dim ctrlKeyPressed As Short
        ctrlKeyPressed = Asc(e.KeyChar)

        ' Enter from the voucher number and Enter from the date both lead to the client box.
        If ctrlKeyPressed = 13 Then
            Me.TextBox7.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim ctrlKeyPressed As Short
        ctrlKeyPressed = Asc(e.KeyChar)

        If ctrlKeyPressed = 13 Then
            Me.TextBox7.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)
        If VB.InStr(StringCadena, Chr(ctrlKeyPressed)) = 0 Then ctrlKeyPressed = 0
        If ctrlKeyPressed = 13 Then
            ' With no donor entered, Enter skips the amount and goes straight to the observation
            ' box.
            If Me.TextBox9.Text.Trim = "" Then
                TextBox11.Focus()
            Else
                TxtMoneda3.Focus()
            End If

        End If
        If ctrlKeyPressed = 42 Then
            ' The lookup is limited to PROVEEDOR rows flagged ESAPOYO = 1, which are listed as
            ' donors.
            MdBuscador.Buscar_Tabla("PROVEEDOR", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Donantes", " ESAPOYO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                TextBox5.Text = MdBuscador.Campo_descripcion_tablas
                ' The donor name is copied into TextBox10 as well as TextBox5.
                TextBox10.Text = TextBox5.Text
            End If
            e.Handled = True

        End If
        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)
        If ctrlKeyPressed = 13 Then
            TxtMoneda3.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)
        If ctrlKeyPressed = 13 Then
            ' Enter in each amount box sets txtFocus to "linea" and moves focus there. This is the
            ' common route for ending a line entry.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)

        If ctrlKeyPressed = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim ctrlKeyPressed = New Short
        ctrlKeyPressed = Asc(e.KeyChar)

        If ctrlKeyPressed = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If ctrlKeyPressed = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Up and Down move focus between neighbouring fields. Together these KeyDown handlers form the
    ''' vertical navigation of the form.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda19.Focus()
        End Select
    End Sub
    Private Sub txtmoneda19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
    End Sub
    ''' <summary>
    ''' Down from TxtMoneda6 goes back to the donor box, so the detail fields form a loop.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda19.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtNumSucursal.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
        ' F10 in the voucher-type box loads a voucher through CargarVale and marks the key as
        ' handled.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarVale()
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.Textbox4.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the branch box goes to the client box, so the header fields also form a loop.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

#End Region

#Region "Validaciones"

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        ' An empty donor box is not validated at all, and the current detail stays as it is.
        If Me.TextBox9.Text <> "" Then
            ' Tag gets the internal code found for the typed donor number, and TextBox10 gets the
            ' donor's name.
            Me.TextBox9.Tag = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            Me.TextBox10.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            If Val(Me.TextBox9.Tag) <> 0 Then

                Dim i As Integer
                Dim r As Integer = detAjustes.Rows.Count
                For i = 1 To r
                    ' In edit mode (EstadoDetalle = 2), the line being edited is skipped so its
                    ' own donor is not counted as a duplicate. With 5 rows and Linea = 3, for
                    ' example, row index 2 is skipped and the other four are compared. In mode 0
                    ' every row is compared. In any other mode no row is compared.
                    If EstadoDetalle = 2 And i <> Linea Then
                        If detAjustes.Rows.Item(i - 1).Item("codigo") = Me.TextBox9.Text Then

                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            Me.TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detAjustes.Rows.Item(i - 1).Item("codigo") = Me.TextBox9.Text Then

                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            Me.TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' After the duplicate check, the donor must also be the supplier of at least one
                ' product. If not, focus goes back to the donor box.
                Dim Prodcuto As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPROVEEDOR", Me.TextBox9.Tag, EmpCodigo)
                If Prodcuto = 0 Then
                    MsgBox("Donador no tiene Asignado un Producto para Aplicar en la Factura ...!")
                    TextBox9.Focus()

                Else

                End If
            Else
                ' An unknown donor number clears the detail entry and moves focus to the save
                ' button.
                limpiarDetalle()
                cmdGrabar.Focus()
            End If

            Exit Sub
        End If


    End Sub
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control holds its own validation message, and that message is shown as it is.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        ' Once a branch number is present, codSucursalPertenece is set from SucCodigo, not from
        ' txtNumSucursal.Tag.
        If txtNumSucursal.Text <> "" Then codSucursalPertenece = SucCodigo
    End Sub
#End Region

#Region "Otros"


#End Region
End Class


End Namespace
