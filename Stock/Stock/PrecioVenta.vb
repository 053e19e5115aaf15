' Windows Forms screen that keeps sale prices per product, each keyed by branch, client type,
' currency and priority, and copies one product's price list to related products of chosen sizes.
' On load it styles the controls, reads the window state and gradient colours from ElriVo.xml,
' looks up the default tax rate and currency, and binds the product list ds; the navigation
' buttons move the binding position of ds, and AsignarDataBinds refills the header and the price
' grid for the product at that position. CargarGrilla fills dtprecio, the table behind dGdetalle,
' overwriting each row's price with a taxed and converted value and keeping the unconverted taxed
' value in preciobase, which row clicks and cmdgenerar read back. Prices are saved through
' GrabarPrecio or GrabarPrecioGenerado, which modify an existing price or insert a new one. The
' window state and colours are written back to ElriVo.xml when the form closes.
Imports System.Xml
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports stock.Principal
Imports stock.MdBuscador

Namespace stock
Partial Public Class PrecioVenta
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    Dim sentVentas As New SentVentas.Ventas
    Dim sentiva As New SentIva.Iva
    Dim sentTalle As New sentTalle.frmTalle
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call re-queries ds and rebinds. It starts True so the
    ''' call during Load fills ds, and Cancelar and Eliminar set it back to True to force a fresh
    ''' list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Product list the navigation buttons move through with BindingContext(ds, "Table"). Only its
    ''' CODPRODUCTO column is read here; everything else about the product comes from DsMover.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row of the product on screen (barcode, description, OFERTA, original code,
    ''' COHEFICIENTE). It is replaced on every AsignarDataBinds or AsignarDataBindsBuscar call.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Per-row product data fetched in CargarGrilla when tax is included, read only for its
    ''' PORCENTAJEIVA column through TxtMoneda19.
    ''' </summary>
    Dim dsdatos As New DataSet
    ''' <summary>
    ''' Names of the two gradient colours. They are set only in ColorChanged and written into
    ''' ElriVo.xml by the Closing handler.
    ''' </summary>
    Dim color1, color2 As String
    Dim da As SqlClient.SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    ''' <summary>
    ''' Table bound to dGdetalle by the last CargarGrilla that loaded rows, with the extra
    ''' preciobase column. It is Nothing until such a load has happened, and the grid click and
    ''' cmdgenerar both read it.
    ''' </summary>
    Dim dtprecio As DataTable
    ''' <summary>
    ''' decimales is the DECIMALES value of the default currency. candecimales is the number of
    ''' decimals CargarGrilla rounds non-"DL" rows to: 0 when decimales is 0, otherwise
    ''' Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Dim decimales, candecimales As Integer
    ''' <summary>
    ''' Key of the default currency, copied from TextBox6.Tag in MonedaPredeterminada and used as
    ''' the currency of offer prices in TxtMoneda3_Validated.
    ''' </summary>
    Dim codmoneda As Long
    ''' <summary>
    ''' Offer flag, 1 or 0, set from CheckBox1 in CheckedChanged and passed to every Insertar and
    ''' Modificar call, so it must be current before a save.
    ''' </summary>
    Dim enoferta As Byte = 0
    ''' <summary>
    ''' Reader for the size list, opened in CargarTalles and closed there in Finally.
    ''' </summary>
    Dim drTalles As SqlClient.SqlDataReader
    ''' <summary>
    ''' Coefficient sent with every save. Binding a product sets it from COHEFICIENTE, but
    ''' CargarGrilla then overwrites it row by row, so after a grid load with three rows it holds
    ''' the third row's value.
    ''' </summary>
    Dim Cohef As Decimal

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region

#Region " Propiedades "


#End Region

#Region " Métodos "

#Region "Configuraciones"
    ''' <summary>
    ''' Applies the user settings stored beside the executable: the "Precios" entry maximizes the
    ''' window when its value is "1" and leaves it normal for any other value, and "PreciosColor1"
    ''' and "PreciosColor2" set the gradient colours through Color.FromName.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim exepath As String = assem.Location
        Dim appConfigFilePath As String = exepath
        appConfigFilePath = IO.Path.GetDirectoryName(exepath)
        Dim fichero As New FileInfo(appConfigFilePath & "\ElriVo.xml")
        Dim elXml As New XmlDocument
        elXml.Load(fichero.FullName)
        ' Needs ElriVo.xml next to the executable with a configuration/Usuario element, otherwise
        ' Load or the lookup throws. Only "add" entries with the keys below are read.
        For Each hijo As XmlNode In elXml("configuration")("Usuario")
            If hijo.Name = "add" Then
                ' Keys are compared exactly and case-sensitively. An add element without a key or
                ' value attribute makes GetNamedItem return Nothing, and reading .Value from it
                ' throws.
                If hijo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
#End Region

#Region "Asignar Eventos"
    ''' <summary>
    ''' Walks only the direct children of elControl, not controls nested in containers, hooking
    ''' Salir to each KeyPress and choosing font size and colour by the runtime type name. Load
    ''' calls it once with the form itself, so controls inside a GroupBox are neither styled nor
    ''' hooked.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim objFuncion As New Funcion.Funcion
        'Font General
        Dim tamanoFuente1 As Single = CDbl(TAMANO1) + 0.25
        ' Each size is the configured TAMANO value plus 0.25 points; a TAMANO2 of 8 gives 8.25.
        Dim tamanoFuente2 As Single = CDbl(TAMANO2) + 0.25
        Dim tamanoFuente3 As Single = CDbl(TAMANO3) + 0.25
        Dim tamanoFuente4 As Single = CDbl(TAMANO4) + 0.25
        For Each ctr As Control In elControl.Controls
            AddHandler ctr.KeyPress, AddressOf Salir
            ' Matching is on GetType.Name, so a control whose class has a different name, even a
            ' subclass of TextBox, gets no styling. Input-type controls take size 1 and colour
            ' CONCOLOR1.
            If ctr.GetType.Name = "TextBox" Or ctr.GetType.Name = "RadioButton" Or ctr.GetType.Name = "TxtConta" Or ctr.GetType.Name = "ComboBox" Or ctr.GetType.Name = "TxtMoneda" Or ctr.GetType.Name = "DataGrid" Then
                ctr.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The stored colour value is split into red, green and blue by the Funcion helpers
                ' and rebuilt with Color.FromArgb; the same pattern is used for each colour group
                ' below.
                ctr.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            ' Labels and group boxes use size 2 and CONCOLOR2.
            If ctr.GetType.Name = "Label" Or ctr.GetType.Name = "GroupBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes reuse size 1 but take their own colour, CONCOLOR4.
            If ctr.GetType.Name = "CheckBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If

            ' Buttons use size 3 and CONCOLOR3.
            If (ctr.GetType.Name = "Button") Then
                ctr.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

#End Region

#Region "ColorChanged"
    ''' <summary>
    ''' Handles both colour pickers: repaints so the new gradient shows and stores both colour names
    ''' for the Closing handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
#End Region

#Region "OnPaintBackground"
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the client rectangle. Any exception while building or drawing the
    ''' brush is swallowed, so a failed paint leaves the background unpainted instead of raising;
    ''' the brush is disposed in Finally either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As Brush = Nothing
        Try
            brocha = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch
        Finally
            If Not brocha Is Nothing Then brocha.Dispose()
        End Try
    End Sub
#End Region

#Region "Salir"
    ''' <summary>
    ''' Hooked to the KeyPress of every top-level control by AsignarEventos. Character code 27
    ''' (Escape) closes the form, which also runs the Closing handler that rewrites ElriVo.xml.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then Me.Close()
    End Sub
#End Region

#Region "Habilitar Botones"
    ''' <summary>
    ''' Browse mode: new, delete, search and all four navigation buttons on, Cancel off.
    ''' DeshabilitarBotones sets each of these to the opposite value for entry mode.
    ''' </summary>
    Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub
#End Region

#Region "Deshabilitar Botones"
    Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub
#End Region

#Region "Limpiar"
    ''' <summary>
    ''' Empties the header, entry and hidden work fields and hides the offer price. Unchecking
    ''' CheckBox1 raises CheckedChanged when it was checked; the box is normally not focused at that
    ''' moment, so no product update is written. TxtMoneda1 goes back to the company-wide number of
    ''' decimals.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox8.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Label2.Text = ""
        Me.Label10.Text = ""
        Me.Label12.Text = ""
        Me.Label13.Text = ""
        Me.Label14.Text = ""
        Me.TextBox7.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda24.Text = ""
        Me.TxtMoneda22.Text = ""
        Me.TxtMoneda19.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox12.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda3.Visible = False
        Me.Label15.Visible = False
        Me.CheckBox1.Checked = False
        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
    End Sub
#End Region

#Region "Texto"
    ''' <summary>
    ''' Sets captions, access keys and tool tips, then the starting visibility: entry fields and
    ''' their description labels are shown, while TxtMoneda2, 15, 19, 22, 24 and TextBox6, 10, 12
    ''' stay hidden because they only carry rates and codes between methods.
    ''' </summary>
    Sub texto()
        Me.Label1.Text = "Código de Producto"
        Me.Label2.Text = ""
        Me.Label3.Text = "Sucursal"
        Me.Label4.Text = "Tipo de Cliente"
        Me.Label5.Text = "Moneda"
        Me.Label6.Text = "Prioridad"
        Me.Label7.Text = "Precio de Venta"
        Me.CheckBox1.Text = "En Oferta"
        Me.Label15.Text = "Precio Oferta"
        Me.Label16.Text = "Código Original"

        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdbuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        Me.Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool.SetToolTip(Me.cmdbuscar, "Busca registros")

        Me.Label10.Text = ""
        Me.Label12.Text = ""
        Me.Label13.Text = ""
        Me.Label14.Text = ""

        Me.Label3.Visible = True
        Me.Label4.Visible = True
        Me.Label5.Visible = True
        Me.Label6.Visible = True
        Me.Label7.Visible = True

        Me.Label10.Visible = True
        Me.Label12.Visible = True
        Me.Label13.Visible = True
        Me.Label14.Visible = True

        Me.TextBox5.Visible = True
        Me.TextBox3.Visible = True
        Me.TextBox4.Visible = True
        Me.TextBox2.Visible = True
        Me.TxtMoneda1.Visible = True

        Me.TxtMoneda2.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda24.Visible = False
        Me.TxtMoneda22.Visible = False
        Me.TxtMoneda19.Visible = False
        Me.TextBox6.Visible = False
        Me.TextBox10.Visible = False
        Me.TextBox12.Visible = False

        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
    End Sub
#End Region

#Region "Mensajes"
    ''' <summary>
    ''' Shows a self-hiding popup. The text "0" is treated as no message and nothing is shown.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
#End Region


#End Region

#Region "Controles"

    ''' <summary>
    ''' Controls are styled and cleared before texto sets captions and visibility, and
    ''' Configuraciones runs after that so the saved window state wins. The default tax and currency
    ''' are loaded before VerificarDatos binds the first product, and the size list is filled last.
    ''' </summary>
    Private Sub PrecioVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        IvaPredeterminado()
        MonedaPredeterminada()
        VerificarDatos()
        CargarTalles()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Adds one unchecked item per size: the size number padded with spaces to five characters,
    ''' then the description in parentheses, so "38" and "Medium" give "38   (Medium)". cmdgenerar
    ''' reads that leading five-character field back as the size number, so both places must keep
    ''' the same layout. Errors from the query or the reader are swallowed, which can leave the list
    ''' partly or fully empty.
    ''' </summary>
    Sub CargarTalles()
        Try
            drTalles = sentTalle.CargarTalles(Principal.EmpCodigo)
            Dim s As String
            Try
                While drTalles.Read()
                    s = Funcion.Cadenas.AllTrim(drTalles.Item("numtalle")) & Funcion.Cadenas.Replicate(" ", 5 - Len(Funcion.Cadenas.AllTrim(drTalles.Item("numtalle"))))
                    s = s & "(" & Funcion.Cadenas.AllTrim(drTalles.Item("destalle")) & ")"
                    Me.CheckedListBox1.Items.Add(s, False)
                End While
            Catch
            Finally
                drTalles.Close()
            End Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Finds the default IVA row through Predeterminado, ordered on PRIORIDAD, then its percentage
    ''' through DsRecorrerDescripcion2, and leaves the rate in TxtMoneda22 as plain text.
    ''' CargarGrilla reads that rate when tax is excluded.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim dsiva As New DataSet
            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()

            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val reads the code that the binding just put into TextBox12; an empty text gives 0.
            dsiva = sentiva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)
            ' Binding and then clearing copies the current row's PORCENTAJEIVA into Text once and
            ' detaches it, so later edits are not pushed back into dsiva.
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsiva, "Table.PORCENTAJEIVA"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' Finally also runs after a SqlException, so a missing rate still produces the
            ' warning. Other exceptions are not caught here.
            If TxtMoneda22.Text = "" Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the default currency into TextBox6, with its key in Tag and its number in Text.
    ''' codmoneda copies the key, MonedaCotizacion fetches today's rate for it, and its DECIMALES
    ''' value decides candecimales. Any exception is swallowed, and an empty TextBox6 afterwards
    ''' shows a warning.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Me.codmoneda = Me.TextBox6.Tag
            MonedaCotizacion()
            Me.decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, Principal.EmpCodigo)
            ' A currency whose DECIMALES is 0 makes CargarGrilla round to whole numbers. Any other
            ' value uses the company setting.
            If Me.decimales = 0 Then
                candecimales = 0
            Else
                candecimales = Principal.CANDECIMALESIMPORTE
            End If
        Catch
        Finally
            If Me.TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the default currency's Cotizacion1Venta rate for the current date and time into
    ''' TxtMoneda2. CargarGrilla divides by this rate when converting rows.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox6.Tag, Now())
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
    End Sub

    ''' <summary>
    ''' Re-queries only while CargarDatos is True and then resets it, so repeated navigation clicks
    ''' reuse the same ds and keep its binding position instead of reloading the list on each click.
    ''' </summary>
    Public Sub VerificarDatos()
        If Me.CargarDatos = True Then
            Me.ds.Clear()
            Me.ds = Me.sentPrecioVenta.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(Me.ds)
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Rewrites only keys that already exist in ElriVo.xml. Missing keys are not added, and the
    ''' file is saved on every close.
    ''' </summary>
    Private Sub PrecioVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim exepath As String = assem.Location
        Dim appConfigFilePath As String = exepath
        appConfigFilePath = IO.Path.GetDirectoryName(exepath)
        Dim fichero As New FileInfo(appConfigFilePath & "\ElriVo.xml")
        Dim elXml As New XmlDocument
        elXml.Load(fichero.FullName)
        ' Same lookup as Configuraciones, so a missing file or missing configuration/Usuario node
        ' throws while the form is closing.
        For Each hijo As XmlNode In elXml("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If hijo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    hijo.Attributes.GetNamedItem("value").Value = color1
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    hijo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' The whole document is saved back, so entries with other keys are written unchanged.
        elXml.Save(fichero.FullName)
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so every resize needs a full
    ''' repaint.
    ''' </summary>
    Private Sub PrecioVenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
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

    ''' <summary>
    ''' The search button goes through BuscarProductos, not Buscar.
    ''' </summary>
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        BuscarProductos()
    End Sub
#End Region

#Region "Nuevo"
    ''' <summary>
    ''' Enters entry mode: buttons switch, fields clear and the grid hides so the user starts by
    ''' typing a barcode in TextBox1. CargarGrilla loads nothing here because Limpiar has just
    ''' emptied TextBox1.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Me.DeshabilitarBotones()
            Me.Limpiar()
            Me.CargarGrilla()
            Me.dGdetalle.Visible = False
            Me.TextBox1.Focus()
        Catch ex As Exception
            Me.Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub
#End Region

#Region "Cancelar"
    ''' <summary>
    ''' Back to browse mode. Setting CargarDatos makes VerificarDatos re-query ds, and because ds
    ''' becomes a new object its binding starts at the first product, which is then shown.
    ''' </summary>
    Public Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        Me.Limpiar()
        VerificarDatos()
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Does nothing while no barcode is shown. After a Yes in frmMensaje it deletes the whole price
    ''' list of the product in TextBox1.Tag with EliminarTodo, then reloads the product list and
    ''' shows the product at its first position.
    ''' </summary>
    Public Sub Eliminar()
        If Me.TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Esta seguro de eliminar Lista de Precios del Producto " & Me.Label2.Text & "?"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Me.sentPrecioVenta.EliminarTodo(Me.TextBox1.Tag, Principal.EmpCodigo) Then
                Me.Limpiar()
                Me.CargarDatos = True
                Me.VerificarDatos()
                Mensaje("Registro Eliminado")
                CargarGrilla()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub
#End Region

#Region "Primero"
    ''' <summary>
    ''' Moves the binding of ds to the first row and shows that product.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(Me.ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region "Anterior"
    ''' <summary>
    ''' The CurrencyManager behind BindingContext clamps the position, so at row 0 the value -1
    ''' becomes 0 and Anterior simply shows the first product again.
    ''' </summary>
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(Me.ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region "Siguiente"
    ''' <summary>
    ''' At the last row the increment is clamped to Count - 1, so Siguiente keeps showing the last
    ''' product.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region "Ultimo"
    ''' <summary>
    ''' Count - 1 is the last row; with an empty list the position stays -1.
    ''' </summary>
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(Me.ds, "Table").Position = Me.BindingContext(Me.ds, "Table").Count - 1
        AsignarDataBinds(Me.ds)
    End Sub
#End Region

#Region "Buscar"
    ''' <summary>
    ''' Opens BuscarCodigo over active products joined to rubro, colour and size, listing
    ''' description, rubro, colour and size joined by " - ". The where text ends at "P.CODEMPRESA =
    ''' " and is passed on unchanged through sentencia_where.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA", "RTRIM(P.DESPRODUCTO) + ' - ' + RTRIM(R.DESRUBRO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')", "CODPRODUCTO", "CODIGOBARRA", "P.PRODUCTOACTIVO = 1  AND P.CODEMPRESA = ", 1)
        ' Buscar_Tabla resets Campo_clave_tablas to 0 before showing the form, so it is still 0
        ' when the user cancels and nothing is rebound.
        If Campo_clave_tablas <> "0" Then
            Me.TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Me.TextBox1.Tag))
        End If
    End Sub
#End Region

#Region "AsignarDataBinds"
    ''' <summary>
    ''' Shows the product at ds's current position. The Tag binding on TextBox1 reads CODPRODUCTO
    ''' from ds, DsMover is fetched for that key, and the other fields take their values from
    ''' DsMover. All these bindings are removed again at the end, so they act as a one-time copy and
    ''' later typing is not written into either dataset. Cohef and the offer display come from the
    ''' copied values, then CargarGrilla refreshes the price grid.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
        ' The old DsMover is disposed and emptied before DsRecorrerDescripcion supplies the new
        ' one for the key now in TextBox1.Tag.
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = Me.sentPrecioVenta.DsRecorrerDescripcion(Me.TextBox1.Tag, Principal.EmpCodigo)
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.Codigobarra"))
        Me.Label2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.Desproducto"))
        Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.DsMover, "Table.OFERTA"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.codigooriginal"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.COHEFICIENTE"))
        'verificamos si es oferta para mostrar el precio en oferta
        Me.Cohef = Me.TextBox8.Text
        ' Tag holds the OFERTA value: 0 hides the offer price, any other value shows it. Setting
        ' Checked raises CheckedChanged; checking shows the offer prompt and moves focus to
        ' TxtMoneda3, and unchecking writes to the product only if the box has focus.
        If Me.CheckBox1.Tag = 0 Then
            Me.CheckBox1.Checked = False
            Me.TxtMoneda3.Visible = False
            Me.Label15.Visible = False
        Else
            Me.CheckBox1.Checked = True
            Me.TxtMoneda3.Visible = True
            Me.Label15.Visible = True
        End If
        ' Removing the bindings keeps the values just shown on screen but detaches them from ds
        ' and DsMover.
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        CargarGrilla()
    End Sub
#End Region

#Region "AsignarDataBindsBuscar"
    ''' <summary>
    ''' Same as AsignarDataBinds, except that the product key comes from the search result instead
    ''' of ds's position, and TextBox1.Tag is rebound from DsMover's CODPRODUCTO. ds and its
    ''' position are left as they were, so the next navigation click goes back to the list.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = Me.sentPrecioVenta.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.CODIGOBARRA"))
        Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.DsMover, "Table.CODPRODUCTO"))
        Me.Label2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.DESPRODUCTO"))
        Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.DsMover, "Table.OFERTA"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.codigooriginal"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.COHEFICIENTE"))
        'verificamos si es oferta para mostrar el precio en oferta
        Me.Cohef = Me.TextBox8.Text
        If Me.CheckBox1.Tag = 0 Then
            Me.CheckBox1.Checked = False
            Me.TxtMoneda3.Visible = False
            Me.Label15.Visible = False
        Else
            Me.CheckBox1.Checked = True
            Me.TxtMoneda3.Visible = True
            Me.Label15.Visible = True
        End If
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        CargarGrilla()
    End Sub
#End Region

#Region "TextBox"

#Region "Producto"
    ''' <summary>
    ''' Key filter for the barcode field. Characters missing from StringCadena are swallowed, Enter
    ''' moves to TextBox2, and '*' (code 42) opens a search over PRODUCTOS that on a pick fills the
    ''' key into Tag, the barcode into Text and the description into Label2. The '*' itself is never
    ''' typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena, and 0 compares equal to
        ' False, so an unlisted key becomes 0 and is marked handled. Enter and '*' therefore reach
        ' the checks below only if StringCadena contains them.
        If InStr(StringCadena, Chr(tecla)) = False Then tecla = 0
        If tecla = 13 Then TextBox2.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
#End Region

#Region "TextBox2"
    ''' <summary>
    ''' Same filter for the branch code: Enter moves to TextBox3 and '*' searches SUCURSAL, filling
    ''' key, number and Label10.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = False Then tecla = 0
        If tecla = 13 Then TextBox3.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
        Return
    End Sub
#End Region

#Region "TextBox3"
    ''' <summary>
    ''' Same filter for the client type: Enter moves to TextBox4 and '*' searches TIPOCLIENTE,
    ''' filling key, number and Label12.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = False Then tecla = 0
        If tecla = 13 Then TextBox4.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label12.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
        Return
    End Sub
#End Region

#Region "TextBox4"
    ''' <summary>
    ''' Same filter for the currency: Enter moves to TextBox5 and '*' searches MONEDA, filling key,
    ''' number and Label13.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = False Then tecla = 0
        If tecla = 13 Then TextBox5.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
        Return
    End Sub
#End Region

#Region "TextBox5"
    ''' <summary>
    ''' Same filter for the priority: Enter moves to TxtMoneda1 and '*' searches PRECIOPRIORIDAD,
    ''' filling key, number and Label14.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = False Then tecla = 0
        If tecla = 13 Then Me.TxtMoneda1.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
        Return
    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' The arrow handlers chain focus TextBox1, 2, 3, 4, 5, TxtMoneda1 and back to TextBox1, each
    ''' field sending Up to the one before and Down to the one after.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 'flecha hacia arriba
                TextBox1.Focus()
            Case 40 'flecha hacia abajo
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 'flecha hacia arriba
                TextBox2.Focus()
            Case 40 'flecha hacia abajo
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38 'flecha hacia arriba
                TextBox3.Focus()
            Case 40 'flecha hacia abajo
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38 'flecha hacia arriba
                TextBox4.Focus()
            Case 40 'flecha hacia abajo
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38 'flecha hacia arriba
                TextBox5.Focus()
            Case 40 'flecha hacia abajo
                TextBox1.Focus()
        End Select
    End Sub
#End Region

#End Region

#Region "NuevoPrecio"
    ''' <summary>
    ''' Resets the single-price entry fields and fills the defaults: branch "1", currency "GS" and
    ''' priority "1", each resolved to its key with Validar_Tabla and its description with
    ''' Descripcion_Tabla. Focus lands on the client type, which has no default. TxtMoneda3 is
    ''' cleared first so an earlier offer price does not carry over.
    ''' </summary>
    Sub NuevoPrecio()
        Me.TxtMoneda3.Text = ""
        TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Label3.Visible = True
        Me.Label4.Visible = True
        Me.Label5.Visible = True
        Me.Label6.Visible = True
        Me.Label7.Visible = True
        Me.Label10.Text = ""
        Me.Label12.Text = ""
        Me.Label13.Text = ""
        Me.Label14.Text = ""
        Me.Label10.Visible = True
        Me.Label12.Visible = True
        Me.Label13.Visible = True
        Me.Label14.Visible = True
        Me.TextBox2.Visible = True
        Me.TextBox3.Visible = True
        Me.TextBox4.Visible = True
        Me.TextBox5.Visible = True
        Me.TxtMoneda1.Visible = True
        Me.TextBox2.Text = "1"
        Me.TextBox2.Tag = Me.sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
        Me.Label10.Text = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, Principal.EmpCodigo)
        Me.TextBox4.Text = "GS"
        Me.TextBox4.Tag = Me.sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox4.Text, Principal.EmpCodigo)
        Me.Label13.Text = Me.sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox4.Text, Principal.EmpCodigo)
        Me.TextBox5.Text = "1"
        Me.TextBox5.Tag = Me.sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", Me.TextBox5.Text, Principal.EmpCodigo)
        Me.Label14.Text = Me.sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", Me.TextBox5.Text, Principal.EmpCodigo)
        TextBox3.Focus()
    End Sub
#End Region

#Region "GrabarPrecio"
    ''' <summary>
    ''' Checks that branch, client type, currency and priority have text, stopping at the first
    ''' empty one with a message and focus there. Only Text is checked; the keys in the Tags, set by
    ''' Validated, the searches or a grid click, are what get saved. A price that already exists for
    ''' the product, branch, client type, currency and priority is modified, otherwise a new one is
    ''' inserted; on success the grid reloads, the entry fields return to their defaults and browse
    ''' mode is restored.
    ''' </summary>
    Sub GrabarPrecio()
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("No se ha cargado un Tipo de Cliente valido")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("No se ha cargado una Moneda valida")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("No se ha cargado una Prioridad valida")
            TextBox5.Focus()
            Exit Sub
        End If
        ' The argument order differs between calls: ExisteDetallePrecio starts with product and
        ' branch, Modificar with company and branch, Insertar with company and product. Keep each
        ' call's own order when editing.
        If sentPrecioVenta.ExisteDetallePrecio(Me.TextBox1.Tag, TextBox2.Tag, Principal.EmpCodigo, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag) = True Then
            If sentPrecioVenta.Modificar(Principal.EmpCodigo, TextBox2.Tag, TextBox1.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, Me.Cohef, Me.enoferta) Then
                Mensaje("Se ha modificado correctamente el Precio")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar Precio")
            End If
            Exit Sub
        End If
        If sentPrecioVenta.Insertar(Principal.EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, Me.Cohef, Me.enoferta) Then
            Mensaje("Se ha guardado correctamente el Precio")
            CargarGrilla()
            NuevoPrecio()
            HabilitarBotones()
        Else
            Mensaje("Ha ocurrido un error al tratar de guardar el Precio")
        End If

    End Sub
#End Region

#Region "GrabarPrecio Generado"
    ''' <summary>
    ''' Variant of GrabarPrecio for cmdgenerar, run once per generated product. An existing price is
    ''' overwritten only after the user confirms in frmMensaje, so the loop can raise one dialog per
    ''' product. Nothing is reloaded or reset afterwards, so the entry fields that cmdgenerar filled
    ''' stay in place for the next product.
    ''' </summary>
    Sub GrabarPrecioGenerado()
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("No se ha cargado un Tipo de Cliente valido")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("No se ha cargado una Moneda valida")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("No se ha cargado una Prioridad valida")
            TextBox5.Focus()
            Exit Sub
        End If
        If sentPrecioVenta.ExisteDetallePrecio(Me.TextBox1.Tag, TextBox2.Tag, Principal.EmpCodigo, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag) = True Then
            Dim f As New frmMensaje
            f.lblMensaje.Text = "El precio del producto '" & Me.TextBox1.Text & "' para '" & Me.Label12.Text.Trim & "' ya existe. Desea modificarlo?"
            f.ShowDialog()
            If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentPrecioVenta.Modificar(Principal.EmpCodigo, TextBox2.Tag, TextBox1.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, Me.Cohef, Me.enoferta) Then
                    Mensaje("Se ha modificado correctamente el Precio")
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar Precio")
                End If
            End If
            f.Dispose()
            Exit Sub
        End If
        If sentPrecioVenta.Insertar(Principal.EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, Me.Cohef, Me.enoferta) Then
            Mensaje("Se ha guardado correctamente el Precio")
        Else
            Mensaje("Ha ocurrido un error al tratar de guardar el Precio")
        End If

    End Sub
#End Region

#Region "Eliminar Precio"
    ''' <summary>
    ''' Asks first, then requires a priority and a product and deletes the single price identified
    ''' by the branch, product, client type, priority and currency keys, in that argument order. On
    ''' success the grid reloads and the entry fields return to their defaults.
    ''' </summary>
    Sub EliminarPrecio()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea eliminar el Precio " & Me.TxtMoneda1.Text & " ?"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If TextBox5.Text = "" Then Mensaje("No ha elegido un Precio a eliminar") : Exit Sub
            If TextBox1.Text = "" Then Mensaje("No ha seleccionado una producto") : Exit Sub

            If Me.sentPrecioVenta.EliminarPrecio(Me.TextBox2.Tag, Me.TextBox1.Tag, Me.TextBox3.Tag, Me.TextBox5.Tag, Me.TextBox4.Tag, Principal.EmpCodigo) Then
                Mensaje("El Precio se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("Ha ocurrido un problema al eliminar el Precio")
            End If
        End If
        f.Dispose()
    End Sub
#End Region

#Region "Grilla"

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    ''' <summary>
    ''' The ...Coti buttons work on the single price in the entry fields, not on the product's whole
    ''' list.
    ''' </summary>
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarPrecio()
    End Sub
#End Region

#Region "Validar"

#Region "TextBox2"
    ''' <summary>
    ''' Runs when focus leaves the branch field with text in it. A key of 0 from Validar_Tabla means
    ''' the number was not found: a message is shown and focus returns. Otherwise Label10 gets the
    ''' description. Empty text is accepted here and left for GrabarPrecio to reject.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            TextBox2.Tag = Me.sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
            If Me.TextBox2.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox2.Focus()
            Else
                Me.Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub

#End Region

#Region "TextBox3"
    ''' <summary>
    ''' Same check for the client type number, filling Label12.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = Me.sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            If Me.TextBox3.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox3.Focus()
            Else
                Me.Label12.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
#End Region

#Region "TextBox4"
    ''' <summary>
    ''' Same check for the currency number. A valid currency also sets TxtMoneda1's decimals through
    ''' DecimalMoneda.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            TextBox4.Tag = Me.sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
            If Me.TextBox4.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox4.Focus()
            Else
                Me.Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
                DecimalMoneda()
            End If
        End If
    End Sub
#End Region

#Region "TextBox5"
    ''' <summary>
    ''' Same check for the priority number, filling Label14.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim <> "" Then
            Me.TextBox5.Tag = Me.sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)
            If Me.TextBox5.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox5.Focus()
            Else
                Me.Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
#End Region

#Region "TextBox Changed"

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub

#End Region

#End Region

#Region "Decimales"
    ''' <summary>
    ''' Looks up DECIMALES by the currency key in TextBox4.Tag and gives TxtMoneda1 0 decimals when
    ''' it is "0", otherwise the company setting. TextBox4.Tag must already hold the key, as it does
    ''' in the Validated handler, the grid click and cmdgenerar.
    ''' </summary>
    Sub DecimalMoneda()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox4.Tag, Principal.EmpCodigo) = "0" Then
            Me.TxtMoneda1.TxtMonedaDecimales = "0"
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
#End Region

#Region "CargarGrilla"
    ''' <summary>
    ''' Reloads all prices of the current product into dGdetalle and rewrites each row for display.
    ''' Each row's tax rate is the product's own PORCENTAJEIVA for that row's client type when
    ''' CALCIVA is 0, otherwise the default rate in TxtMoneda22. The price with tax is then
    ''' converted with the row currency's rate in TxtMoneda24 divided by the default currency's rate
    ''' in TxtMoneda2. Rows whose currency number is "DL" are only rounded to 2 decimals; all others
    ''' are rounded to candecimales.
    ''' </summary>
    Private Sub CargarGrilla()
        Dim precio, pivaproducto, pporcentaje, pprecioconiva, pprecio, preciouss, precioreales As Decimal
        Dim ds As DataSet
        ' The grid only loads while it is visible and a product code is entered. Otherwise
        ' dtprecio keeps whatever it held before.
        If dGdetalle.Visible = True And Me.TextBox1.Text <> "" Then
            ' The style, default tax rate, default currency rate and candecimales are refreshed on
            ' every load, so each is current before any row is computed.
            DGStyle()
            IvaPredeterminado()
            MonedaPredeterminada()
            ds = sentPrecioVenta.CargarPrecio(Me.TextBox1.Tag, 0, Principal.EmpCodigo, 0)
            ' The table is bound to the grid before the loop, so the rewrites below show up in the
            ' grid directly.
            dGdetalle.DataSource = ds.Tables("Table")
            Me.dtprecio = ds.Tables("Table")
            ' The column is added only when absent and takes precioventa's data type, so the
            ' unconverted price keeps the same type.
            If Not Me.dtprecio.Columns.Contains("preciobase") Then Me.dtprecio.Columns.Add("preciobase", Me.dtprecio.Columns("precioventa").DataType)
            Dim i As Integer
            Dim m As String
            ' The loop runs from 1 to Count and uses i - 1 as the row index; an empty table skips
            ' it.
            For i = 1 To Me.dtprecio.Rows.Count
                CotizacionMonedaProducto()
                ' Loads the rate of this row's currency into TxtMoneda24 for the conversion below.
                CotizacionMonedaPrecio(Me.dtprecio.Rows(i - 1).Item("codmoneda"))
                ' Each row overwrites Cohef, so later saves send the last row's coefficient.
                Me.Cohef = Me.dtprecio.Rows(i - 1).Item("COHEFICIENTE")
                If CALCIVA = 0 Then ' si impuesto incluido
                    Dim codproducto As Long = Me.dtprecio.Rows(i - 1).Item("codproducto")
                    Dim codtipocliente As Long = Me.dtprecio.Rows(i - 1).Item("codtipocliente")
                    dsdatos.Dispose()
                    dsdatos.Clear()
                    ' The rate is looked up per row with the logged-in branch, the row's client
                    ' type and the default currency key, so it can differ between rows of the same
                    ' product.
                    Me.dsdatos = sentVentas.Productos_Datos(codproducto, Principal.EmpCodigo, Principal.SucCodigo, codtipocliente, Me.TextBox6.Tag)
                    Me.TxtMoneda19.DataBindings.Clear()
                    Me.TxtMoneda19.DataBindings.Add(New Binding("Text", Me.dsdatos, "Table.PORCENTAJEIVA"))
                    pporcentaje = CType(Me.TxtMoneda19.Text, Decimal)
                Else 'si impuesto excluido
                    pporcentaje = CType(Me.TxtMoneda22.Text, Decimal)
                End If
                pprecio = Me.dtprecio.Rows(i - 1).Item("precioventa")
                m = Me.dtprecio.Rows(i - 1).Item("NUMMONEDA")
                ' Example: precioventa 100 at 10 percent gives 10 tax and 110 with tax. With a row
                ' rate of 5 and a default rate of 1, a non-"DL" row shows 110 × 5 / 1 = 550,
                ' rounded to candecimales.
                pivaproducto = (pprecio * pporcentaje) / 100
                pprecioconiva = pprecio + pivaproducto
                ' Both rates are read back from the text of the hidden fields and converted to
                ' Decimal implicitly.
                preciouss = Me.TxtMoneda2.Text
                precioreales = Me.TxtMoneda24.Text
                ' For "DL" rows the default rate cancels itself out, so the value is the price
                ' with tax rounded to 2 decimals: 110.456 becomes 110.46.
                If m = "DL" Then
                    pprecio = Math.Round(pprecioconiva * preciouss / preciouss, 2)
                Else
                    pprecio = Math.Round(pprecioconiva * precioreales / preciouss, Me.candecimales)
                End If

                ' The price with tax in the row's own currency is kept in preciobase, and the
                ' computed value overwrites precioventa in the table bound to the grid, so the
                ' grid shows the converted price with tax.
                Me.dtprecio.Rows(i - 1).Item("preciobase") = pprecioconiva
                Me.dtprecio.Rows(i - 1).Item("precioventa") = pprecio
                pprecio = 0
            Next
            ' Stretches the last column so the grid's width is filled.
            CalcularAncho(dGdetalle)
        End If
    End Sub
#End Region

#Region "CargarGrilla"

    ''' <summary>
    ''' Puts the Cotizacion1Venta rate of the given currency for the current date and time into
    ''' TxtMoneda24, binding once and detaching so only the copied text remains.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Now())
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but for the currency key in TextBox10.Tag, with the rate
    ''' going into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox10.Tag, Now())
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
    End Sub
#End Region

#Region "CalcularAncho"

    ''' <summary>
    ''' Widens the last visible column so the row header plus all columns fill the client width. It
    ''' adds RowHeaderWidth to the widths of the first VisibleColumnCount - 1 column styles; if that
    ''' total is below the client width minus 4, the last column gets the remainder. Example: client
    ''' width 600, header 41, columns 60+80+200+60+60 give 501, below 596, so the last column
    ''' becomes 95.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)
        Dim ancho As Integer = 0
        Dim data_v As New DataTable
        data_v = data_grid.DataSource
        ancho = data_grid.VisibleColumnCount
        ' The IIf condition is the constant False, so the scrollbar allowance is always 0.
        Dim ancho_vscrollbar As Integer = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)
        Dim ancho_grid As Integer = data_grid.ClientSize.Width - ancho_vscrollbar - 4
        Dim Col_width As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim j As Integer = 0
        While j < ancho - 1
            Col_width += data_grid.TableStyles("Table").GridColumnStyles(j).Width
            j += 1
        End While
        If Col_width < ancho_grid Then
            data_grid.TableStyles("table").GridColumnStyles(ancho - 1).Width = CType(ancho_grid - Col_width, Integer)
        End If
    End Sub
#End Region

#Region "Grilla"
    ''' <summary>
    ''' Toggles between the grid and the entry view. Hiding the grid shows the entry fields and
    ''' their labels again, and showing the grid reloads the prices.
    ''' </summary>
    Public Sub Grilla()
        If Me.dGdetalle.Visible = True Then
            Me.dGdetalle.Visible = False
            Me.TextBox2.Visible = True
            Me.TextBox3.Visible = True
            Me.TextBox4.Visible = True
            Me.TextBox5.Visible = True
            Me.TxtMoneda1.Visible = True
            Me.Label3.Visible = True
            Me.Label4.Visible = True
            Me.Label5.Visible = True
            Me.Label6.Visible = True
            Me.Label7.Visible = True
            Me.Label10.Visible = True
            Me.Label12.Visible = True
            Me.Label13.Visible = True
            Me.Label14.Visible = True
        Else
            Me.dGdetalle.Visible = True
            CargarGrilla()
        End If
    End Sub
#End Region

#Region "DGStyle"
    ''' <summary>
    ''' Builds a new table style for the "Table" mapping with six columns in this order: branch,
    ''' client type number, client type description, currency, priority, price. dGdetalle_MouseUp
    ''' reads cells at positions 0, 1, 3 and 4 and CalcularAncho resizes the last one, so any change
    ''' to the column order must be matched there.
    ''' </summary>
    Private Sub DGStyle()
        Dim dgts As New DataGridTableStyle
        Dim dtgc As DataGridTextBoxColumn
        dgts.MappingName = "Table"
        dgts.AlternatingBackColor = Color.LightGray

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "NumSucursal"
        dtgc.HeaderText = "Sucursal"
        dtgc.Width = 60
        dgts.GridColumnStyles.Add(dtgc)

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "NumTipoCliente"
        dtgc.HeaderText = "Tipo Cliente"
        dtgc.Width = 80
        dgts.GridColumnStyles.Add(dtgc)

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "DesTipoCliente"
        dtgc.HeaderText = "Descripcion"
        dtgc.Width = 200
        dgts.GridColumnStyles.Add(dtgc)

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "NumMoneda"
        dtgc.HeaderText = "Moneda"
        dtgc.Width = 60
        dgts.GridColumnStyles.Add(dtgc)

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "NumPrioridad"
        dtgc.HeaderText = "Prioridad"
        dtgc.Width = 60
        dgts.GridColumnStyles.Add(dtgc)

        dgts.SelectionBackColor = Color.PaleGreen

        dtgc = New DataGridTextBoxColumn
        dtgc.MappingName = "PrecioVenta"
        dtgc.HeaderText = "Precio de Venta"
        dtgc.Width = 120
        dgts.GridColumnStyles.Add(dtgc)

        dgts.SelectionBackColor = Color.PaleGreen

        Me.dGdetalle.TableStyles.Clear()
        Me.dGdetalle.TableStyles.Add(dgts)

        Me.dGdetalle.ReadOnly = True
        Me.dGdetalle.CaptionText = "Precios"
    End Sub
#End Region

#Region "dGdetalle_MouseUp"
    ''' <summary>
    ''' Copies the clicked grid row back into the entry fields: the numbers come from columns 0, 1,
    ''' 3 and 4, each is resolved to its key and description, the currency's decimals are applied
    ''' and the price is loaded. A click outside any cell gives a HitTest row of -1; the resulting
    ''' exception is swallowed and can leave the fields partly filled.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            TextBox2.Text = Me.dGdetalle.Item(myHitTestInfo.Row, 0)
            TextBox3.Text = Me.dGdetalle.Item(myHitTestInfo.Row, 1)
            TextBox4.Text = Me.dGdetalle.Item(myHitTestInfo.Row, 3)
            TextBox5.Text = Me.dGdetalle.Item(myHitTestInfo.Row, 4)

            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, Principal.EmpCodigo)
            Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, Principal.EmpCodigo)

            TextBox3.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            Label12.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text.Trim, Principal.EmpCodigo)

            TextBox4.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
            Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)

            TextBox5.Tag = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)
            Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)

            DecimalMoneda()
            ' Column 5 holds the value computed in CargarGrilla, already with tax and converted,
            ' so the price with tax in the row's own currency is read from preciobase.
            TxtMoneda1.Text = Me.dtprecio.DefaultView(myHitTestInfo.Row).Item("preciobase")
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            ' With the offer box checked, the offer field mirrors the loaded price.
            If Me.CheckBox1.Checked = True Then
                TxtMoneda3.Text = Me.TxtMoneda1.TxtMonedaBase
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End If
            ' Highlights the clicked row and turns the Next button back on.
            Me.dGdetalle.Select(myHitTestInfo.Row)
            Me.cmdSiguiente.Enabled = True
        Catch ex As Exception
        Finally
        End Try
    End Sub
#End Region

#Region "Validados"

    ''' <summary>
    ''' Resolves the barcode to the key of an active product; a key of 0 means not found and returns
    ''' focus. Otherwise it fills the description and the original code from PRODUCTOS and loads the
    ''' product's prices into the grid.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            ' The active-product condition is added as text after the company code argument.
            TextBox1.Tag = Me.sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            If Me.TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                Dim codiva As Long = Me.sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", Val(Me.TextBox1.Tag), Principal.EmpCodigo)
                Me.Label2.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESPRODUCTO)", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
                Me.TextBox7.Text = sentFuncion.Descripcion_Tabla("RTRIM(codigooriginal)", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
                CargarGrilla()
            End If
        End If
    End Sub

#End Region

#Region "Buscar_Tabla"
    ''' <summary>
    ''' Sets CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus to the field and table
    ''' names, then opens BuscarCodigo titled with the table name. Campo_clave_tablas is reset to 0
    ''' first, so it stays 0 unless the user confirms with OK, in which case it holds the chosen
    ''' CodBuscar. An empty sentencia_where leaves the form's own where text in place.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, ByVal sentencia_where As String, Optional ByVal orden As Long = 0)
        Dim f As New BuscarCodigo
        Dim codigo As String
        Dim sFun As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        f.Text = nombre_tabla
        If sentencia_where <> "" Then
            f.sentencia_where = sentencia_where
        End If
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            With f.ResultadoBusqueda
                Campo_clave_tablas = .CodBuscar
            End With
        End If
        f.Dispose()
    End Sub
#End Region

#Region "Buscar_Producto"
    ''' <summary>
    ''' Searches PRODUCTOS with Buscar_Tabla_Ultimo and, on a pick, shows that product through
    ''' AsignarDataBindsBuscar without moving the position of ds.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim preciobuscar As String = Me.TxtMoneda1.Text
        preciobuscar = preciobuscar.Replace(".", "")
        preciobuscar = preciobuscar.Replace(",", ".")
        If preciobuscar = "0" Then preciobuscar = "1"
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' This fires whenever Checked changes, including from Limpiar, AsignarDataBinds and
    ''' AsignarDataBindsBuscar. Only an uncheck made by the user, with the box focused, writes
    ''' oferta 0 through MODIFICAR_PRODUCTO for TextBox1.Tag.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Checking sets enoferta to 1 for the next save and asks for the offer price; checking
        ' makes no database call here.
        If Me.CheckBox1.Checked = True Then
            Me.enoferta = 1
            Me.Label15.Visible = True
            Me.TxtMoneda3.Visible = True
            Mensaje("Ingrese el precio de oferta para el producto")
            Me.TxtMoneda3.Focus()
        Else
            Me.Label15.Visible = False
            Me.TxtMoneda3.Visible = False
            Me.TxtMoneda3.Text = ""
            Me.enoferta = 0
            If Me.CheckBox1.Focused Then
                If Not sentPrecioVenta.MODIFICAR_PRODUCTO(Me.TextBox1.Tag, Me.enoferta) Then
                    Mensaje("Producto no modificado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only while the offer field is visible and turns the offer price into a saved price.
    ''' Empty text keeps focus. Otherwise the branch becomes the logged-in branch, the client type
    ''' "OFE", the currency the default one in codmoneda and the priority 1; the offer price is
    ''' copied into TxtMoneda1 and GrabarPrecio modifies or inserts it.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Me.TxtMoneda3.Visible = True Then
            If Me.TxtMoneda3.Text.Trim.Length = 0 Then
                Mensaje("Ingrese un precio por favor")
                Me.TxtMoneda3.Focus()
                Exit Sub
            End If
            Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Me.TextBox2.Tag = Principal.SucCodigo
            Me.Label10.Text = Principal.SucDescripcion
            Me.TextBox3.Text = "OFE"
            Me.TextBox3.Tag = Me.sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", Me.TextBox3.Text, Principal.EmpCodigo)
            Me.Label12.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", CType(Me.TextBox3.Tag, String), Principal.EmpCodigo)
            Me.TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CType(Me.codmoneda, String), Principal.EmpCodigo)
            Me.TextBox4.Tag = Me.codmoneda
            Me.Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CType(Me.codmoneda, String), Principal.EmpCodigo)
            Me.TextBox5.Text = 1
            Me.TextBox5.Tag = Me.sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", Me.TextBox5.Text, Principal.EmpCodigo)
            Me.Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", Me.TextBox5.Text, Principal.EmpCodigo)
            Me.TxtMoneda1.Text = Me.TxtMoneda3.TxtMonedaBase
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            GrabarPrecio()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtMoneda1, which raises Validated on this field and so saves the offer
    ''' price.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        If Asc(e.KeyChar) = 13 Then Me.TxtMoneda1.Focus()
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the current product's grid prices to other products. For each dtprecio row it loads
    ''' that row's keys, numbers and descriptions into the entry fields and its preciobase into
    ''' TxtMoneda1. Then, for each checked size, drProductos returns the products with TextBox7's
    ''' original code and that size, and each one is saved through GrabarPrecioGenerado. Afterwards
    ''' TextBox1 and Label2 hold the last generated product.
    ''' </summary>
    Private Sub cmdgenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        ' si no tengo talles seleccionados no sigo
        If Me.CheckedListBox1.CheckedItems.Count = 0 Then
            Me.Mensaje("Debe indicar al menos un talle de producto a generar")
            Exit Sub
        End If
        ' dtprecio is the grid's table. The prices copied are the ones with tax in each row's
        ' own currency, kept in preciobase.
        If Me.dtprecio.Rows.Count <= 0 Then Exit Sub
        For f As Integer = 0 To Me.dtprecio.Rows.Count - 1
            Me.TextBox2.Tag = Me.dtprecio.Rows(f).Item("codsucursal")
            Me.TextBox2.Text = Me.dtprecio.Rows(f).Item("numsucursal")
            Me.Label10.Text = Me.dtprecio.Rows(f).Item("dessucursal")
            Me.TextBox3.Tag = Me.dtprecio.Rows(f).Item("codtipocliente")
            Me.TextBox3.Text = Me.dtprecio.Rows(f).Item("numtipocliente")
            Me.Label12.Text = Me.dtprecio.Rows(f).Item("destipocliente")
            Me.TextBox4.Tag = Me.dtprecio.Rows(f).Item("codmoneda")
            Me.TextBox4.Text = Me.dtprecio.Rows(f).Item("nummoneda")
            Me.Label13.Text = Me.dtprecio.Rows(f).Item("desmoneda")
            Me.TextBox5.Tag = Me.dtprecio.Rows(f).Item("codprioridad")
            Me.TextBox5.Text = Me.dtprecio.Rows(f).Item("numprioridad")
            Me.Label14.Text = Me.dtprecio.Rows(f).Item("desprioridad")

            ' Sets TxtMoneda1's decimals for this row's currency before its price is loaded.
            Me.DecimalMoneda()
            Me.TxtMoneda1.Text = Me.dtprecio.Rows(f).Item("preciobase")
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            If Me.CheckBox1.Checked = True Then
                Me.TxtMoneda3.Text = Me.TxtMoneda1.TxtMonedaBase
                Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
            End If
            Dim talleseleccionado As Integer
            Dim varNumTalles As String = ""
            Dim drtalle As SqlClient.SqlDataReader
            For talleseleccionado = 0 To Me.CheckedListBox1.CheckedItems.Count - 1
                ' Reads back the five-character size field that CargarTalles puts at the start of
                ' each item; trimming turns "38   " into "38".
                varNumTalles = Funcion.Cadenas.Extrae(Me.CheckedListBox1.CheckedItems(talleseleccionado).ToString, 1, 5)
                varNumTalles = varNumTalles.Trim
                Me.TextBox7.Text = Me.TextBox7.Text.Trim
                ' TextBox7 only gets trimmed inside the loop, so every size and every price row
                ' search with the original code of the product that was on screen when generation
                ' started.
                drtalle = Me.sentPrecioVenta.drProductos(Me.TextBox7.Text, varNumTalles, Principal.EmpCodigo)
                Try
                    While drtalle.Read
                        ' GrabarPrecioGenerado saves for TextBox1.Tag, so each found product's key
                        ' is put there before the call.
                        Me.TextBox1.Tag = drtalle.Item("codproducto")
                        Me.TextBox1.Text = drtalle.Item("codigobarra")
                        Me.Label2.Text = drtalle.Item("desproducto")
                        Me.GrabarPrecioGenerado()
                    End While

                Catch dr As SqlClient.SqlException
                    ' Only SqlException is caught and shown; the reader is closed in Finally
                    ' either way.
                    MsgBox("Error" & vbCrLf & dr.Message)
                Finally
                    drtalle.Close()
                End Try
            Next
        Next
    End Sub

    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter in the price field saves the price in the entry fields through GrabarPrecio; only code
    ''' 0 is marked handled.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then GrabarPrecio()
        If tecla = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
