' Maintains factory production formulas: it creates, edits, deletes, browses and searches formula
' records, each with a header, a raw-material detail table and a produced-product detail table,
' all saved through sentFormula. It also keeps the form's gradient colours in ElriVo.xml next to
' the executable. Load runs Texto, then HabilitarBotones, then VerificarDatos; VerificarDatos
' refills dtCodigo only while CargarDatos is set, and AsignarDataBinds shows the record at the
' current BindingContext position. Nuevo and Modificar switch to edit mode; Grabar inserts or
' updates depending on cmdGrabar.Text and then sets CargarDatos so the next navigation reloads the
' list.
Imports System.Xml
Imports System.Math
Imports System.IO
Imports System.Reflection

Namespace Stock
Partial Public Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form

#Region " LaMarvin Colors "

    ''' <summary>
    ''' Keeps Color1 and Color2 as colour names so that _Closing can write them out; Refresh
    ''' repaints the gradient, which reads the pickers directly.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area. Any
    ''' exception from creating the brush or filling is swallowed, such as the empty client
    ''' rectangle of a minimized form, which the gradient brush constructor rejects.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Left unassigned so that, if the constructor throws, b is still Nothing and the Finally
        ' check skips Dispose.
        Dim b As Brush
        Try

            ' Create a brush using our 2 colors
            b = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' fill the background
            e.Graphics.FillRectangle(b, ClientRectangle)

        Catch  ' this prevents an error at runtime
        Finally
            ' This prevents memory leaks
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

#End Region

#Region "Ajuste del tamaño del formulario"
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize needs a full repaint; any failure
    ''' while rebuilding the grid styles is ignored so that resizing never raises.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
#End Region

#Region "Load del Formularios"
    ''' <summary>
    ''' Looks for "add" entries under configuration/Usuario whose key is the form's Name followed by
    ''' Color1 or Color2, and turns each value into a colour with AColor. The Name prefix lets
    ''' several forms share one file. Load throws if the file is absent, and a missing element makes
    ''' the indexer return Nothing, so the loop fails.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ssAssemblyPath As String = assembly.Location
        Dim path As String = ssAssemblyPath
        path = System.IO.Path.GetDirectoryName(ssAssemblyPath)
        Dim CurrentFile As System.IO.FileInfo = New System.IO.FileInfo(path & "\" & "ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities that the file refers
        ' to.
        Doc.XmlResolver = Nothing

        Doc.Load(CurrentFile.FullName)

        ' Child nodes can include comments and whitespace; the Name = "add" test keeps only the
        ' key/value entries.
        For Each Nodo As XmlNode In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run first because it creates dtCodigo, which VerificarDatos clears and replaces;
    ''' it also attaches the Esc handler.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        HabilitarBotones()
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Writes the current gradient colours back to ElriVo.xml beside the executable. Only "add"
    ''' keys already present under configuration/Usuario are updated; missing keys are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Uses the same file and key scheme as Configuraciones. Color1 and Color2 change only in
        ' ColorChanged, so the last colour chosen is what gets stored.
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ssAssemblyPath As String = assembly.Location
        Dim path As String = ssAssemblyPath
        path = System.IO.Path.GetDirectoryName(ssAssemblyPath)
        Dim CurrentFile As System.IO.FileInfo = New System.IO.FileInfo(path & "\" & "ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()
        Doc.XmlResolver = Nothing

        Doc.Load(CurrentFile.FullName)
        For Each Nodo As XmlNode In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back, so the other entries are kept as they were loaded.
        Doc.Save(CurrentFile.FullName)
    End Sub


#End Region

#Region "Carga de Botones de Navegacion"
    ''' <summary>
    ''' Esc (character 27) cancels the edit while in edit mode, which is the only time cmdCancelar
    ''' is enabled; otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asc As Short = Strings.Asc(e.KeyChar)
        If asc = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
#End Region

#Region "Limpiar Cuadros de Texto "
    ''' <summary>
    ''' Resets the header, both detail grids and both detail entry rows. Emptying cmdGrabar.Text
    ''' also clears the save-mode flag that Grabar reads.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox9.Tag = 0
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox3.Text = ""
        detMateriaPrima.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        ''-PRODUCTOS GENERADOS 
        detProducto.Rows.Clear()
        dgDetalleProducto.TableStyles.Clear()
        dgDetalleProducto.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda7.Text = ""
        Label7.Text = ""
        Label88.Text = ""
        Label89.Text = ""
        Me.cmdGrabar.Text = ""

        ' The first argument carries a CONVERT(GETDATE()) expression, so the date comes from the
        ' database server rather than the local clock; Nuevo then overwrites it with the local
        ' date.
        Fecha1.Text = CStr(CDate(Funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)))
        EstadoDetalle = 0
        EstadoDetalleProducto = 0
        FlatCheckBox1.Checked = False

        limpiarDetalle()
        limpiarDetalleProducto()
    End Sub
    ''' <summary>
    ''' Must run before any Binding is added again, because WinForms throws when two bindings on one
    ''' control target the same property.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox2.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the raw-material entry fields and brings Volcar1 in front of Volcar2; the rows
    ''' already in the table stay.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
    End Sub
#End Region

#Region "Modificar el texto del Formulario  "
    ''' <summary>
    ''' The three DataTables are created empty here so that the later Rows.Clear calls always have
    ''' an object. Three of the amount boxes get five decimals, and the second quotation and two
    ''' totals are hidden.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label1.Text = "Producto*"
        Label2.Text = "Rendimiento Materia Prima"
        Label5.Text = "Descripción"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Materia Prima*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total Costo Materia Prima"
        FlatCheckBox1.Text = "Activo"
        LinkLabel1.Text = "Imprimir Fórmula"
        LinkLabel2.Text = " "

        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5

        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        FlatCheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' The button's Text doubles as the save-mode flag ("&Grabar" or "&Grabar Mod."), and a
        ' one-point white font keeps that text practically invisible on the button.
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        cmdGrabar.ForeColor = Color.White
        ' Texto runs once from Load; calling it again would attach Salir a second time, and each
        ' Esc would then be handled twice.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region "Estado de los Botones del Formulario"
    ''' <summary>
    ''' Browse mode. It is the exact opposite of DeshabilitarBotones, and Salir relies on
    ''' cmdCancelar being disabled here.
    ''' </summary>
    Sub HabilitarBotones()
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
        LinkLabel3.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit mode: navigation, search and delete are locked until Grabar succeeds or Cancelar is
    ''' confirmed.
    ''' </summary>
    Sub DeshabilitarBotones()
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
        LinkLabel3.Enabled = False
    End Sub
#End Region

#Region "Acciones de Formulario"

    ''' <summary>
    ''' The number shown is the table maximum plus one (for example 41 gives 42). It is only
    ''' displayed: Insertar does not receive it, but after a successful insert Grabar reloads the
    ''' record by this displayed number.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Textbox4.Text = Funcion.Maximo("CODFORMULA", "PRODUCCIONFORMULAFABRICA") + 1
        Fecha1.Text = Now.ToShortDateString
        Label89.Visible = False
        Label91.Visible = False
        usuario = Funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(UsuCodigo), EmpCodigo)
        Label88.Text = usuario
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        ' The default currency code is looked up from MONEDA1; Val turns an empty or missing tag
        ' into 0, and the number and name are then read by that code.
        TextBox6.Tag = Funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, CStr(EmpCodigo))
        TextBox6.Text = Funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo)
        Label7.Text = Funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo)
        MonedaCotizacion()
        DecimalMoneda()
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Only switches the mode; the fields already shown become the values that ModificarFabrica
    ''' saves.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar esta Fórmula?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If

    End Sub

    ''' <summary>
    ''' Checks run in this order: product, currency, quotation 1, quotation 2, then at least one
    ''' raw-material line. The first failure shows a popup, focuses the field and leaves the form in
    ''' edit mode. Val reads only plain digits, so text such as "abc" counts as 0 and is rejected.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If


        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub

        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub

        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub

        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub

        End If

        If detMateriaPrima.Rows.Count = 0 Then
            Mensaje("La Fórmula número " & Textbox4.Text & " no contiene líneas de Materia Prima", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' Passes the product code text, the date, the yield from TxtMoneda5, a literal 0, the
            ' user, the company, both detail tables, the currency code and the two quotations;
            ' True means the record was stored.
            If sentFormula.Insertar(TextBox2.Text,
                                    Fecha1.FechaCadena,
                                    TxtMoneda5.TxtMonedaBase,
                                     0,
                                  UsuCodigo, EmpCodigo, detMateriaPrima, detProducto, TextBox6.Tag,
                                    TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) = True Then

                Mensaje("Registro grabado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
        Else
            If sentFormula.ModificarFabrica(Textbox4.Text, TextBox2.Text, Fecha1.FechaCadena,
                                    TxtMoneda5.TxtMonedaBase,
                                    0,
                                  UsuCodigo, EmpCodigo, detMateriaPrima, detProducto, TextBox6.Tag,
                                    TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If

        ' After a successful save the form returns to browse mode, and CargarDatos makes the next
        ' navigation refetch the code list so that it includes the new record.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' Read after the save: an update only restores the flag text, while an insert reloads the
        ' new record by its number.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(Textbox4.Text)
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, VerificarDatos (with CargarDatos set) reloads the list and shows
    ''' the record at the current position again.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()

        ' An empty or non-numeric number gives 0, and the method returns without doing anything.
        If Val(Textbox4.Text) = 0 Then
            Exit Sub
        End If
        ' Deletion is refused while any production-order detail row refers to this formula; for
        ' example, formula 42 used in two orders gives a count of 2.
        If Funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONDETALLEFABRICA", "CODFORMULA", Val(Textbox4.Text)) > 0 Then
            Mensaje("Esta Fórmula no se puede eliminar por que forma parte de una Orden de Producción", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar esta Fórmula?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
            If sentFormula.EliminarFabrica(Textbox4.Text, TextBox2.Tag, UsuCodigo, EmpCodigo) Then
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
    ''' Each navigation step calls VerificarDatos first so that dtCodigo is fresh. The
    ''' CurrencyManager keeps Position within range, so Anterior at the first row and Siguiente at
    ''' the last row stay where they are.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens a search over the formula table with description, date (style 103, dd/mm/yyyy) and
    ''' active Yes/No columns. The chosen key comes back in Campo_clave_tablas, and "0" is treated
    ''' as no selection.
    ''' </summary>
    Sub Buscar()
        Buscar_Tabla("PRODUCCIONFORMULAFABRICA PF ", _
                "RTRIM(PF.DESFORMULA)", "PF.CODFORMULA", "PF.CODFORMULA", "Buscar Fórmula", _
                "PF.CODEMPRESA = ", "", _
                "", "CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103)", "Fecha", "(CASE ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "", "", _
                0, "100")
        If Not Campo_clave_tablas = "0" Then
            Textbox4.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Textbox4.Text))
            ' The searched record is shown directly, without moving dtCodigo's position; the flag
            ' makes the next navigation reload the list.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads only when flagged and then clears the flag, so repeated navigation reuses the same
    ''' code list.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentFormula.DsRecorrerCodigofabrica(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds controls to the current row only to copy its values in, then removes the bindings. The
    ''' controls keep the copied values as plain, editable text that is not tied to the tables, and
    ''' both detail grids are then reloaded for the formula.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Adding the binding pushes the current row's CODFORMULA into Text at once, and the next
        ' query reads it; for example, a current row with code 17 loads the header for 17.
        Textbox4.DataBindings.Add(New Binding("Text", dtCodigo, "CODFORMULA"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormula.DsRecorrerDescripcionFabrica(Val(Textbox4.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        ' Read after the ESTADO binding is added, so the link offers the opposite action: an
        ' active formula shows "Desactivar".
        If FlatCheckBox1.Checked = True Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If


        ' Unbinding here leaves the values just copied in; later edits then never write back into
        ' dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        CargarDetalleProductos()
    End Sub

    ''' <summary>
    ''' Does the same as AsignarDataBinds, but takes the code directly (from Buscar or after an
    ''' insert) instead of the dtCodigo position. It also builds the yield caption from the
    ''' product's unit of measure.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormula.DsRecorrerDescripcionFabrica(parametro_busqueda)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))

        ' Gets the product's measurement code and then its description in lower case; for example,
        ' a unit described as "Litros" gives "Rendimiento en litros".
        Label2.Tag = Funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox2.Tag)), CStr(EmpCodigo))
        Label2.Text = "Rendimiento en " & Funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", CStr(Val(Label2.Tag)), EmpCodigo).ToLower

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        If FlatCheckBox1.Checked = True Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        CargarDetalleProductos()
    End Sub

#End Region

End Class
End Namespace
