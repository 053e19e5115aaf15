' Runs a stock-replenishment voucher form with a gradient background and a record workflow of new,
' modify, save, cancel, delete, search and navigate. The two gradient colours are read from and
' written back to ElriVo.xml, beside the running assembly, under keys made from the form's Name.
' HabilitarBotones and DeshabilitarBotones switch the form between browsing and editing, and Salir
' uses that state to decide what Escape does. Grabar validates the header and the detReposicion
' rows, then chooses JalvoTec.Insertar or JalvoTec.Modificar from the cmdGrabar caption. Save,
' cancel, delete and search set CargarDatos so that VerificarDatos reloads dtCodigo from
' JalvoTec.DsRecorrerCodigo before the next navigation.
Imports System.Xml
Imports System.IO
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Drawing2D

Imports Stock.JalvoTec
Imports Stock.SentEmpresa
Imports Stock.SentSucursal
Imports Stock.SentModulos
Imports Stock.WinPopup




Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form
 
#Region " Metodos Generador "

    ''' <summary>
    ''' The new colours reach ElriVo.xml only when _Closing runs, so a change made here is kept
    ''' between sessions only if the form closes through that event.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'when either the TopLeftColor or BottomRightColor changes we want to do everything we can to make sure this Form will update it's display
        'so we call the .Refresh method of the form. This kicks off the _Paint event which repaints the forms background in the new colors
        Me.Refresh()
        ' The name is saved because Configuraciones reads it back by name, or as ARGB hex when the colour has no name.
        Color1 = TopLeftColor.Color.Name.ToString() ' Variable global para guardar los colores
        Color2 = BottomRightColor.Color.Name.ToString()


    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area.
    ''' LinearGradientBrush can throw for an empty rectangle, for example when the window is
    ''' minimised, so errors are swallowed and the background is simply left unpainted. The Finally
    ''' block disposes the brush whether or not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim GradientBrush As Brush = Nothing
        Try
            GradientBrush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If GradientBrush IsNot Nothing Then GradientBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient brush is sized from ClientRectangle, so a full Refresh is needed after a resize
    ''' or the old gradient would be stretched or left partly drawn. Errors from MakeDataStyle are
    ''' ignored so that a resize never stops the user.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
 
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file must exist and contain
    ''' configuration/Usuario, or Load or the loop throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = myAssembly.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)

        Dim infoReader As FileInfo
        ' The path is built by plain concatenation, so the file must be named exactly ElriVo.xml
        ' and sit in the same directory as the executing assembly.
        infoReader = New FileInfo(Directorio & "\ElriVo.xml")

        Dim oXmlDocumento As New System.Xml.XmlDocument
        oXmlDocumento.Load(infoReader.FullName)
        Dim oNodoRaiz, oNodoAdd As XmlNode
        oNodoRaiz = oXmlDocumento.Item("configuration").Item("Usuario")

        ' Only "add" elements are examined, so comments or other nodes inside Usuario are skipped.
        ' An "add" element without a key attribute makes GetNamedItem return Nothing, and the
        ' Value access then throws.
        For Each oNodoAdd In oNodoRaiz
            If oNodoAdd.Name = "add" Then
                ' Keys are the form's Name followed by a suffix. For a form whose Name is
                ' Reposicion, the loop looks for ReposicionColor1 and ReposicionColor2.
                If oNodoAdd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(oNodoAdd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNodoAdd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(oNodoAdd.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next


    End Sub

#End Region
 
    ''' <summary>
    ''' Texto must run first because it creates dtCodigo, which VerificarDatos later clears before
    ''' reloading it, and because it attaches the Escape and key handlers. Nuevo then opens the form
    ''' directly in new-record mode.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: the file is reloaded and only the value attributes of the matching
    ''' existing entries are overwritten before saving. If the file has no entry for this form's
    ''' keys, nothing is added, so the colours are not persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Variables para el manejo del archivo XML
        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = myAssembly.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)

        Dim infoReader As FileInfo
        infoReader = New FileInfo(Directorio & "\ElriVo.xml")

        Dim oXmlDocumento As New System.Xml.XmlDocument
        oXmlDocumento.Load(infoReader.FullName)
        Dim oNodoRaiz, oNodoAdd As XmlNode
        oNodoRaiz = oXmlDocumento.Item("configuration").Item("Usuario")

        For Each oNodoAdd In oNodoRaiz
            If oNodoAdd.Name = "add" Then
                If oNodoAdd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNodoAdd.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNodoAdd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNodoAdd.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        oXmlDocumento.Save(infoReader.FullName)
    End Sub


    ''' <summary>
    ''' Escape has two meanings. While editing, when cmdCancelar is enabled, it asks to cancel the
    ''' edit; while browsing, it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 27 Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every header and detail field and detaches the grid. It also blanks the cmdGrabar
    ''' caption, which Nuevo and Modificar set again, because Grabar decides between insert and
    ''' update from that caption. Estado and EstadoDetalle go back to 0.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox36.Text = ""
        Fecha3.ResetText()

        detReposicion.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label12.Text = "" 'NomUsuario

        TextBox9.Text = ""

        cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
    End Sub
    ''' <summary>
    ''' Removing the bindings lets controls be rebound without error: adding a second binding to the
    ''' same property of a control throws an ArgumentException.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox36.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()


        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Fecha3.DataBindings.Clear()

        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Clears only the detail entry fields and puts Volcar1 and Borrar1 back in front of Volcar2
    ''' and Borrar2. Header fields and the rows already in detReposicion are kept.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox36.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda10.Text = ""
        Fecha3.ResetText()

    End Sub
    ''' <summary>
    ''' The tables are created empty and named. Labels ending in an asterisk mark fields that Grabar
    ''' requires.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New System.Data.DataTable("CODIGO")
        dtDescripcion = New System.Data.DataTable("DESCRIPCION")
        dtDatos = New System.Data.DataTable("PRODUCTO")
        dtVentas = New System.Data.DataTable("VENTAS")
        dtTransferencias = New System.Data.DataTable("TRANSFERENCIAS")

        Label1.Text = "Origen*"
        Label4.Text = "Destino*"
        Label6.Text = "Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion"

        Label17.Text = "Producto*"
        Label15.Text = "Cantidad"
        Label14.Text = "Transferencias"

        Label13.Text = "Existencia"
        Label18.Text = "Total"
        Label16.Text = "Observación"
        Label19.Text = "Vencimiento"
        Label20.Text = "Lote"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' TextBox8 is hidden but carries the record key returned by JalvoTec.Insertar. Grabar
        ' still rejects an empty or zero TxtMoneda2 even though it is hidden, so its value has to
        ' be set by code rather than typed by the user.
        TextBox8.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TextBox9.ReadOnly = False

        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed

        ' The handlers are attached with AddHandler, so calling Texto more than once would run
        ' Salir and Opciones once per attachment. In this file Texto is called only from _Load.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search and delete are enabled, and save and cancel are disabled.
    ''' Because cmdCancelar is disabled, Escape in Salir closes the form instead of cancelling.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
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
    ''' <summary>
    ''' Edit mode: everything that would move away from the current record is disabled, and only
    ''' save and cancel remain, together with the Volcar and Borrar buttons.
    ''' </summary>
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
    ''' The destination branch defaults to the current SucCodigo, with the code in Tag, the number
    ''' in Text and the description in Label3. Only TextBox2 gets a Tag here, yet Grabar sends the
    ''' Tags of TextBox1 and TextBox3 as well while checking only their Text.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Estado = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Now.ToShortDateString
        Label12.Text = UsuDescripcion
        MonedaPredeterminada()
        TextBox1.Text = 13
        TextBox3.Text = "REP"
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The record key already in TextBox8 is kept, and Grabar passes it to JalvoTec.Modificar to
    ''' identify the voucher being changed.
    ''' </summary>
    Private Sub Modificar()
        Dim Result As Integer
        Result = MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION")
        If Result = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            ' This caption selects JalvoTec.Modificar in Grabar.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first missing field shows a message, receives focus and stops
    ''' the save. No data is sent until every check passes.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal de Origen", WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Destino", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        Else
            ' Val reads only a leading number, so "0.00" and non-numeric text such as "abc" both
            ' give 0 and are rejected.
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If

        ' A voucher needs at least one detail row before it can be saved.
        If detReposicion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new record key, which is stored in TextBox8. A result of 0 is
            ' treated as a failed insert.
            TextBox8.Text = JalvoTec.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, _
                                                    TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                                    EmpCodigo, UsuCodigo, detReposicion, IpMaquina, TxtMoneda6.TxtMonedaBase, _
                                                    TextBox9.Text.Trim)
            If TextBox8.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                ' The stored number is read back by key. If it differs from what was typed, for
                ' example 15 typed but 16 saved, the field is corrected and the user is told which
                ' number was used.
                TextBox4.Tag = funcion.Descripcion_Tabla("NUMREPOSICION", "REPOSICION", "CODREPOSICION", TextBox8.Text, EmpCodigo)
                If TextBox4.Text <> TextBox4.Tag Then
                    TextBox4.Text = CStr(TextBox4.Tag)
                    Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            End If
        Else
            If Not JalvoTec.Modificar(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, _
                                            TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, _
                                            Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detReposicion, _
                                            TextBox9.Text.Trim) Then

                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If

        ' After either branch succeeds, the form returns to browse mode, and CargarDatos makes the
        ' next navigation reload the list so the saved record is included.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' After an update the caption is restored for the next new record. After an insert the
        ' form is rebound to the new key so the saved voucher is shown before printing.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox8.Text)
        End If
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' On confirmation the edit is discarded and VerificarDatos reloads the list and rebinds the
    ''' controls to a stored record.
    ''' </summary>
    Private Sub Cancelar()
        Dim Result As Integer
        Result = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION")
        If Result = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub Eliminar()
        Dim Result, CodComprobanteNumero As Long

        ' A zero or non-numeric TextBox8 means no saved record is loaded, so there is nothing to
        ' delete.
        If Val(TextBox8.Text) = 0 Then Exit Sub

        ' The key is converted with CLng(Val(...)), so only a whole number is placed into the SQL
        ' fragment. A result above 0 means MOVIASIENTOMOVI already holds a row for this voucher,
        ' and deletion is refused.
        CodComprobanteNumero = funcion.Maximo("CODREPOSICION", "MOVIASIENTOMOVI WHERE CODREPOSICION = " & CStr(CLng(Val(TextBox8.Text.Trim))) & " ")
        If CodComprobanteNumero > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", WinPopup1)
        Else
            Result = MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION")
            If Result = MsgBoxResult.Yes Then

                If JalvoTec.Eliminar(TextBox8.Text, detReposicion, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, _
                                           TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, _
                                           TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) = True Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    CargarDatos = True
                    Limpiar()
                    LimpiarDetalle()
                    VerificarDatos()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
        End If
 
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads dtCodigo if flagged and then moves the
    ''' position. The BindingContext is looked up after VerificarDatos because a reload replaces
    ''' dtCodigo with a new table, whose position starts at 0.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager clamps Position to the valid range, so Siguiente on the last row and
        ' Anterior on the first row leave the position unchanged.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' The lookup lists vouchers of this company with the branch description, type plus number, and
    ''' the date in dd/mm/yyyy form (style 103). A Campo_clave_tablas value of 0 means no row was
    ''' chosen.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("REPOSICION T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON T.SUCURSALDESTINO = S.CODSUCURSAL", "RTRIM(S.DESSUCURSAL)", "CODREPOSICION", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMREPOSICION)", "Buscar REPOSICION", "T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHAREPOSICION,103)", "Fecha", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub
 
    ''' <summary>
    ''' Reloads only when CargarDatos is set and then clears the flag, so repeated navigation does
    ''' not query again until another operation sets it.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = JalvoTec.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
