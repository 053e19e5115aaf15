' Loads a voucher record into the form and drives its buttons, keyboard navigation, donor detail
' entry and printing. AsignarDataBinds and AsignarDataBindsBuscar fetch the header through
' sentApoyoSocial.DsRecorrerDescripcion, keyed on TextBox1 and EmpCodigo. They bind its columns to
' the controls, set decimal places with DecimalMoneda and finally call CargarDetalle. Internal
' codes travel in control Tag values, while numbers and descriptions travel in Text. The search
' dialogs hand results back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. Candecimales and nomImpresora are form-level state that later prints
' reuse, and EstadoDetalle with Linea steer the duplicate check on detail lines.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports GlobalDB
Imports Reportes

Namespace Stock
Partial Public Class ApoyoSocialVale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the record whose code is bound from dtCodigo into TextBox1. Text
    ''' bindings show numbers and descriptions, and Tag bindings keep the internal codes that later
    ''' lookups and the print query read. Every binding shares dtDescripcion, so its current row
    ''' decides what the form shows.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' TextBox1 must be bound before the query below, because its Text is the key passed to
        ' DsRecorrerDescripcion.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODAPOYO"))

        dtDescripcion.Rows.Clear()
        ' Val turns a blank or non-numeric TextBox1 into 0, so the query still runs, with key 0.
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

        Me.TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        ' Reads TextBox12.Tag right after binding it, so it relies on that binding having already
        ' pushed CODVENDEDOR. The vendor number and name are looked up by that code rather than
        ' bound.
        Me.TextBox12.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TextBox12.Tag, EmpCodigo)
        Me.Label17.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TextBox12.Tag, EmpCodigo)
        Me.TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVALE"))

        Me.TxtMoneda19.DataBindings.Add(New Binding("Text", dtDescripcion, "PRECIOVENTA"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))

        Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        ' Must run after the CODMONEDA Tag binding, because DecimalMoneda reads TextBox6.Tag to
        ' choose the decimal places for the amount boxes.
        DecimalMoneda()

        Me.Label12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        Me.Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        ' LimpiarDatabinds and LimpiarDatabindsMoneda run again here, after every control has
        ' received its value and before TextoSQL and CargarDetalle read those controls.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' CargarDetalle comes last, once the header controls hold the loaded record.
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Does the same load as AsignarDataBinds, but keys it on whatever TextBox1 already holds
    ''' instead of binding it from dtCodigo first. It leaves out the vendor and CODVALE fields and
    ''' adds a verPrecio call.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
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
        DecimalMoneda()
        ' verPrecio follows DecimalMoneda, so it runs with the decimal places already chosen for
        ' the current currency.
        verPrecio()

        Me.Label12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        Me.Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()


    End Sub

    ''' <summary>
    ''' Prints the loaded voucher only when TextBox1 holds a code and the user confirms.
    ''' nomImpresora persists between calls, so once a valid name is found, later prints skip the
    ''' printer loop.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If (TextBox1.Text.Length > 0) Then
            If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then

                ' Repeats until a printer name passes PrintDocument validation or the user
                ' cancels. Each OK re-reads the name from DETPC, and a name that fails IsValid is
                ' reset to empty so the loop asks again.
                While nomImpresora = ""
                    Mensaje("No ha seleccionado una impresora", WinPopup1)
                    If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", _
                                           MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, _
                                           "Impresión de Comprobante") = MsgBoxResult.Ok Then
                        ' The third argument is a condition built from the branch Tag and the
                        ' voucher-type Tag and ending in the IP column. IpMaquina is passed in the
                        ' key position, so the printer is looked up per branch, voucher type and
                        ' machine.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", _
                            "CODSUCURSAL = " & Me.txtNumSucursal.Tag & _
                            " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & _
                            " AND IP", IpMaquina, EmpCodigo)

                        Dim docPrint As New PrintDocument()
                        docPrint.PrinterSettings.PrinterName = nomImpresora

                        ' Only the printer name is checked here; the PrintDocument is disposed
                        ' right after and never prints.
                        If docPrint.PrinterSettings.IsValid Then
                        Else
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        docPrint.Dispose()

                    Else
                        Exit While
                    End If

                End While

                ' A valid name ends the loop, so the name can be empty here only after the user
                ' pressed Cancel.
                If nomImpresora = "" Then
                    Mensaje("Comprobante no impreso", WinPopup1)
                    Exit Sub

                Else
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New impApoyo
                    ' The report data comes from informe.ImpApoyo, called with the voucher code
                    ' and the Candecimales value last set by DecimalMoneda.
                    reporte.SetDataSource(informe.ImpApoyo(Val(TextBox1.Text), Candecimales))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    ' Prints one copy, uncollated; in the Crystal Reports API, start and end page
                    ' 0 request the whole report.
                    reporte.PrintToPrinter(1, False, 0, 0)
                    ' The report is closed and disposed after each print, and a new one is built
                    ' on the next call.
                    reporte.Close()
                    reporte.Dispose()
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the currency fields from row 0 of the table that funcion.Predeterminado returns for
    ''' MONEDA. With no rows, Rows(0) throws, and the Catch reports that no default currency exists
    ''' and cancels. Any other exception in the block, including one from MonedaCotizacion, takes
    ''' the same path.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label10.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            MonedaCotizacion()

        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Takes decimal places from two sources. The company flag from DecimalPrincipal drives
    ''' TxtMoneda2. The DECIMALES column of the currency in TextBox6.Tag drives Candecimales and,
    ''' through it, TxtMoneda19, TxtMoneda6 and TxtMoneda12.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If


        ' Only the exact string "0" yields zero decimals. For example, a currency with DECIMALES
        ' "0" gives Candecimales 0, so the three amount boxes and the printed report use 0. Any
        ' other value gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda19.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

    End Sub

    Private Sub MonedaCotizacion()
        Try
        Catch
        Finally
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()

    End Sub

    Public Sub DecimalCotizacionProducto()

    End Sub


#Region "Botones del formulario"
    ''' <summary>
    ''' Each toolbar handler only forwards to the matching form operation, so behaviour changes
    ''' belong in those methods, not here.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As System.Object, e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(sender As System.Object, e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As System.Object, e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As System.Object, e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    ''' <summary>
    ''' Sets txtFocus.Text to "linea" and focuses it, which is the same signal Enter sends from
    ''' TxtMoneda3, TxtMoneda19 and TxtMoneda6. A click here and Enter on an amount box therefore
    ''' take one path.
    ''' </summary>
    Private Sub Volcar2_Click1(sender As System.Object, e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Deletion runs from Borrar2, the image that is visible only while the mouse is over the
    ''' button.
    ''' </summary>
    Private Sub Borrar2_Click(sender As System.Object, e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Hovering Borrar1 swaps it for Borrar2, and leaving Borrar2 swaps it back, so the pair behave
    ''' as one button with a hover image.
    ''' </summary>
    Private Sub b_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(sender As Object, e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Does the same hover swap for the Volcar pair; clicks are handled on Volcar2.
    ''' </summary>
    Private Sub v_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(sender As Object, e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


#End Region

    ''' <summary>
    ''' Keys not found in StringCadena are zeroed and swallowed. Enter and the asterisk are acted on
    ''' only inside the Else, so StringCadena must contain both for them to work here.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress 'cliente
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0

        Else

            If keyascii = 13 Then
                TextBox2.Focus()
            End If

            If keyascii = 42 Then 'Apretó un asterisco
                ' Opens the client search. The chosen key comes back in Campo_clave_tablas, and 0
                ' means nothing was picked, which clears the client fields.
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento", "", "")
                If Campo_clave_tablas = 0 Then
                    Me.TextBox7.Tag = 0
                    Me.TextBox7.Text = ""
                    Me.Label29.Text = ""
                Else
                    Me.TextBox7.Tag = Campo_clave_tablas
                    ' The number and name are fetched again by key rather than taken from the
                    ' search result.
                    Me.TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                ' Swallowing the asterisk keeps it out of the text box.
                e.Handled = (True)
            End If

        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then 'ENTER
            TextBox3.Focus()
        End If
        ' The branch search opens only while the field is editable, and only then is the asterisk
        ' swallowed.
        If Keyascii = 42 And txtNumSucursal.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the client search, the number and description come straight from the shared
            ' search result fields.
            If Campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = Campo_clave_tablas
                txtNumSucursal.Text = Campo_numero_tablas
                lblDescripSucursal.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' NUMTIPOCOMPRO
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then 'ENTER
            Fecha1.Focus()
        End If
        ' The asterisk calls CargarVale. Detail entry stays blocked by TextBox9_GotFocus until
        ' TextBox13.Tag holds a nonzero code.
        If Keyascii = 42 Then 'Apretó un asterisco
            CargarVale()
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Enter skips from the number field straight to the client, bypassing Fecha1.
        If Keyascii = 13 Then 'ENTER
            TextBox7.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then 'ENTER
            TextBox7.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Detail entry is gated on TextBox13.Tag, which AsignarDataBinds binds to CODVALE. With no
    ''' code or 0, focus goes back to TextBox3, where the asterisk loads a voucher.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox9.GotFocus
        If IsNothing(Me.TextBox13.Tag) Or (Me.TextBox13.Tag = 0) Then
            Mensaje("Por favor ingrese un vale mediante el campo Tipo de Comprobante", Nothing)
            TextBox3.Focus()
        End If

    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        ' Keys outside StringCadena become 0 before the Enter and asterisk checks, so StringCadena
        ' must include both characters.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        End If

        ' Enter on an empty donor field jumps to TextBox11; otherwise it moves on to TxtMoneda3.
        If Keyascii = 13 Then 'ENTER
            If TextBox9.Text.Trim = "" Then
                TextBox11.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If

        If Keyascii = 42 Then 'Apretó un asterisco
            ' Limits the donor search to PROVEEDOR rows with ESAPOYO = 1, and the filter fragment
            ' ends open at CODEMPRESA =. The chosen description is copied into both TextBox5 and
            ' TextBox10.
            Buscar_Tabla("PROVEEDOR", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Donantes", " ESAPOYO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                TextBox5.Text = Campo_descripcion_tablas
                TextBox10.Text = TextBox5.Text
            End If
            e.Handled = (True)
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 13 Then 'ENTER
            TxtMoneda3.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter on any of the three amount boxes raises the same "linea" signal on txtFocus as a click
    ''' on Volcar2.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda19_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

#Region "Funcion de teclas"

    ''' <summary>
    ''' The Up and Down arrows move focus along fixed orders. Detail fields run TextBox9,
    ''' TxtMoneda3, TxtMoneda19. Header fields run txtNumSucursal, TextBox3, Fecha1, TextBox7,
    ''' TextBox2.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub
    Private Sub txtmoneda19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown

    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda19.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                txtNumSucursal.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Textbox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first header field wraps around to TextBox7.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Resolves the typed donor number to CODPROVEEDOR and its name. For a known donor, it then
    ''' rejects a duplicate already in detAjustes and a donor with no product. An empty field does
    ''' nothing. An unknown number (key 0) clears the detail line and moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As System.EventArgs) Handles TextBox9.Validated

        Dim i As Integer
        Dim j As Integer
        If Not TextBox9.Text = "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            TextBox10.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            If Not Val(TextBox9.Tag) = 0 Then
                j = detAjustes.Rows.Count

                i = 1
                While i <= j
                    If Me.EstadoDetalle = 2 And Not i = Me.Linea Then
                        If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If Me.EstadoDetalle = 0 Then
                            If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                    i += 1

                End While

                ' A donor must have a product in PRODUCTOS under its CODPROVEEDOR. A result of 0
                ' means none was found, and focus returns to TextBox9.
                Dim codProducto As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPROVEEDOR", TextBox9.Tag, EmpCodigo)

                If codProducto = 0 Then
                    MsgBox("Donador no tiene Asignado un Producto para Aplicar en la Factura ...!")
                    TextBox9.Focus()
                    Exit Sub
                Else
                End If

            Else
                limpiarDetalle()
                Me.cmdGrabar.Focus()
            End If
        Else
        End If
    End Sub

End Class
End Namespace
