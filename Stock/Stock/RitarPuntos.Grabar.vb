' Drives a form for recording, editing, deleting and browsing point withdrawals for a client, with
' a gradient background whose two colours are kept in an XML file beside the assembly. Colours are
' read from configuration/Usuario entries keyed by the form name and written back to the same
' entries on close. Load builds empty tables and sets captions, then starts a blank new voucher in
' edit mode. The Grabar button caption decides whether saving inserts or updates, and
' HabilitarBotones and DeshabilitarBotones switch between browse and edit modes. Browsing moves a
' position over the list of codes in dtCodigo, and the CargarDatos flag tells VerificarDatos to
' reload that list first.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RitarPuntos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles both colour pickers. Refresh makes OnPaintBackground redraw with the new colours,
    ''' and the colour names saved in Color1 and Color2 are what _Closing writes to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'repaint the form
        Me.Refresh()
        'store the selected colors
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    'draw the gradient based on the form size, and colors from the pickers
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' b stays Nothing if the brush constructor throws, which the Finally test relies on. A
        ' zero-width or zero-height client rectangle, as when the form is minimized, makes
        ' LinearGradientBrush throw, and the empty Catch then just skips painting.
        Dim b As Brush
        Try
            ' ForwardDiagonal runs the blend from the top-left picker colour to the bottom-right
            ' picker colour across the whole client area.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            'draw the brush
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
            ' do nothing
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the grid style on every resize and ignores its errors, so a resize cannot fail.
    ''' Refresh then repaints the gradient for the new client size.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Looks in the configuration/Usuario element for add nodes whose key is the form name plus
    ''' Color1 or Color2. For a form named RitarPuntos the keys are RitarPuntosColor1 and
    ''' RitarPuntosColor2. Values are colour names turned back into colours with Color.FromName.
    ''' </summary>
    Private Sub Configuraciones()
        Dim WorkingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sPath As String = WorkingAssembly.Location
        sPath = IO.Path.GetDirectoryName(sPath)
        Dim ArchivoConfiguracion As IO.FileInfo = New IO.FileInfo(sPath + "\ElriVo.xml")
        Dim XmlDocumento As Xml.XmlDocument = New Xml.XmlDocument()
        XmlDocumento.Load(ArchivoConfiguracion.FullName)
        Dim Configuracion As Xml.XmlNode
        ' The XmlDocument indexer returns Nothing when an element is missing, so a file without
        ' configuration or Usuario fails here.
        For Each Configuracion In XmlDocumento("configuration")("Usuario").ChildNodes
            If Configuracion.Name = "add" Then
                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(Configuracion.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(Configuracion.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run first: it creates the tables and hooks the key handlers before Nuevo clears
    ''' the form and fills the defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub


    ''' <summary>
    ''' Mirrors Configuraciones, but it only overwrites the value of add entries that already exist.
    ''' No entry is created when a key is absent. The file is saved on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim WorkingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sPath As String = WorkingAssembly.Location
        sPath = IO.Path.GetDirectoryName(sPath)
        Dim ArchivoConfiguracion As IO.FileInfo = New IO.FileInfo(sPath + "\ElriVo.xml")
        Dim XmlDocumento As Xml.XmlDocument = New Xml.XmlDocument()
        XmlDocumento.Load(ArchivoConfiguracion.FullName)
        Dim XmlNodo As Xml.XmlNode
        For Each XmlNodo In XmlDocumento("configuration")("Usuario").ChildNodes
            If XmlNodo.Name = "add" Then
                If XmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    XmlNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If XmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    XmlNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XmlDocumento.Save(ArchivoConfiguracion.FullName)
    End Sub

    ''' <summary>
    ''' Escape has two meanings. During editing, when Cancelar is enabled, it asks to cancel the
    ''' operation. In browse mode it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cKey As Short = Asc(e.KeyChar)
        If cKey = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets every field, the detail rows and the grid, and blanks the Grabar caption. Nuevo and
    ''' Modificar set that caption again, and Grabar reads it to pick insert or update.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = "" : TextBox3.Text = "" : Textbox4.Text = "" : Fecha1.Text = "" : Fecha1.ResetText() : TextBox7.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label6.Text = ""
        TextBox3.Tag = Nothing : TextBox7.Tag = Nothing
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda3.Text = "" : TxtMoneda6.Text = "" : TxtMoneda12.Text = "" : TxtMoneda1.Text = "" : TxtMoneda19.Text = "" : Label1.Text = "" : Label20.Text = "" : Label29.Text = ""
        Label12.Text = ""
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Bindings are removed before AsignarDataBinds adds them again, because adding a second
    ''' binding to the same control property throws.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear() : TextBox3.DataBindings.Clear() : Textbox4.DataBindings.Clear() : Fecha1.DataBindings.Clear()
        TextBox7.DataBindings.Clear() : TextBox9.DataBindings.Clear() : TextBox10.DataBindings.Clear() : Label1.DataBindings.Clear() : Label20.DataBindings.Clear() : Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda3.DataBindings.Clear() : TxtMoneda6.DataBindings.Clear() : TxtMoneda12.DataBindings.Clear() : TxtMoneda19.DataBindings.Clear() : TxtMoneda1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Brings Volcar1 in front of Volcar2 and clears only the fields used to enter one detail line.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = "" : TextBox10.Text = "" : TxtMoneda3.Text = "" : TxtMoneda19.Text = "" : TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the three tables so that later Rows.Clear calls have an object to work on. Registers
    ''' Salir for KeyPress and Opciones for KeyDown.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO") : dtDescripcion = New DataTable("DESCRIPCION") : dtDatos = New DataTable("PRODUCTO")
        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Punto Unitario"
        Label13.Text = "Sub Total"
        Label18.Text = "Total a Retirar"
        Label28.Text = "Cliente*"
        Label7.Text = "Observacion"

        ' Quantities use the application-wide decimal count, while TxtMoneda19 is fixed at five
        ' decimals.
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = 5

        TextBox1.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed
        Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label6.ForeColor = Color.IndianRed
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones

    End Sub
    ''' <summary>
    ''' Browse mode. It is the exact opposite of DeshabilitarBotones, except that Modificar is
    ''' disabled in both modes.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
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
    ''' A new voucher gets the current branch code and description, today's date and the default
    ''' currency. It then enters edit mode with the caption "&amp;Grabar", which sends Grabar down
    ''' the insert path.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Label12.Text = UsuDescripcion
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Only changes the mode. The caption "&amp;Grabar Mod." makes Grabar call ModificarPuntos with
    ''' the loaded code in TextBox1.
    ''' </summary>
    Private Sub Modificar()
        Dim Modificar As MsgBoxResult = MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Retirar Puntos")
        If Modificar = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub

    ''' <summary>
    ''' Validations run in order. Each one focuses the offending field and stops at the first
    ''' failure, so nothing is sent until all of them pass.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            Textbox4.Focus()
            Exit Sub
        End If

        ' Limpiar sets the Tag to Nothing, and in this comparison VB treats Nothing as 0. A form
        ' with no client chosen is therefore blocked here.
        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Cliente", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        ' An empty box counts as 0, so an empty total passes; with 150 points
        ' and a total of 200 the save is blocked.
        If Val(puntosacumulados) < TxtMoneda12.ValorDecimal Then
            Mensaje("La cantidad a retirar supera la cantidad de puntos", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' The caption set by Nuevo or Modificar chooses the path, so insert and update share the
        ' same validations.
        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentPuntos.InsertarRetiro(codSucursalPertenece, 1, UsuCodigo, EmpCodigo, _
                Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, _
                saldopuntos, TextBox7.Tag, _
                puntosacumulados, TxtMoneda12.TxtMonedaBase, detAjustes, Principal.IpMaquina, TextBox5.Text)
            ' InsertarRetiro returns the new record code, or 0 on failure. The string in TextBox1
            ' is compared numerically.
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                ' Reads back the number stored under the new code. If it differs from the typed
                ' one, for example 15 typed but 16 stored, the form shows the stored number and
                ' reports it.
                Textbox4.Tag = funcion.Descripcion_Tabla("NUMCANJEPUNTOS", "CANJEPUNTOS", "CODCANJEPUNTOS", TextBox1.Text, EmpCodigo)
                If Textbox4.Text <> Textbox4.Tag Then
                    Textbox4.Text = Textbox4.Tag
                    Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            End If
        Else
            If sentPuntos.ModificarPuntos(TextBox1.Text, 1, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, saldopuntos, TextBox7.Tag, puntosacumulados, TxtMoneda12.TxtMonedaBase, detAjustes, TextBox5.Text) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If

        ' After a successful save the form returns to browse mode. CargarDatos is set so the next
        ' navigation reloads the code list, which now includes the new record.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' An update only restores the caption. An insert reloads the form from the new code before
        ' printing.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' On confirmation, clears the form, returns to browse mode and forces a reload of the code
    ''' list, which rebinds the form to a stored record.
    ''' </summary>
    Private Sub Cancelar()
        Dim Cancelar As MsgBoxResult = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste")
        If Cancelar = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        ' Val of an empty box is 0, and 0 equals Nothing, so with no record loaded the method
        ' returns without asking.
        If Val(TextBox1.Text) = Nothing Then Exit Sub
        Dim Eliminar As MsgBoxResult = MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Retirar puntos")
        If Eliminar = MsgBoxResult.Yes Then
            Dim RowActual As Integer
            If sentPuntos.EliminarPuntos(Val(TextBox1.Text), Val(TextBox2.Tag), detAjustes, RowActual, EmpCodigo, TextBox3.Tag, TextBox7.Tag, TxtMoneda12.TxtMonedaBase, _
                                             Fecha1.FechaCadena, UsuCodigo, Textbox4.Text) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Each navigation method first reloads the list if it is flagged, then moves the
    ''' BindingContext position and rebinds. The position setter clamps to the list bounds, so with
    ''' 5 rows Siguiente at position 4 stays at 4.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The search dialog leaves "0" in Campo_clave_tablas when nothing is chosen. Otherwise it
    ''' holds the chosen record code, which is loaded directly.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("CANJEPUNTOS A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON A.CODCLIENTE = C.CODCLIENTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", _
        "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMCANJEPUNTOS) + ' - ' + RTRIM(C.NOMBRE + C.APELLIDO)", "CODCANJEPUNTOS", "RTRIM(NUMCANJEPUNTOS)", "Buscar Retiro de Puntos", "A.CODEMPRESA = ", "", "", "", "", _
                             "CONVERT(VARCHAR(10),FECHARETIRO,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads only when the flag is set, so repeated navigation keeps the same list and position.
    ''' The flag is cleared after one reload.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentPuntos.DsRecorrerCodigoRetirar(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to the current code, loads that record's description row and binds each field
    ''' to it. It then removes all bindings, so the controls keep plain copies of the values that
    ''' can be edited without writing back to the tables. The amount boxes are reformatted and the
    ''' detail lines are loaded last.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds() : LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODCANJEPUNTOS"))
        dtDescripcion.Rows.Clear()
        ' Depends on TextBox1 already holding the value pushed by its binding, so the TextBox1
        ' binding above must come first.
        dtDescripcion = sentPuntos.DsRecorrerDescripcionRetirar(Val(TextBox1.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCANJEPUNTOS"))
        'Fecha tiene que ir aparte porque es un componente personalizado
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHARETIRO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "SALDOPUNTOS"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        ' Runs before the bindings are removed, while the bound currency values are still attached
        ' to the controls.
        DecimalMoneda()
        LimpiarDatabinds() : LimpiarDatabindsMoneda()

        ' TextoSQL is given the text the bindings left in each amount box.
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        CargarDetalle()
    End Sub
End Class
End Namespace
