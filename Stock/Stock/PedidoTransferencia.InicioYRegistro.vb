' Runs the stock adjustment voucher form. It handles start-up, clearing, saving, cancelling,
' deleting, searching and record navigation. On load, Texto prepares captions, number formats and
' key handlers, and then Nuevo opens a blank voucher in edit mode. Grabar validates the header and
' detail rows, then inserts or modifies depending on the current caption of cmdGrabar. After a
' save, cancel, delete or search, the shared flag CargarDatos is raised, so that the next
' VerificarDatos reloads dtCodigo before navigation moves the binding position. The form's
' gradient colours are kept under per-form keys in ElriVo.xml beside the assembly.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Stock
    Partial Public Class PedidoTransferencia
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Rebuilds the grid style on every resize and swallows any exception it raises, so a
        ''' failure there never stops the resize, and the form is repainted either way.
        ''' </summary>
        Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
            Try
                MakeDataStyle()
            Catch ex As Exception
            End Try
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' Reads this form's two gradient colours from ElriVo.xml beside the running assembly,
        ''' keyed by the form name plus "Color1" or "Color2". A missing file, a missing
        ''' configuration/Usuario element or an "add" node without a "key" attribute throws here,
        ''' because nothing catches it.
        ''' </summary>
        Private Sub Configuraciones()
            Dim ensamblyActual As System.Reflection.Assembly
            Dim UbicaMAE As String

            ensamblyActual = System.Reflection.Assembly.GetExecutingAssembly()
            UbicaMAE = ensamblyActual.Location()

            Dim lin As String
            Dim linea As String

            lin = UbicaMAE

            ' The settings file is looked for in the assembly's own folder, not in the process
            ' working directory.
            linea = IO.Path.GetDirectoryName(UbicaMAE)
            Dim file As IO.FileInfo
            file = New IO.FileInfo(linea & "\ElriVo.xml")
            Dim doc As New Xml.XmlDocument

            doc.Load(file.FullName)
            For Each nodo As Xml.XmlNode In doc("configuration")("Usuario")
                If nodo.Name = "add" Then
                    If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        ' Color.FromName does not throw on an unknown name; it returns a colour
                        ' with all ARGB components zero.
                        TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Texto must run first because it creates the binding tables and attaches the
        ''' Escape/option key handlers; Nuevo then leaves the form ready for a new voucher.
        ''' </summary>
        Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

            Texto()
            Nuevo()
        End Sub

        ''' <summary>
        ''' Writes Color1 and Color2 back into ElriVo.xml. Only keys that already exist are updated
        ''' and no node is ever added, so a form without entries keeps none. The whole document is
        ''' saved again, and any load or save error escapes the Closing handler.
        ''' </summary>
        Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
            Dim ensamblyActual As System.Reflection.Assembly
            Dim UbicaMAE As String
            ensamblyActual = System.Reflection.Assembly.GetExecutingAssembly()
            UbicaMAE = ensamblyActual.Location()

            Dim lin As String
            Dim linea As String
            lin = UbicaMAE
            linea = IO.Path.GetDirectoryName(UbicaMAE)
            Dim file As IO.FileInfo
            file = New IO.FileInfo(linea & "\ElriVo.xml")
            Dim doc As New Xml.XmlDocument

            doc.Load(file.FullName)
            For Each nodo As Xml.XmlNode In doc("configuration")("Usuario")
                If nodo.Name = "add" Then
                    If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        nodo.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        nodo.Attributes.GetNamedItem("value").Value = Color2
                    End If
                End If
            Next
            doc.Save(file.FullName)

        End Sub

        ''' <summary>
        ''' Asc of the Escape character is 27, the same number as Keys.Escape, so the comparison
        ''' works. cmdCancelar is enabled only in edit mode, so Escape asks to cancel an edit and
        ''' otherwise closes the form.
        ''' </summary>
        Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim kc As Short = Asc(e.KeyChar)
            If kc = Keys.Escape Then
                If cmdCancelar.Enabled = True Then
                    Cancelar()
                Else
                    Me.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Treats the literal string "NULL" in SucCodigoPertenece as "no fixed branch". In that
        ''' case the session branch is shown and stays editable; otherwise the owning branch is
        ''' forced and made read-only, and focus skips to the voucher field.
        ''' </summary>
        Public Sub Limpiar()
            If SucCodigoPertenece = "NULL" Then
                txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                txtNumSucursal.Tag = SucCodigo
                txtNumSucursal.Focus()
            Else
                txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
                txtNumSucursal.Tag = SucCodigoPertenece
                txtNumSucursal.ReadOnly = True
                TextBox3.Focus()
            End If
            ' The description is looked up by branch number, using the text set just above, not by
            ' branch code.
            lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

            TextBox1.Text = ""
            TextBox3.Text = ""
            Textbox4.Text = ""
            TextBox6.Text = ""
            Fecha1.Text = ""
            Fecha1.ResetText()
            TextBox7.Text = ""
            TextBox9.Text = ""
            TextBox10.Text = ""

            ' Removes the detail rows and the grid styles together, so the grid shows nothing
            ' until it is bound and styled again.
            detAjustes.Rows.Clear()
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            TxtMoneda3.Text = ""
            TxtMoneda4.Text = ""
            TxtMoneda5.Text = ""
            TxtMoneda6.Text = ""
            TxtMoneda12.Text = ""
            TxtMoneda7.Text = ""
            TxtMoneda15.Text = ""

            TxtMoneda18.Text = ""
            TxtMoneda19.Text = ""

            Label7.Text = ""
            Label20.Text = ""
            Label29.Text = ""
            Label12.Text = ""

            ' Defaults the direction to "En menos (-)"; Grabar turns this into radiomas = 0.
            RadioButton2.Checked = True
            ' Grabar decides insert versus modify from this caption, so every caller must set it
            ' after Limpiar; Nuevo sets it to "&Grabar".
            cmdGrabar.Text = ""
            EstadoDetalle = 0
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
            limpiarDetalle()
        End Sub

        ''' <summary>
        ''' Must run before these controls are bound again, because adding a second binding to the
        ''' same property of a control raises an error.
        ''' </summary>
        Private Sub LimpiarDatabinds()

            TextBox1.DataBindings.Clear()
            txtNumSucursal.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            Textbox4.DataBindings.Clear()

            Fecha1.DataBindings.Clear()
            TextBox6.DataBindings.Clear()
            TextBox7.DataBindings.Clear()
            TextBox9.DataBindings.Clear()
            TextBox10.DataBindings.Clear()

            lblDescripSucursal.DataBindings.Clear()

            Label7.DataBindings.Clear()
            Label20.DataBindings.Clear()
            Label29.DataBindings.Clear()
            Label12.DataBindings.Clear()
            RadioButton1.DataBindings.Clear()
            CheckBox1.DataBindings.Clear()
        End Sub

        Private Sub LimpiarDatabindsMoneda()
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda3.DataBindings.Clear()
            TxtMoneda4.DataBindings.Clear()
            TxtMoneda5.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()
            TxtMoneda7.DataBindings.Clear()
            TxtMoneda15.DataBindings.Clear()
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
        End Sub

        ''' <summary>
        ''' Resets only the detail entry fields and puts Volcar1 in front of Volcar2, leaving the
        ''' header and the detail table untouched.
        ''' </summary>
        Private Sub limpiarDetalle()
            Volcar1.BringToFront()
            Volcar2.SendToBack()
            TextBox9.Text = ""
            TextBox2.Text = ""
            TextBox10.Text = ""
            TxtMoneda3.Text = ""
            TxtMoneda4.Text = ""
            TxtMoneda5.Text = ""
            TxtMoneda5.Text = ""
            TxtMoneda19.Text = ""
            TxtMoneda6.Text = ""
        End Sub

        ''' <summary>
        ''' Creates empty named tables, so that the first VerificarDatos has a dtCodigo whose rows
        ''' it can clear before replacing it.
        ''' </summary>
        Private Sub Texto()
            dtCodigo = New DataTable("CODIGO") : dtDescripcion = New DataTable("DESCRIPCION") : dtDatos = New DataTable("PRODUCTO")

            Label5.Text = "Sucursal*"
            Label2.Text = "Comprobante*"
            Label3.Text = "Numero"
            Label4.Text = "Fecha"
            Label6.Text = "Moneda*"
            Label9.Text = "Cotización"
            Label8.Text = "Producto*"
            Label1.Text = "nro rollo"
            Label10.Text = "Cantidad"
            Label11.Text = "Costo"
            Label13.Text = "Sub Total"
            Label18.Text = "Total"
            Label14.Text = "Total Cantidad"
            Label28.Text = "Concepto*"
            RadioButton1.Text = "En mas (+)"
            RadioButton2.Text = "En menos (-)"

            ' Sets the decimal places shown by these amount boxes: 3, 0, 2 and 5 respectively.
            TxtMoneda3.TxtMonedaDecimales = 3
            TxtMoneda5.TxtMonedaDecimales = 0
            TxtMoneda7.TxtMonedaDecimales = 2
            TxtMoneda19.TxtMonedaDecimales = 5

            ' TextBox1 holds the voucher's internal code, which is filled from Insertar, used by
            ' Eliminar and searched by CODAJUSTE. TxtMoneda2 is hidden, yet Grabar still requires
            ' it to be non-empty and non-zero.
            TextBox1.Visible = False
            TxtMoneda2.Visible = False
            TxtMoneda15.Visible = False
            TxtMoneda18.Visible = False
            TxtMoneda4.Visible = False

            Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Textbox4.ForeColor = Color.IndianRed
            RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Label12.ForeColor = Color.IndianRed
            ' Handlers are added, not replaced, so calling Texto a second time would run Salir and
            ' Opciones twice per key.
            AddHandler KeyPress, AddressOf Salir
            AddHandler KeyDown, AddressOf Opciones
        End Sub

        ''' <summary>
        ''' Browse mode: only Grabar and Cancelar are disabled, and the Volcar/Borrar buttons are
        ''' hidden. DeshabilitarBotones sets the exact opposite state.
        ''' </summary>
        Public Sub HabilitarBotones()
            cmdNuevo.Enabled = True
            cmdModificar.Enabled = True
            cmdGrabar.Enabled = False
            cmdCancelar.Enabled = False
            cmdEliminar.Enabled = True
            cmdBuscar.Enabled = True
            cmdPrimero.Enabled = True
            cmdAnterior.Enabled = True
            cmdSiguiente.Enabled = True
            cmdUltimo.Enabled = True

            Volcar1.Visible = False
            Volcar2.Visible = False
            Borrar1.Visible = False
            Borrar2.Visible = False

        End Sub

        Public Sub DeshabilitarBotones()
            cmdNuevo.Enabled = False
            cmdModificar.Enabled = False
            cmdGrabar.Enabled = True
            cmdCancelar.Enabled = True
            cmdEliminar.Enabled = False
            cmdBuscar.Enabled = False
            cmdPrimero.Enabled = False
            cmdAnterior.Enabled = False
            cmdSiguiente.Enabled = False
            cmdUltimo.Enabled = False

            Volcar1.Visible = True
            Volcar2.Visible = True
            Borrar1.Visible = True
            Borrar2.Visible = True
        End Sub

        ''' <summary>
        ''' Limpiar clears the caption and this method sets it twice. It ends as "&amp;Grabar",
        ''' which makes the next Grabar an insert.
        ''' </summary>
        Private Sub Nuevo()
            Limpiar()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()

            ' Overrides the branch chosen by Limpiar, so a new voucher always starts on the
            ' session branch, looked up this time by branch code.
            txtNumSucursal.Tag = SucCodigo
            txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

            Fecha1.Text = Now.ToShortDateString
            MonedaPredeterminada()
            txtFocus.Text = "agregarNuevoDetalle()"
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar"
            Label12.Text = UsuDescripcion
            txtNumSucursal.Focus()

        End Sub

        ''' <summary>
        ''' Edit mode with the "&amp;Grabar Mod." caption routes the next Grabar to ModificarEstado.
        ''' The direction radios stay locked so an existing voucher cannot switch between plus and
        ''' minus.
        ''' </summary>
        Private Sub Modificar()
            If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                DeshabilitarBotones()
                cmdGrabar.Text = "&Grabar Mod."
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                TextBox3.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Checks run in order; the first failure shows a popup, moves focus and exits without
        ''' saving. Tag is compared as Object, so an unset Tag (Nothing) equals 0 and is rejected
        ''' too.
        ''' </summary>
        Private Sub Grabar()
            Dim radiomas As Integer
            Dim CHECKLIMPIO As Integer
            If txtNumSucursal.Text = "" Then Mensaje("Ingrese una Sucursal", WinPopup1) : txtNumSucursal.Focus() : Exit Sub
            If TextBox3.Text = "" Then Mensaje("Ingrese un Comprobante", WinPopup1) : TextBox3.Focus() : Exit Sub
            If Textbox4.Text = "" Then Mensaje("Ingrese un Número", WinPopup1) : TextBox3.Focus() : Exit Sub
            If TextBox7.Tag = 0 Then Mensaje("Ingrese un concepto", WinPopup1) : TextBox7.Focus() : Exit Sub
            If TextBox6.Tag = 0 Then Mensaje("No existe una Moneda Predeterminada", WinPopup1) : TextBox6.Focus() : Exit Sub
            If TxtMoneda1.Text = "" Then Mensaje("Ingrese una Cotizacion", WinPopup1) : TxtMoneda1.Focus() : Exit Sub
            ' Val reads the leading number only, so "0.00" or non-numeric text gives 0 and is
            ' refused; "1,5" gives 1 and passes.
            If Val(TxtMoneda1.Text) = 0 Then Mensaje("La cotizacion no puede ser 0", WinPopup1) : TxtMoneda1.Focus() : Exit Sub
            If TxtMoneda2.Text = "" Then Mensaje("Ingrese una Cotizacion", WinPopup1) : TxtMoneda2.Focus() : Exit Sub
            If Val(TxtMoneda2.Text) = 0 Then Mensaje("La cotizacion no puede ser 0", WinPopup1) : TxtMoneda2.Focus() : Exit Sub
            If detAjustes.Rows.Count = 0 Then Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1) : TextBox9.Focus() : Exit Sub

            ' radiomas is 1 for "En mas (+)" and 0 for "En menos (-)". CHECKLIMPIO is passed only
            ' on the modify path.
            If RadioButton1.Checked = True Then radiomas = 1 Else radiomas = 0
            If CheckBox1.Checked = True Then CHECKLIMPIO = 1 Else CHECKLIMPIO = 0
            If Me.cmdGrabar.Text = "&Grabar" Then
                'Grabar
                TextBox1.Text = sentAjustes.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, radiomas, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina)

                ' Insertar's result is the new code; "0" compares equal to 0 and is treated as a
                ' failed insert, which leaves the form in edit mode.
                If TextBox1.Text = 0 Then Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1) : Exit Sub
                ' Reads back the voucher number stored for the new code, so the user sees the
                ' number recorded in AJUSTE rather than the one typed.
                Textbox4.Tag = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
                Textbox4.Text = Textbox4.Tag
                Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
            Else
                'Modificar
                If sentAjustes.ModificarEstado(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, radiomas, TxtMoneda12.TxtMonedaBase, detAjustes, CHECKLIMPIO) = False Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1) : Exit Sub
                End If
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Forces the next VerificarDatos to reload the code list, so a newly inserted voucher
            ' becomes reachable by navigation.
            CargarDatos = True
            ' After a modify, only the caption is restored. After an insert, the form is rebound
            ' to the new record by its code. Both paths then print the voucher.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(TextBox1.Text)
            End If
            ImprimirComprobante()
        End Sub

        Private Sub Cancelar()
            ' On confirmation, returns the form to browse mode and reloads the code list, which
            ' rebinds the form to a stored voucher.
            If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                Mensaje("Operación Cancelada", WinPopup1)
                Limpiar()
                HabilitarBotones()
                CargarDatos = True
                VerificarDatos()
                cmdNuevo.Focus()
            End If
        End Sub

        Private Sub Eliminar()
            Dim radiomas As Integer
            ' Without a loaded voucher the code is 0, so nothing is deleted.
            If Val(TextBox1.Text) = 0 Then Exit Sub
            ' Refuses deletion when any poultry production detail row refers to this adjustment
            ' code.
            Dim pedido As Long = funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODAJUSTE", TextBox1.Text, EmpCodigo)
            If pedido > 0 Then
                Mensaje("Este ajuste no se puede eliminar porque forma parte de una Producción de Pollos", WinPopup1) : Exit Sub
            End If
            If RadioButton1.Checked = True Then radiomas = 1 Else radiomas = 0
            If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                ' The loaded header and detail values are passed along with the code; a False
                ' result leaves the form as it was and only reports the failure.
                If sentAjustes.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes, radiomas, EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
                cmdNuevo.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Each navigation first reloads the code list if flagged, then moves the binding position
        ''' and rebinds. The CurrencyManager clamps the position to its range, so for 10 rows,
        ''' Siguiente at position 9 stays at 9 and Anterior at 0 stays at 0.
        ''' </summary>
        Public Sub Primero()
            VerificarDatos()
            BindingContext(dtCodigo).Position = 0
            AsignarDataBinds()
        End Sub

        Public Sub Siguiente()
            VerificarDatos()
            BindingContext(dtCodigo).Position += 1
            AsignarDataBinds()
        End Sub

        Public Sub Anterior()
            VerificarDatos()
            BindingContext(dtCodigo).Position -= 1
            AsignarDataBinds()
        End Sub

        Public Sub Ultimo()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End Sub

        ''' <summary>
        ''' Searches by product: the grouped subquery lists each product once per adjustment,
        ''' however many detail lines it has. The selected key is the adjustment code.
        ''' </summary>
        Public Sub Buscar()

            MdBuscador.Buscar_Tabla("" & _
           "AJUSTE A INNER JOIN (  " & _
           " SELECT CODAJUSTE, CODPRODUCTO  " & _
           "  FROM AJUSTEDETALLE  " & _
           "  GROUP BY CODAJUSTE, CODPRODUCTO" & _
           ") AJ ON AJ.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = AJ.CODPRODUCTO" _
           , "P.DESPRODUCTO", "P.CODPRODUCTO", "RTRIM(P.CODIGOBARRA)", "Buscar Producto", "A.CODEMPRESA = ", "", "", "A.NUMAJUSTE", "Código Ajuste", "A.CODAJUSTE", "", "", "", "", "", "")

            ' "0" means the search was closed without choosing a row.
            If MdBuscador.Campo2_clave = "0" Then Exit Sub
            TextBox1.Text = MdBuscador.Campo2_clave
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End Sub

        ''' <summary>
        ''' Reloads only when CargarDatos is set, then clears the flag. dtCodigo is replaced by a
        ''' new table, so BindingContext(dtCodigo) then refers to a fresh manager for the new table.
        ''' A fixed owning branch limits the list to that branch and locks the branch field.
        ''' </summary>
        Public Sub VerificarDatos()
            If CargarDatos = True Then
                dtCodigo.Rows.Clear()
                If SucCodigoPertenece = "NULL" Then
                    dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo)
                Else
                    dtCodigo = sentAjustes.DsRecorrerCodigoSucursalPertenece(EmpCodigo, SucCodigoPertenece)
                    txtNumSucursal.ReadOnly = True
                End If
                AsignarDataBinds()
                CargarDatos = False
            End If
        End Sub
    End Class
End Namespace
