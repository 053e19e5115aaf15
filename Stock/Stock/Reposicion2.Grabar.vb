' Handles a stock replenishment document ("REP") that moves stock to a branch: painting, editing
' mode, validation, saving, modifying and deleting. Load runs Texto and then Nuevo, and Nuevo
' leaves the form in editing mode. In that mode the caption of cmdGrabar is the shared switch:
' "&Grabar" means insert and "&Grabar Mod." (set by Modificar) means update, and Grabar reads it
' to choose the JalvoTec call. TextBox8 holds the saved record's code, detReposicion holds the
' detail lines, and HabilitarBotones/DeshabilitarBotones switch between browsing and editing. The
' background gradient colours are read from and written to ElriVo.xml in the assembly's folder.
Imports System
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form

#Region "Control de Cambio Color"
    ''' <summary>
    ''' Refresh repaints the form, so OnPaintBackground draws again with the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' The names are kept so that closing the form can write them to the settings file.
        ' Configuraciones turns them back into colours, named ones with Color.FromName and the rest from their hex value.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default solid background. LinearGradientBrush throws for an empty rectangle,
    ''' such as a minimised form, and the Catch swallows that so painting never raises.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGB As Brush
        Try
            LGB = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
            Exit Sub
        Catch
            Exit Sub
        Finally
            ' LGB is still Nothing if the constructor threw, so the check keeps Finally from
            ' failing. Finally also runs after Exit Sub, so the brush is disposed on both paths.
            If Not LGB Is Nothing Then
                LGB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style and repaints so the gradient stretches to the new size; any error
    ''' from MakeDataStyle is ignored so the repaint still happens.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Call MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the assembly and looks for &lt;add&gt; entries under
    ''' configuration/Usuario whose key is the form name plus "Color1" or "Color2". For a form named
    ''' Reposicion2 these are "Reposicion2Color1" and "Reposicion2Color2". Setting a colour raises
    ''' ColorChanged, which also updates Color1/Color2.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

        Dim directorio As String = Assem.Location
        Dim RutaArchivo As String = directorio

        RutaArchivo = System.IO.Path.GetDirectoryName(directorio)

        'Establezco el archivo a tratar
        Dim f As New FileInfo(RutaArchivo & "\ElriVo.xml")
        Dim DOC As New XmlDocument()
        ' With no resolver, DTDs and external entities referenced by the file are not fetched
        ' while loading.
        DOC.XmlResolver = Nothing
        DOC.Load(f.FullName)


        Dim items As XmlNode
        Dim item As XmlNode
        ' The indexers return the first child element with that name; if configuration or Usuario
        ' is absent, items is Nothing and the next line throws.
        items = DOC("configuration")("Usuario")

        Dim itemLista As XmlNodeList = items.ChildNodes
        For Each item In itemLista
            If item.Name = "add" Then
                ' An <add> element without a key attribute makes GetNamedItem return Nothing, and
                ' reading Value then throws.
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(item.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Texto must run first because it creates the DataTables and attaches the key handlers that
    ''' the rest of the form uses.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Texto()
        Call Nuevo()

    End Sub
    ''' <summary>
    ''' Writes Color1 and Color2 back into the matching keys and saves the file. Only existing
    ''' entries are updated, so a key missing from the file is not added. There is no Try here, so a
    ''' missing or locked file raises during closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

        Dim directorio As String = Assem.Location
        Dim RutaArchivo As String = directorio

        RutaArchivo = System.IO.Path.GetDirectoryName(directorio)

        'Establezco el archivo a tratar
        Dim f As New FileInfo(RutaArchivo & "\ElriVo.xml")

        Dim DOC As New XmlDocument()
        DOC.XmlResolver = Nothing
        DOC.Load(f.FullName)

        Dim items As XmlNode
        Dim item As XmlNode
        items = DOC("configuration")("Usuario")

        Dim itemLista As XmlNodeList = items.ChildNodes
        For Each item In itemLista
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    item.Attributes.GetNamedItem("value").Value = Color1
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    item.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is saved over the same file, so every other setting in it is written
        ' back unchanged.
        DOC.Save(f.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to KeyPress by Texto. Esc (character code 27) cancels an edit in progress, detected
    ''' by cmdCancelar being enabled; in browsing mode it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyASCII As Short = Asc(e.KeyChar)

        If KeyASCII = 27 Then 'Esc
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

#Region "Limpiar"
    ''' <summary>
    ''' Clears the header, detail entry fields, totals and the detail table, and resets the
    ''' counters. Bindings are left in place; LimpiarDatabinds removes those. cmdGrabar.Text is
    ''' emptied here, but Grabar is only reachable after Nuevo or Modificar, which set it again.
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


        ' Rows are cleared before the grid loses its style and source, so the grid shows an empty
        ' table even if it is bound again later.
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
        Label12.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha2.ResetText()
        Fecha4.ResetText()

        cmdGrabar.Text = ""

        Estado = 0
        EstadoDetalle = 0
        stockDias = 0
        Existencia = 0
    End Sub

    ''' <summary>
    ''' Removes every binding from the header and total controls. Adding a binding for a property
    ''' that is already bound throws, so this must run before the controls are bound to another
    ''' record.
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
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()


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
        Fecha2.DataBindings.Clear()
        Fecha4.DataBindings.Clear()

        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()



    End Sub

    ''' <summary>
    ''' Clears only the fields used to enter one detail line, keeping the header and the lines
    ''' already in detReposicion. Each Volcar and Borrar pair swaps z-order so that the first
    ''' control of each pair is on top.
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
#End Region

#Region "Textos"
    ''' <summary>
    ''' Creates the empty lookup and data tables, sets the captions (an asterisk marks fields that
    ''' Grabar requires), hides fields the user does not type into, sets the emphasised fonts and
    ''' attaches the Esc and function-key handlers.
    ''' </summary>
    Private Sub Texto()

        Me.dtCodigo = New DataTable("CODIGO")
        Me.dtDescripcion = New DataTable("DESCRIPCION")
        Me.dtDatos = New DataTable("PRODUCTO")


        Me.dtVentas = New DataTable("VENTAS")

        Me.dtTransferencias = New DataTable("TRANSFERENCIAS")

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
        Label22.Text = "Desde Fecha Venta"
        Label23.Text = "Hasta Fecha Venta"

        Label25.Text = "Dias Stock a Mantener"
        Label24.Text = "Dias Stock a Mant"
        Label26.Text = "Dias Venta"


        ' Quantities use the application's configured number of decimals rather than the currency
        ' default.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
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


        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' Browsing mode: navigation, new, delete and search are available, saving and cancelling are
    ''' not, and the detail-line buttons are hidden.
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
    ''' Editing mode: only Grabar and Cancelar stay usable, so the shown record cannot change while
    ''' it is being edited. The detail-line buttons appear.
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
#End Region

#Region "Nuevo"
    ''' <summary>
    ''' Starts a blank document: clears everything, fills the destination with the current branch
    ''' (code in Tag, number and name looked up) and fixes the document type to "REP". It also reads
    ''' the stock days to keep from configuration 1 and sets the sales window to the 60 days before
    ''' today.
    ''' </summary>
    Private Sub Nuevo()

        Call Limpiar()
        Call LimpiarDetalle()

        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)

        Estado = 0

        txtFocus.Text = "agregarNuevoDetalle()"

        Call DeshabilitarBotones()
        ' This caption tells Grabar to insert rather than update.
        cmdGrabar.Text = "&Grabar"

        Fecha1.Text = Now.ToShortDateString

        Label12.Text = UsuDescripcion

        Call MonedaPredeterminada()
        TextBox1.Text = 13
        TextBox3.Text = "REP"
        TextBox10.Text = CStr(funcion.Validar_Tabla("STOCKMANTENER", "VENTASCONFIG", "CODCONFIG", "1", CStr(EmpCodigo)))
        TextBox10.ReadOnly = True
        ' Fecha2 becomes today minus 60 days and Fecha4 today, so TextBox12 normally shows 60, the
        ' number of days in the sales window.
        Dim fechaHasta As Date = CDate(Fecha1.Text)
        fechaHasta = fechaHasta.AddDays(-60)
        Fecha2.Text = fechaHasta

        Fecha4.Text = Fecha1.Text
        Dim DiasStock As Integer = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
        TextBox12.Text = DiasStock
        TextBox1.Focus()

    End Sub
#End Region

#Region "Modificar"
    ''' <summary>
    ''' The confirmation is always shown because user is fixed to True. Style 36 is Yes/No buttons
    ''' (4) plus the question icon (32). On Yes, the form enters editing mode with the caption that
    ''' makes Grabar update.
    ''' </summary>
    Private Sub Modificar()
        Dim user As Boolean

        user = True

        Dim Titulo As String
        Dim Msg As String
        Dim Valor As Long

        If user = True Then

            Titulo = "REPOSICION"

            Msg = "¿Desea modificar este comprobante?"

            Valor = MsgBox(Msg, 36, Titulo)

            If Valor = vbYes Then

                Call DeshabilitarBotones()
                cmdGrabar.Text = "&Grabar Mod."
                TextBox3.Focus()

            End If
        End If
    End Sub
#End Region

#Region "Grabar"
    ''' <summary>
    ''' Checks the required fields in display order. The first failure shows a message, focuses that
    ''' field and stops. When every field passes and there is at least one detail line, the document
    ''' is inserted or updated according to cmdGrabar's caption.
    ''' </summary>
    Private Sub Grabar()

        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal de Origen", WinPopup1)
            TextBox1.Focus()
        Else
            If TextBox2.Text = "" Then
                Mensaje("Ingrese Sucursal Destino", WinPopup1)
                TextBox2.Focus()
            Else
                If TextBox3.Text = "" Then
                    Mensaje("Ingrese un Comprobante", WinPopup1)
                    TextBox3.Focus()
                Else
                    If TextBox4.Text = "" Then
                        Mensaje("Ingrese un Número", WinPopup1)
                        TextBox4.Focus()
                    Else
                        If Fecha1.FechaCadena = "" Then
                            Mensaje("Ingrese una Fecha", WinPopup1)
                            Fecha1.Focus()
                        Else
                            If TextBox5.Text = "" Then
                                Mensaje("Ingrese una Moneda", WinPopup1)
                                TextBox5.Focus()
                            Else
                                If TxtMoneda1.Text = "" Then
                                    Mensaje("Ingrese una Cotizacion", WinPopup1)
                                    TxtMoneda1.Focus()
                                Else

                                    ' Val returns 0 for text that does not start with a number,
                                    ' e.g. "abc", so non-numeric rates are rejected along with
                                    ' zero.
                                    If Val(TxtMoneda1.Text) = 0 Then
                                        Mensaje("La cotizacion no puede ser 0", WinPopup1)
                                        TxtMoneda1.Focus()
                                    Else
                                        ' TxtMoneda2 is hidden by Texto, so this second rate has
                                        ' to be filled by code, not typed, for saving to proceed.
                                        If TxtMoneda2.Text = "" Then
                                            Mensaje("Ingrese una Cotizacion", WinPopup1)
                                            TxtMoneda2.Focus()
                                        Else
                                            If Val(TxtMoneda2.Text) = 0 Then
                                                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                                                TxtMoneda2.Focus()
                                            Else

                                                If detReposicion.Rows.Count = 0 Then
                                                    Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                                                    TextBox6.Focus()
                                                Else

                                                    If cmdGrabar.Text = "&Grabar" Then
                                                        ' Insertar2 returns the new record's code, which is
                                                        ' kept in hidden TextBox8; 0 means nothing was
                                                        ' saved, and the form stays in editing mode.
                                                        TextBox8.Text = JalvoTec.Insertar2(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detReposicion, IpMaquina, TxtMoneda6.TxtMonedaBase, TextBox9.Text.Trim, TextBox10.Text)
                                                        If TextBox8.Text = 0 Then
                                                            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                                                            Exit Sub
                                                        End If
                                                        ' The stored number is read back by code. If it
                                                        ' differs from the one typed, the shown number is
                                                        ' replaced and the user is told the actual number.
                                                        TextBox4.Tag = funcion.Descripcion_Tabla("NUMREPOSICION", "REPOSICION", "CODREPOSICION", TextBox8.Text, EmpCodigo)
                                                        If TextBox4.Text <> TextBox4.Tag Then
                                                            TextBox4.Text = CStr(TextBox4.Tag)
                                                            Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                                                        Else
                                                            Mensaje("Registro grabado correctamente", WinPopup1)
                                                        End If
                                                    Else
                                                        ' The update is keyed by the code in TextBox8 from
                                                        ' the record being shown. On failure the form stays
                                                        ' in editing mode so the user can retry.
                                                        If JalvoTec.Modificar(CLng(TextBox8.Text), TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detReposicion, TextBox9.Text.Trim) = False Then
                                                            Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                                                            Exit Sub
                                                        Else
                                                            Mensaje("Registro modificado correctamente", WinPopup1)
                                                        End If
                                                    End If

                                                    ' Success on either path returns to browsing mode
                                                    ' before the caption is reset and printing starts.
                                                    Call HabilitarBotones()
                                                    cmdNuevo.Focus()
                                                    CargarDatos = True
                                                    ' After an update the caption goes back to insert
                                                    ' mode; after an insert the form is bound to the
                                                    ' newly created record by its code, so the printed
                                                    ' document shows the saved data.
                                                    If cmdGrabar.Text = "&Grabar Mod." Then
                                                        cmdGrabar.Text = "&Grabar"
                                                    Else
                                                        Call AsignarDataBindsBuscar(CLng(TextBox8.Text))
                                                    End If
                                                    ImprimirComprobante()
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Cancelar"
    ''' <summary>
    ''' After the user confirms, clears the form, returns to browsing mode and calls VerificarDatos
    ''' with CargarDatos set.
    ''' </summary>
    Private Sub Cancelar()
        Dim user As Boolean

        user = True

        Dim Titulo As String
        Dim Msg As String
        Dim Valor As Long

        If user = True Then

            Titulo = "REPOSICION"

            Msg = "¿Desea cancelar la operación?"

            Valor = MsgBox(Msg, 36, Titulo)

            If Valor = vbYes Then
                Mensaje("Operación Cancelada", WinPopup1)
                Limpiar()
                Call HabilitarBotones()
                CargarDatos = True
                VerificarDatos()
                cmdNuevo.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Does nothing when no saved record is shown (TextBox8 empty or 0). It also refuses when an
    ''' accounting entry references the record: for code 57 the query checks MOVIASIENTOMOVI WHERE
    ''' CODREPOSICION = 57.
    ''' </summary>
    Private Sub Eliminar()
        Dim Titulo As String
        Dim Msg As String
        Dim Valor As Long

        If Val(TextBox8.Text) = 0 Then
            Exit Sub
        End If

        ' CLng(Val(...)) turns the text into a number, so only a number is concatenated into the
        ' condition.
        If funcion.Maximo("CODREPOSICION", "MOVIASIENTOMOVI WHERE CODREPOSICION = " & CLng(Val(TextBox8.Text.Trim)) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", WinPopup1)
            cmdNuevo.Focus()
            Exit Sub
        End If

        Titulo = "REPOSICION"

        Msg = "¿Desea eliminar este comprobante?"

        Valor = MsgBox(Msg, 36, Titulo)


        If Valor = vbYes Then

            ' On success the header and the detail entry fields are cleared and VerificarDatos
            ' runs with CargarDatos set; on failure the record stays on screen.
            If JalvoTec.Eliminar(TextBox8.Text, detReposicion, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                CargarDatos = True
                Limpiar()
                Call LimpiarDetalle()
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        ' Reached after a confirmed or declined deletion, so focus always returns to the New
        ' button once the two early checks pass.
        cmdNuevo.Focus()
    End Sub
#End Region

End Class
End Namespace
