' Finds and loads sales quotes from PRESUPUESTOVENTAS that have ESTADO = 1, moves focus between
' fields in response to keys, fills codes through lookup dialogs, and authorizes or rejects the
' loaded quote. The lookups share state through the Principal search fields, which must be set
' before each dialog opens, and through Campo_clave_tablas, which holds the chosen key or "0".
' Every load path puts the key in TextBox1 and rebinds the form through AsignarDataBindsBuscar.
' Most of them then set CargarDatos and call CargarDetalle. Window state and gradient colours are
' read from ElriVo.xml beside the assembly and written back when the form closes. Option Compare
' Text makes string comparisons and InStr ignore case.
Option Compare Text

Imports WinPopup
Imports Funcion.Funcion.Funcion
Imports System.IO
Imports System.Reflection
Imports System.Configuration
Imports System.Xml

Namespace stock
Partial Public Class AnalisisPresupuesto
    Inherits System.Windows.Forms.Form

#Region "INICIO PROGRAMA"
    ''' <summary>
    ''' Enter moves focus to TxtMoneda17 when it is editable and to TextBox9 otherwise. An asterisk
    ''' opens the seller lookup and rebinds TextBox7 to the chosen seller's record.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Asc As Short = Strings.Asc(e.KeyChar)

        If Asc = System.Windows.Forms.Keys.Enter Then
            If TxtMoneda17.ReadOnly = False Then
                TxtMoneda17.Focus()
            Else
                TextBox9.Focus()
            End If
        End If

        If Asc = 42 Then
            Dim DS As New DataSet
            ' On cancel this leaves Campo_clave_tablas at "0", so Val below turns it into 0.
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            ' Bindings are cleared first because adding a second binding for the same Text
            ' property raises an exception.
            TextBox7.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()
            DS = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))

            TextBox7.Text = TextBox7.Text.Trim

            ' Marking the key handled keeps the asterisk out of the text box.
            e.Handled = True
        End If


        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus; Down uses the same editable-or-skip rule as Enter in the
    ''' KeyPress handler.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda2.Focus()
            Case System.Windows.Forms.Keys.Down
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox9.Focus()
                End If
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda4.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Opens the search dialog for pending quotes and loads the selected one. Nothing changes
    ''' unless the dialog returns OK.
    ''' </summary>
    Sub BuscarPendientes()

        Dim sentBuscartabla As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        Principal.CodigoBus = "CODPRESUPUESTO"
        ' Each row is shown as the trimmed number, " - ", then PENDIENTE for state 1. For example,
        ' a number of "0001 " displays as "0001 - PENDIENTE".
        Principal.DescripcionBus = "(RTRIM(NUMPRESUPUESTO) + " & "' - '" & " + CASE ESTADO WHEN 1 THEN 'PENDIENTE' END)"
        ' Style 103 formats the quote date as dd/mm/yyyy for the second column.
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        Principal.NombretablaBus = "PRESUPUESTOVENTAS"

        sentBuscartabla.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "

        sentBuscartabla.Text = "Buscar Presupuestos Pendientes"
        sentBuscartabla.ordenCodigo.Text = "Fecha"

        sentBuscartabla.ShowDialog()

        If sentBuscartabla.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Resultado = sentBuscartabla.ResultadoBusqueda
            TextBox1.Text = Resultado.CodBuscar
            AsignarDataBindsBuscar(CLng(Resultado.CodBuscar))

            ' CargarDatos is set just before CargarDetalle, the same order used by the other load
            ' paths in this file.
            CargarDatos = True
            CargarDetalle()
        End If
        sentBuscartabla.Dispose()
    End Sub


    ''' <summary>
    ''' Looks up a quote by code. The dialog result uses two markers: "nothing" when no code was
    ''' found and "nothingCod" when none was typed.
    ''' </summary>
    Sub Buscar_codigo()
        Dim sentCodBuscar As New BuscarCod
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0

        Principal.CodigoBus = "CODPRESUPUESTO"
        Principal.DescripcionBus = "NUMPRESUPUESTO"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        Principal.NombretablaBus = "PRESUPUESTOVENTAS"

        sentCodBuscar.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "

        sentCodBuscar.Text = "Buscar código de presupuesto"

        sentCodBuscar.ShowDialog()

        Dim Resultado = sentCodBuscar.ResultadoBusqueda

        ' And evaluates both comparisons; a real code loads only if the dialog also returned OK,
        ' otherwise a not-found message is shown.
        If Resultado.CodBuscar <> "nothing" And Resultado.CodBuscar <> "nothingCod" Then
            If sentCodBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then

                TextBox1.Text = Resultado.CodBuscar
                AsignarDataBindsBuscar(CLng(Resultado.CodBuscar))

                CargarDatos = True
                CargarDetalle()

            Else
                Mensaje("No se encuentra ese código en la Base de Datos...")
            End If
        Else
            If Resultado.CodBuscar = "nothingCod" Then
                Mensaje("Por favor ingrese un código..")
                ' On an empty entry the method calls itself to reopen the dialog. When that call
                ' returns, the outer Resultado is still "nothingCod", so the fallback below does
                ' not run a second time.
                Buscar_codigo()
            End If
        End If

        ' The dialog is disposed before the fallback lookup, which uses its own window.
        sentCodBuscar.Dispose()
        'FIN DEL SI EXISTE_______________________________________________________________________________

        If Resultado.CodBuscar = "nothing" Or Resultado.CodBuscar = "" Then
        ' Uses the same table, key, date column and state filter as the dialog but displays
        ' NUMPRESUPUESTO cast to text; the trailing optional arguments are all empty strings.
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "CAST(NUMPRESUPUESTO AS VARCHAR(18))", "Buscar Codigo de Presupuesto", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A second lookup runs after the dialog only when it loaded no quote (cancelled or code not
        ' found). Only a key other than "0" replaces TextBox1 and rebinds the form.
        If Campo_clave_tablas <> "0" Then
            ' This path rebinds the form but does not set CargarDatos or call CargarDetalle.
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
        End If

    End Sub

    ''' <summary>
    ''' Generic lookup: copies the table and column names into the shared Principal fields, shows
    ''' the dialog with the table name as its title, and leaves the selected key in
    ''' Campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim sentBuscartabla As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        ' "0" is the value callers read as no selection, so it must be in place before the dialog
        ' can be cancelled.
        Campo_clave_tablas = "0"

        sentBuscartabla.Text = nombre_tabla

        sentBuscartabla.ShowDialog()
        If sentBuscartabla.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Resultado = sentBuscartabla.ResultadoBusqueda
            ' Only an OK result replaces the "0" placeholder.
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        sentBuscartabla.Dispose()

    End Sub

    ''' <summary>
    ''' Filters branch-code input against a whitelist of letters, accented vowels, digits, / &amp; #
    ''' @, space, asterisk, Backspace and Return. Any other key, for example '%', sets Asc to 0 and
    ''' is discarded.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Asc As Short = Strings.Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(Keys.Back) + Chr(Keys.Return) + " *"
        If InStr(permitidos, Chr(Asc)) = 0 Then
            Asc = 0
        Else
            If Asc = Keys.Enter Then
                TextBox2.Focus()
            End If

            ' The asterisk passes the whitelist but is zeroed so it is not typed, then the branch
            ' lookup runs.
            If Asc = 42 Then
                Asc = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                ' The selected key fills TextBox17 with the branch number and Label31 with its
                ' description; both read the same Campo_clave_tablas, so a cancelled lookup
                ' queries key "0".
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
            End If
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda17.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' After the user leaves the field, the shared validation routine checks the branch code
    ''' against SUCURSAL, and any text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdNuevo, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml, which must exist in the
    ''' assembly's folder for Load to succeed.
    ''' </summary>
    Sub Configuraciones()
        Dim ObjetoConf As Assembly = Assembly.GetExecutingAssembly
        Dim arc As String = ObjetoConf.Location
        Dim parent As String = arc
        parent = Path.GetDirectoryName(arc)
        Dim f As New FileInfo(parent + "\ElriVo.xml")

        Dim Doc As New XmlDocument()
        Dim Nodos As XmlNode
        Doc.Load(f.FullName)
        For Each Nodos In Doc.Item("configuration").Item("Usuario")
            If Nodos.Name = "add" Then
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuesto" Then
                    ' Only "1" maximizes; any other value gives a normal window.
                    If Nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuestoColor1" Then
                    ' Color.FromName accepts known colour names; an unknown name yields a colour
                    ' with an ARGB value of 0.
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodos.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuestoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodos.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and Color1/Color2 back into the same keys that Configuraciones
    ''' reads, so key names must match in both places. Only existing add entries are updated;
    ''' missing keys are not created.
    ''' </summary>
    Private Sub AnalisisPresupuesto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ObjetoConf As Assembly = Assembly.GetExecutingAssembly
        Dim arc As String = ObjetoConf.Location
        Dim parent As String = arc
        parent = Path.GetDirectoryName(arc)
        Dim f As New FileInfo(parent + "\ElriVo.xml")

        Dim Doc As New XmlDocument()
        Dim Nodos As XmlNode
        Doc.Load(f.FullName)
        For Each Nodos In Doc.Item("configuration").Item("Usuario")
            If Nodos.Name = "add" Then
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuesto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Maximized is stored as "1" and anything else as "0", matching the test
                        ' in Configuraciones.
                        Nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuestoColor1" Then
                    Nodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodos.Attributes.GetNamedItem("key").Value = "AnalisisPresupuestoColor2" Then
                    Nodos.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved over the file, replacing its previous contents.
        Doc.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Moves focus out of the grid to TextBox9 whenever the grid scrolls.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

        If Val(TextBox8.Text.Trim) = 1 Then
        End If
        If Val(TextBox8.Text.Trim) = 2 Then
        End If
        If Val(TextBox8.Text.Trim) = 3 Then
        End If

    End Sub

    ''' <summary>
    ''' These navigation handlers only delegate to Primero, Anterior, Siguiente and Ultimo.
    ''' </summary>
    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    ''' <summary>
    ''' A value of 1 means tax included, and anything else means itemized. Blank text gives Val 0
    ''' and shows "Desglosado".
    ''' </summary>
    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If Val(TextBox9.Text.Trim) = 1 Then
            Label13.Text = "Incluido"
        Else
            Label13.Text = "Desglosado"
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Zero, including blank text, shows cash ("Contado"); any other number shows credit.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If Val(TextBox10.Text.Trim) = 0 Then
            Label11.Text = "Contado"
        Else
            Label11.Text = "Crédito"
        End If
    End Sub

    ''' <summary>
    ''' Authorizes a quote by passing state code 2 to actualizar. It acts only when TextBox8 equals
    ''' 1, and then requires two checks: the access dialog must set its Tag to True, and the user it
    ''' returns must be granted the AutorizaPresupuesto option.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox8.Text <> 1 Then
        Else
            Dim FSeguridad As New AccesoAutorizado()
            FSeguridad.ShowDialog()
            If FSeguridad.Tag = True Then
                ModuloCodigo = "AutorizaPresupuesto"
                ' A result of 0 from Entrar_OpciondeMenu means the user lacks the option.
                If sentFuncion.Entrar_OpciondeMenu(FSeguridad.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar un Presupuesto", vbCritical, "Control de Acceso")
                Else
                    ' The user recorded is the one identified in the access dialog, not the
                    ' logged-in user; on success the form is rebound to show the new state.
                    If sentAnalisisPresupuesto.actualizar(CLng(TextBox1.Text), 2, FSeguridad.TextBox1.Tag, funFecha) Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("El presupuesto ha sido autorizado con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido autorizar el presupuesto")
                    End If

                End If
            End If
            FSeguridad.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same gate and flow as cmdAceptar_Click, but passes state code 3, which rejects the quote.
    ''' </summary>
    Private Sub cmdRechazar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox8.Text <> 1 Then
        Else
            Dim FSeguridad As New AccesoAutorizado()
            FSeguridad.ShowDialog()
            If FSeguridad.Tag = True Then
                ModuloCodigo = "AutorizaPresupuesto"
                If sentFuncion.Entrar_OpciondeMenu(FSeguridad.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar un Presupuesto", vbCritical, "Control de Acceso")
                Else
                    If sentAnalisisPresupuesto.actualizar(CLng(TextBox1.Text), 3, FSeguridad.TextBox1.Tag, funFecha) Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("El presupuesto ha sido rechazado con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido rechazar el presupuesto")
                    End If

                End If
            End If
            FSeguridad.Dispose()
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Confirms the panel action. Label24.Tag and GroupBox9.Tag must agree, "autorizar" with 2 or
    ''' "rechazar" with 3, otherwise nothing is saved. Because of Option Compare Text, "Autorizar"
    ''' also matches.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        If Label24.Tag = "autorizar" And GroupBox9.Tag = 2 Then
            ' GroupBox9.Tag doubles as the new state code; this path records UsuCodigo and the
            ' text in TextBox11 instead of the access-dialog user.
            If sentAnalisisPresupuesto.actualizar(CLng(TextBox1.Text), CLng(GroupBox9.Tag), UsuCodigo, TextBox11.Text) Then
                AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Mensaje("El presupuesto ha sido autorizado con éxito")
            Else
                Mensaje("ERROR: No se ha podido autorizar el presupuesto")
            End If
        ElseIf Label24.Tag = "rechazar" And GroupBox9.Tag = 3 Then
            If sentAnalisisPresupuesto.actualizar(CLng(TextBox1.Text), CLng(GroupBox9.Tag), UsuCodigo, TextBox11.Text) Then
                AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Mensaje("El presupuesto ha sido rechazado con éxito")
            Else
                Mensaje("ERROR: No se ha podido rechazar el presupuesto")
            End If
        End If


        ' The panel closes whether the update succeeded, failed or was skipped.
        Panel1.Visible = False

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BuscarPendientes()
    End Sub

    Private Sub cmdBuscaCod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscaCod.Click
        Buscar_codigo()
    End Sub


    ''' <summary>
    ''' Loads a quote by its number within the voucher type chosen in TextBox3. An empty number does
    ''' nothing, and a missing voucher type sends focus back to TextBox3.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.Validated
        Dim Cod As Long
        Dim Cod1 As Long

        If TextBox4.Text.Length > 0 Then

            If TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Cod1 = CLng(TextBox3.Tag)
            ' The company code and the voucher filter are concatenated into one argument; for
            ' example, company 1 and type 5 give "1 AND CODCOMPROBANTE = 5 ".
            Cod = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & Cod1 & " ", True)

            ' A result of 0 means no quote matched, so focus returns to the number field.
            If Cod = 0 Then
                Mensaje("Número de Comprobante no Existe..!!!")
                TextBox4.Focus()
                Exit Sub
            End If
            AsignarDataBindsBuscar(Cod)

            TextBox1.Text = Cod
            CargarDatos = True
            CargarDetalle()
            ' contadorCosto is read after CargarDetalle; a count of 3, for example, reports "3
            ' productos con variación".
            If contadorCosto <> 0 Then
                MsgBox("Este presupuesto sufrió variación en los costos: " & contadorCosto & " productos con variación ")
            End If

        End If

    End Sub
End Class
End Namespace
