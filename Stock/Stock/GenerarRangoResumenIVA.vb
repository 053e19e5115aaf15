' Collects filter ranges for a sales VAT summary: branch, date, customer, currency, voucher type
' and cash or credit sale. It checks them, turns them into an SQL condition string, and passes
' that string with the chosen currency, exchange rate and decimal count either to a Crystal report
' viewer or to an Excel export. On Load it clears the fields, restores window state and gradient
' colors from ElriVo.xml, and loads the default currency with today's rate; on close it writes
' state and colors back. The fields condiciones and canDecimales are shared state: ArmarCondicion
' rebuilds condiciones right before each report or export, and canDecimales follows the currency
' in TextBox7.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml
Namespace Stock
Partial Public Class GenerarRangoResumenIVA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds the report dataset. infResumenIVA passes it the DsBalance.xsd path, the company, the
    ''' range descriptions from the labels, the currency data and condiciones.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    Dim ann As New Funcion.Sistema
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion and read by infResumenIVA and InformeExcel. It is reset
    ''' to "" at the start of each build, so filters from an earlier run never carry over. It stays
    ''' empty when no criterion is filled in.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal places for amounts in the chosen currency, set by DecimalMoneda on Load and when a
    ''' currency field is validated.
    ''' </summary>
    Dim canDecimales As Integer
    Dim orden As String = ""
    Dim ordenforma As String
    ''' <summary>
    ''' Currency symbol that SimboloMoneda looks up from TextBox7.Tag just before each report or
    ''' export.
    ''' </summary>
    Dim SimbolosMoneda As String
    ''' <summary>
    ''' Repaints the gradient as soon as either color picker changes, then records the color names.
    ''' Color.Name gives a known name such as "Red" for named colors and an ARGB hex string for
    ''' others.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient, from TopLeftColor at the upper left to
    ''' BottomRightColor at the lower right, instead of the default flat background. The brush
    ''' constructor throws when the client rectangle has zero width or height, for example while the
    ''' form is minimized. The empty Catch absorbs that, leaving the background unpainted, and the
    ''' Finally still disposes any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linGrBrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        Try
            linGrBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linGrBrush Is Nothing Then
                linGrBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans the whole client size, so every resize forces a full repaint; otherwise
    ''' only the newly exposed strips would be redrawn and the old gradient would show seams.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores the window state and gradient colors from ElriVo.xml next to the executable. Keys
    ''' are the form name and the form name plus "Color1"/"Color2".
    ''' </summary>
    Sub Configuraciones()
        ' The file is looked up in the executable's own folder, not the current directory, so it
        ' is found no matter where the program was started from.
        Dim Assembly As Assembly = Assembly.GetExecutingAssembly
        Dim filepath As String = Assembly.Location
        Dim filepath1 As String = filepath
        filepath1 = Path.GetDirectoryName(filepath)
        Dim FI As New FileInfo(filepath1 & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(FI.FullName)
        Dim xNode1 As XmlNode
        ' Needs a configuration/Usuario element; if either is missing the indexer returns Nothing
        ' and the loop throws. Each "add" child must carry both key and value attributes, because
        ' GetNamedItem returns Nothing for a missing one and reading .Value then throws.
        For Each xNode1 In XmlDoc("configuration")("Usuario")
            If xNode1.Name = "add" Then
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name Then
                    ' Only the value "1" maximizes; "0" or any other text restores the Normal
                    ' state.
                    If xNode1.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    ' _Closing stores Color.Name, so named colors such as "Blue" come back intact
                    ' through Color.FromName on the next Load.
                    TopLeftColor.Color = System.Drawing.Color.FromName(xNode1.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(xNode1.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes window state and colors back into ElriVo.xml on close. Only existing "add" entries
    ''' with matching keys are updated; no new entry is created. The file is saved even when nothing
    ''' matched.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Assembly As Assembly = Assembly.GetExecutingAssembly
        Dim filepath As String = Assembly.Location
        Dim filepath1 As String = filepath
        filepath1 = Path.GetDirectoryName(filepath)
        Dim FI As New FileInfo(filepath1 & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument
        XmlDoc.XmlResolver = Nothing
        ' Same file as Configuraciones; if it is missing or malformed, the Closing handler throws
        ' before anything is saved.
        XmlDoc.Load(FI.FullName)
        Dim xNode1 As XmlNode
        For Each xNode1 In XmlDoc("configuration")("Usuario")
            If xNode1.Name = "add" Then
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name Then
                    ' A minimized window is stored as "0", the same as Normal, so it reopens
                    ' restored.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode1.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode1.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    xNode1.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If xNode1.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    xNode1.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Overwrites the file in place, keeping every entry not touched above.
        XmlDoc.Save(FI.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character 27). It is attached to the form's KeyPress by Texto rather
    ''' than through Handles, so it works only after Texto has run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then ' presiono la tecla Esc.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips at run time and attaches Salir. Load calls it once; a second call
    ''' would attach Salir twice.
    ''' </summary>
    Sub Texto()
        Label2.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label16.Text = "Desde Fecha"
        Label14.Text = "Hasta Fecha "
        Label3.Text = "Desde Cliente"
        Label4.Text = "Hasta Cliente"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label11.Text = "Moneda"
        Label12.Text = "Cotización"
        Label26.Text = "Desde Comprobante"
        Label25.Text = "Hasta Comprobante"
        GroupBox1.Text = "Venta"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Sub limpiar()
        TextBox1.Text = "" : TextBox2.Text = ""
        TextBox3.Text = "" : TextBox4.Text = ""
        TextBox7.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = Now.ToShortDateString
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda1.Text = ""
        Label7.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        ' MonedaPredeterminada already calls MonedaCotizacion when its bindings succeed, so on
        ' that path the rate is loaded twice. This second call matters only when an exception
        ' skipped the first.
        MonedaPredeterminada()
        MonedaCotizacion()
        TextBox2.Focus()
        FlatRadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Fills TextBox7 with the company's currency returned by funcion.Predeterminado: NUMMONEDA
    ''' shows as text, CODMONEDA goes into Tag and DESMONEDA into Label15. It then loads that
    ''' currency's rate. Unlike the rate, these bindings stay attached to the DataSet.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DtMoneda As New DataSet
            DtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first, because adding a second binding to the same property
            ' of a control throws ArgumentException.
            TextBox7.DataBindings.Clear() : Label15.DataBindings.Clear()
            ' The "Table.COLUMN" paths require the returned DataSet to hold a table named "Table".
            Label15.DataBindings.Add(New Binding("Text", DtMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", DtMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", DtMoneda, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch : Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the SIMBOLO of the currency code in TextBox7.Tag; it must run after that Tag is set.
    ''' </summary>
    Private Sub SimboloMoneda()
        Dim DtSimbolos As String
        DtSimbolos = funcion.Descripcion_Tabla("SIMBOLO", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        SimbolosMoneda = DtSimbolos
    End Sub
    ''' <summary>
    ''' Loads the selling rate (Cotizacion1Venta) for today's date and the currency code in
    ''' TextBox7.Tag into TxtMoneda1. It always reads TextBox7.Tag, never the range currencies in
    ''' TextBox12 or TextBox13.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim cotizacion As Decimal
        Try
            Dim DtCotizacion As New DataSet
            DtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            ' The binding only copies the value into Text. Clearing it right after leaves an
            ' editable text with no link back to the DataSet, so a rate the user types is not
            ' written anywhere.
            TxtMoneda1.DataBindings.Add(New Binding("Text", DtCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' CDec throws on empty or non-numeric text. The Catch swallows that, skipping
            ' TextoSQL, and the Finally then decides whether to warn.
            cotizacion = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            ' The message names today's date because the lookup always uses Now, never the
            ' report's date range.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets canDecimales from the currency's DECIMALES value. Example: "0" gives 0 decimals, while
    ''' "2" (or any value other than "0") gives CANDECIMALESIMPORTE, not 2.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim sDecimales As String
        sDecimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        If sDecimales = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole text before focusing, so the user can overwrite the rejected value at
    ''' once.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside an SQL string literal; for example O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Order matters here. limpiar and MonedaPredeterminada fill TextBox7.Tag, and DecimalMoneda
    ''' reads that Tag, so it must come after them. Configuraciones runs after Texto and limpiar, so
    ''' the stored window state and colors override the defaults.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call limpiar()
        Call Texto()
        Configuraciones()
        Call MonedaPredeterminada()
        DecimalMoneda()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' The report reads condiciones, so ArmarCondicion must run right before it. Both are skipped
    ''' when any range check fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenIVA()
        End If
    End Sub
    Private Sub cmdlimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub
    'Eventos de claves--------------------------------------------------------------------------------------------------------
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim vChar
        vChar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(vChar, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' "*" opens the client lookup and is then swallowed, so it never appears in the box.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' Campo_clave_tablas is the shared slot the lookup leaves its result in. A key of 0
            ' means nothing was picked, which clears the box, its Tag and the name label.
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label7.Text = ""
            Else
                ' The picked key goes into Tag, while the box shows NUMCLIENTE, the number
                ' ArmarCondicion compares; the name is shown with two spaces between its parts.
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label7.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Publishes the table and column names through the shared variables CodigoBus, NumCodigoBus,
    ''' DescripcionBus and NombretablaBus, shows BuscarCodigo modally, and returns the chosen key in
    ''' Campo_clave_tablas.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscador As New BuscarCodigo
        Dim cfunciones As New Funcion.Funcion
        ' Reset to 0 first, so a cancelled dialog leaves 0, which the callers' "= 0" checks read
        ' as no selection.
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim parametro = buscador.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        ' Disposed explicitly, because a form shown with ShowDialog is hidden, not disposed, when
        ' it closes.
        buscador.Dispose()
    End Sub
    ''' <summary>
    ''' Same character filter and "*" client lookup as TextBox3, but for the upper client bound;
    ''' Enter moves on to TextBox12, the lower currency bound.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim vChar
        vChar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(vChar, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label17.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label17.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Report currency box, with no character filter; only Enter and "*" are acted on. A picked
    ''' currency sets Tag to CODMONEDA, which MonedaCotizacion, DecimalMoneda and the report read.
    ''' The rate and decimals are refreshed later, in TextBox7_Validated.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' "*" shows whatever text the date control holds in Mensaje. The key is not marked handled
    ''' here.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Upper voucher-type bound; ArmarCondicion uses it as the "&lt;=" limit on TC.NUMTIPOCOMPRO.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower voucher-type bound, the "&gt;=" limit in ArmarCondicion, even though it comes before
    ''' TextBox10 in the Enter ring.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label24.Text = ""
            Else
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower currency bound, the "&gt;=" limit on M.NUMMONEDA; it does not change the report
    ''' currency in TextBox7.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label21.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper currency bound, the "&lt;=" limit on M.NUMMONEDA.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox13.Tag = 0
                TextBox13.Text = ""
                Label23.Text = ""
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter jumps to cmdMostrar, so a second Enter runs the report.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    'claves con flecha---------------------------------------------------------------------------------------------------------
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    'Validaciones  ----------------------------------------------------------------------------------------------------------
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo) = 0 Then
                Label7.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox3.Text = ""
                TextBox3.Focus()
            Else
                Label7.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo) = 0 Then
                Label17.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                Label17.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' An unknown currency number is cleared and replaced by the default currency. A valid one sets
    ''' Tag to its CODMONEDA and reloads today's rate. An empty box also falls back to the default.
    ''' On the fallback paths the rate loads twice, because MonedaPredeterminada already calls
    ''' MonedaCotizacion.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = 0 Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        ' Runs on every path, so canDecimales always matches whatever currency Tag is left in
        ' place.
        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' Shows the date control's own message each time the field is left; what it says depends on
    ''' that control.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Unlike the client and currency boxes, an unknown voucher type keeps its text and does not
    ''' take focus back; only the label clears, and the value still goes into condiciones. The
    ''' condition fragment ends with "CODEMPRESA = ", and EmpCodigo is passed separately.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            If Not funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(TextBox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox10.Text, EmpCodigo)

            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If Not funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(TextBox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo) = 0 Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox12.Text = ""
                TextBox12.Focus()
            Else
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
                ' MonedaCotizacion always reads TextBox7.Tag, so the rate of the report currency
                ' is loaded here only when no rate has been entered.
                If TxtMoneda1.Text.Trim.Length = 0 Then MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Mirrors TextBox12_Validated for the upper currency bound, including loading a rate only when
    ''' TxtMoneda1 is empty.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = 0 Then
                Label23.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox13.Text = ""
                TextBox13.Focus()
            Else
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
                If TxtMoneda1.Text.Trim.Length = 0 Then MonedaCotizacion()
            End If
        Else
            Label23.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Leaving the rate box with no currency restores the default currency and its rate. Leaving it
    ''' empty with a currency reloads today's rate, while a typed rate is kept. The decimals are
    ''' recomputed either way.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If
        End If
        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' Has no As clause, so it returns Object; callers test it with "= True". It checks branch,
    ''' dates, voucher type, client and currency in that order. The first failure shows a message,
    ''' selects or focuses a field and returns False. The comparisons are textual: a lower branch
    ''' "2" with an upper "10" is rejected, because "10" sorts before "2" as a string.
    ''' </summary>
    Function Validaciones()
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' TextBox2 is the lower branch bound and TextBox1 the upper, so the upper must not
            ' sort before the lower.
            If CStr(TextBox1.Text.Trim) < CStr(TextBox2.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique...")
                SeleccionaTexto(TextBox1)
                Return False
            End If
        End If

        ' Dates are compared only when both are filled in; one open end is always accepted.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If CStr(TextBox11.Text.Trim) > CStr(TextBox10.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox10)
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If CStr(TextBox3.Text.Trim) > CStr(TextBox4.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If CStr(TextBox12.Text.Trim) > CStr(TextBox13.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox13)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Turns each filled criterion into clauses that all start with " AND", so the result only
    ''' works when appended after another condition. For each pair, both bounds give "&gt;=" and
    ''' "&lt;=", only the lower gives "&gt;=", and only the upper gives "&lt;=". Example: client
    ''' bounds "100" and blank produce " AND CL.NUMCLIENTE &gt;= '100' ".
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE >= '" & EscaparComillas(TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE >= '" & EscaparComillas(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & EscaparComillas(TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & EscaparComillas(TextBox13.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & EscaparComillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA <= '" & EscaparComillas(TextBox13.Text.Trim) & "' "
        End If
        ' A sale passes the branch filter when either S or SP falls in range. Example: lower "01"
        ' and upper "03" give " AND ((S.NUMSUCURSAL >= '01' AND S.NUMSUCURSAL <= '03') OR
        ' (SP.NUMSUCURSAL >= '01' AND SP.NUMSUCURSAL <= '03'))".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND ((S.NUMSUCURSAL >= '" & EscaparComillas(TextBox2.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox1.Text.Trim) & "' )  " & _
                                        "OR (SP.NUMSUCURSAL >= '" & EscaparComillas(TextBox2.Text.Trim) & "' AND SP.NUMSUCURSAL <= '" & EscaparComillas(TextBox1.Text.Trim) & "' ) ) "
        End If
        If TextBox2.Text.Trim.Length <> 0 And TextBox1.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND (S.NUMSUCURSAL >= '" & EscaparComillas(TextBox2.Text.Trim) & "' OR SP.NUMSUCURSAL >= '" & EscaparComillas(TextBox2.Text.Trim) & "') "
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox1.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND (S.NUMSUCURSAL <= '" & EscaparComillas(TextBox1.Text.Trim) & "' OR SP.NUMSUCURSAL <= '" & EscaparComillas(TextBox1.Text.Trim) & "' )"
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox10.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox10.Text.Trim) & "' "
        End If
        ' BETWEEN includes both ends. FechaCadena is inserted as text and converted by the
        ' database with CAST.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If FlatRadioButton1.Checked = False Then
            If FlatRadioButton2.Checked = True Then
                condiciones = condiciones + " AND ISNULL(V.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked = True Then
                condiciones = condiciones + " AND ISNULL(V.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub
''' <summary>
''' Makes sure a currency and rate exist, picks the sale-type code, resolves the folder holding
''' DsBalance.xsd, fetches the data through SentInformes and shows it in a maximized viewer.
''' ArmarCondicion must have run first, because condiciones is passed as is.
''' </summary>
Public Sub infResumenIVA()
    Dim objeto As New Funcion.Sistema
    Dim strsql As String
    Dim formulainforme As New VerInformes
    ' If the rate box reports a zero TxtMonedaBase or has no text, the default currency and its
    ' rate are reloaded.
    If TxtMoneda1.TxtMonedaBase = 0 Or TxtMoneda1.Text = "" Then
        Call MonedaPredeterminada()
    End If
    ' Stops without a message of its own; MonedaCotizacion has already warned that no rate exists.
    If TxtMoneda1.Text = "" Then
        Exit Sub
    End If
    ' 0 means all sales, 1 cash and 2 credit. This is a different encoding from the MODALIDADPAGO
    ' 0/1 values used in condiciones.
    Dim modalidadVenta As Byte
    If FlatRadioButton1.Checked = True Then
        modalidadVenta = 0
    ElseIf FlatRadioButton2.Checked = True Then
        modalidadVenta = 1
    ElseIf FlatRadioButton3.Checked = True Then
        modalidadVenta = 2
    End If
    ' When AppPath ends in "bin", the last four characters (the separator and "bin") are cut off.
    ' Example: "C:\Sistema\bin" becomes "C:\Sistema", so the schema is read from
    ' "C:\Sistema\DsBalance.xsd".
    strsql = objeto.AppPath(False)
    Try
        Dim ssql As String
        ssql = strsql.Substring(strsql.Length - 3, 3)
        If ssql = "bin" Then
            strsql = strsql.Substring(0, strsql.Length - 4)
        End If
    Finally

    End Try
    Call SimboloMoneda()
    Dim objreporte As New Reportes.InfResumenIvaRecalculado
    strsql = strsql + "\DsBalance.xsd"
    Dim verinfe As New VerInformes
    verinfe.MyCrystalReportViewer1.DisplayGroupTree = verinfe.MyCrystalReportViewer1.DisplayGroupTree()
    ' The range bounds reach the report only as label descriptions, for display; the actual
    ' filtering comes from condiciones. CDec throws here if the rate text is not numeric, and this
    ' method does not catch it.
    objreporte.SetDataSource(SentInformes.infResumenVentasIVARECALCULADOVITAL(strsql, EmpCodigo, EmpDescripcion, Label6.Text, Label5.Text, Label7.Text, Label17.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, Label15.Text, CDec(TxtMoneda1.Text), canDecimales, condiciones, Label24.Text, Label19.Text, modalidadVenta))
    verinfe.MyCrystalReportViewer1.ReportSource = objreporte
    verinfe.WindowState = FormWindowState.Maximized
    ' Shown non-modally, so each click opens another viewer while the form stays usable.
    verinfe.Show()
End Sub
''' <summary>
''' Lower branch bound, with the same character filter as the client boxes; "*" opens the branch
''' lookup and stores NUMSUCURSAL in the box and the description in Label6.
''' </summary>
Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    Dim vChar
    vChar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
    If InStr(vChar, Chr(KeyAscii)) = 0 Then
        KeyAscii = 0
    Else
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
    End If
    If KeyAscii = 42 Then
        MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
        If CDbl(Campo_clave_tablas) = 0 Then
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label6.Text = ""
        Else
            TextBox2.Tag = Campo_clave_tablas
            TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Label6.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
        End If
        KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
End Sub

''' <summary>
''' Upper branch bound; Enter moves to Fecha1 and "*" fills Label5 from the branch lookup.
''' </summary>
Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    Dim vChar
    vChar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
    If InStr(vChar, Chr(KeyAscii)) = 0 Then
        KeyAscii = 0
    Else
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
    End If
    If KeyAscii = 42 Then
        MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
        If CDbl(Campo_clave_tablas) = 0 Then
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label5.Text = ""
        Else
            TextBox1.Tag = Campo_clave_tablas
            TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
        End If
        KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
End Sub
''' <summary>
''' Up from the first field wraps to TxtMoneda1, closing the navigation ring.
''' </summary>
Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
    Select Case e.KeyCode
        Case Keys.Up
            TxtMoneda1.Focus()
        Case Keys.Down
            TextBox1.Focus()
    End Select
End Sub

Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
    Select Case e.KeyCode
        Case Keys.Up
            TextBox2.Focus()
        Case Keys.Down
            Fecha1.Focus()
    End Select
End Sub
''' <summary>
''' An unknown branch number is cleared, but focus is not sent back, unlike the client boxes.
''' </summary>
Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
    If TextBox2.Text.Trim.Length > 0 Then
        If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo) = 0 Then
            Label6.Text = ""
            Mensaje("Sucursal no esta definido")
            TextBox2.Text = ""
        Else
            Label6.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
        End If
    Else
        Label6.Text = ""
    End If
End Sub

''' <summary>
''' Upper branch bound, handled exactly like TextBox2_Validated but showing the description in
''' Label5.
''' </summary>
Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
    If TextBox1.Text.Trim.Length > 0 Then
        If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo) = 0 Then
            Label5.Text = ""
            Mensaje("Sucursal no esta definido")
            TextBox1.Text = ""
        Else
            Label5.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
        End If
    Else
        Label5.Text = ""
    End If
End Sub

''' <summary>
''' Same validate-then-build order as cmdMostrar_Click, so the export uses the same filters as the
''' on-screen report.
''' </summary>
Private Sub bt_exportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_exportar.Click
    If Validaciones() = True Then
        ArmarCondicion()
        InformeExcel()
    End If
End Sub
''' <summary>
''' Prepares the currency, rate and sale-type code the same way as infResumenIVA, then asks for a
''' target file. A cancelled dialog leaves fileName empty and stops with a message, before any data
''' is fetched.
''' </summary>
Private Sub InformeExcel()
        If TxtMoneda1.TxtMonedaBase = 0 Or TxtMoneda1.Text = "" Then
            Call MonedaPredeterminada()
        End If
        If TxtMoneda1.Text = "" Then
            Exit Sub
        End If
        Dim dtinforme As DataSet
        Dim fileName As String
        Dim modalidadVenta As Byte
        If FlatRadioButton1.Checked = True Then
            modalidadVenta = 0
        ElseIf FlatRadioButton2.Checked = True Then
            modalidadVenta = 1
        ElseIf FlatRadioButton3.Checked = True Then
            modalidadVenta = 2
        End If

        Call SimboloMoneda()
        fileName = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If

        dtinforme = New DataSet()
        ' Passes the same arguments as the on-screen report, except the schema path. CDec throws
        ' if the rate text is not numeric.
        dtinforme = informe.ExportarVentasIVARECALCULADO(EmpCodigo, EmpDescripcion, Label6.Text, Label5.Text, Label7.Text, Label17.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, Label15.Text, CDec(TxtMoneda1.Text), canDecimales, condiciones, Label24.Text, Label19.Text, modalidadVenta)
        CreaObjetoExcel(dtinforme, fileName)


End Sub
    ''' <summary>
    ''' Starts Excel through late-bound CreateObject, which needs Excel installed, and fills the
    ''' first sheet of a new workbook. It writes one row per row of the Detalle table, sorted by
    ''' campo10. Because fila grows before each write, data starts on row 2: i=0 goes to row 2, and
    ''' i=1 to row 3.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dttemp As DataTable = New DataTable


        Dim i As Long
        Dim APP As Microsoft.Office.Interop.Excel.Application = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet
        libro = APP.Workbooks.Add
        Hoja = libro.Worksheets.Item(1)
        i = 0
        Dim fila As Long = 1
        '*************************** GENERAR DATOS
        dsEx.Tables("Detalle").DefaultView.Sort = "campo10"
        ' The header row is written inside the loop, so it is rewritten on every pass; when
        ' Detalle is empty, the saved sheet has no headers at all.
        For i = 0 To (dsEx.Tables("Detalle").DefaultView.Count - 1)
            fila = fila + 1
            'Encabezados
            Hoja.Cells(1, 1) = "ven_tipimp"
            Hoja.Cells(1, 2) = "ven_gra05"
            Hoja.Cells(1, 3) = "ven_iva05"
            Hoja.Cells(1, 4) = "ven_disg05"
            Hoja.Cells(1, 5) = "cta_iva05"
            Hoja.Cells(1, 6) = "ven_rubgra"
            Hoja.Cells(1, 7) = "ven_rubg05"
            Hoja.Cells(1, 8) = "ven_disexe"
            Hoja.Cells(1, 9) = "ven_numero"
            Hoja.Cells(1, 10) = "ven_imputa"
            Hoja.Cells(1, 11) = "ven_sucurs"
            Hoja.Cells(1, 12) = "generar"
            Hoja.Cells(1, 13) = "form_pag"
            Hoja.Cells(1, 14) = "ven_centro"
            Hoja.Cells(1, 15) = "ven_provee"
            Hoja.Cells(1, 16) = "ven_cuenta"
            Hoja.Cells(1, 17) = "ven_prvnom"
            Hoja.Cells(1, 18) = "ven_tipofa"
            Hoja.Cells(1, 19) = "ven_fecha"
            Hoja.Cells(1, 20) = "ven_totfac"
            Hoja.Cells(1, 21) = "ven_exenta"
            Hoja.Cells(1, 22) = "ven_gravad"
            Hoja.Cells(1, 23) = "ven_iva"
            Hoja.Cells(1, 24) = "ven_retenc"
            Hoja.Cells(1, 25) = "ven_aux"
            Hoja.Cells(1, 26) = "ven_ctrl"
            Hoja.Cells(1, 27) = "ven_con"
            Hoja.Cells(1, 28) = "ven_cuota"
            Hoja.Cells(1, 29) = "ven_fecven"
            Hoja.Cells(1, 30) = "cant_dias"
            Hoja.Cells(1, 31) = "origen"
            Hoja.Cells(1, 32) = "cambio"
            Hoja.Cells(1, 33) = "valor"
            Hoja.Cells(1, 34) = "moneda"
            Hoja.Cells(1, 35) = "exen_dolar"
            Hoja.Cells(1, 36) = "concepto"
            Hoja.Cells(1, 37) = "cta_iva"
            Hoja.Cells(1, 38) = "cta_caja"
            Hoja.Cells(1, 39) = "tkdesde"
            Hoja.Cells(1, 40) = "tkhasta"
            Hoja.Cells(1, 41) = "caja"
            Hoja.Cells(1, 42) = "ven_disgra"
            Hoja.Cells(1, 43) = "forma_devo"
            Hoja.Cells(1, 44) = "ven_cuense"
            Hoja.Cells(1, 45) = "anular"
            Hoja.Cells(1, 46) = "reproceso"
            Hoja.Cells(1, 47) = "cuenta_exe"
            Hoja.Cells(1, 48) = "usu_ide"
            Hoja.Cells(1, 49) = "rucvennrotim"

            ' "detalle" finds the "Detalle" table because DataSet table lookup ignores case when
            ' only one table matches.
            Hoja.Cells(fila, 1) = dsEx.Tables("detalle").DefaultView(i)("campo12") '"ven_tipimp"
            Hoja.Cells(fila, 2) = dsEx.Tables("detalle").DefaultView(i)("numero5") '"ven_gra05"
            Hoja.Cells(fila, 3) = dsEx.Tables("detalle").DefaultView(i)("numero3") '"ven_iva05"
            Hoja.Cells(fila, 4) = dsEx.Tables("detalle").DefaultView(i)("campo18") '"ven_disg05"
            Hoja.Cells(fila, 5) = dsEx.Tables("detalle").DefaultView(i)("campo21") '"cta_iva05"
            Hoja.Cells(fila, 6) = dsEx.Tables("detalle").DefaultView(i)("numero14") '"ven_rubgra"
            Hoja.Cells(fila, 7) = dsEx.Tables("detalle").DefaultView(i)("numero15") '"ven_rubg05
            Hoja.Cells(fila, 8) = dsEx.Tables("detalle").DefaultView(i)("campo13") '"ven_disexe"
            Hoja.Cells(fila, 9) = dsEx.Tables("detalle").DefaultView(i)("campo9") '"ven_numero"
            Hoja.Cells(fila, 10) = dsEx.Tables("detalle").DefaultView(i)("numero9") '"ven_imputa"

            ' The leading apostrophe makes Excel store the branch as text, so a value like "001"
            ' keeps its leading zeros.
            Hoja.Cells(fila, 11) = "'" + dsEx.Tables("detalle").DefaultView(i)("campo14") '"ven_sucurs"
            Hoja.Cells(fila, 12) = 0 '"generar"
            Hoja.Cells(fila, 13) = dsEx.Tables("detalle").DefaultView(i)("campo15") '"form_pag"
            Hoja.Cells(fila, 14) = "" '"ven_centro"
            Hoja.Cells(fila, 15) = dsEx.Tables("detalle").DefaultView(i)("campo11") '"ven_provee"
            Hoja.Cells(fila, 16) = dsEx.Tables("detalle").DefaultView(i)("campo22") '"ven_cuenta"
            Hoja.Cells(fila, 17) = dsEx.Tables("detalle").DefaultView(i)("campo4") '"ven_prvnom"
            Hoja.Cells(fila, 18) = dsEx.Tables("detalle").DefaultView(i)("campo8") '"ven_tipofa"
            Hoja.Cells(fila, 19) = dsEx.Tables("detalle").DefaultView(i)("campo10") '"ven_fecha"
            Hoja.Cells(fila, 20) = dsEx.Tables("detalle").DefaultView(i)("numero6") '"ven_totfac"
            Hoja.Cells(fila, 21) = dsEx.Tables("detalle").DefaultView(i)("numero1") '"ven_exenta"
            Hoja.Cells(fila, 22) = dsEx.Tables("detalle").DefaultView(i)("numero2") '"ven_gravad"
            Hoja.Cells(fila, 23) = dsEx.Tables("detalle").DefaultView(i)("numero4") '"ven_iva"
            Hoja.Cells(fila, 24) = 0 '"ven_retenc"
            Hoja.Cells(fila, 25) = dsEx.Tables("detalle").DefaultView(i)("numero11")
            Hoja.Cells(fila, 26) = dsEx.Tables("detalle").DefaultView(i)("numero12") '"ven_ctrl"
            Hoja.Cells(fila, 27) = "" '"ven_con"
            Hoja.Cells(fila, 28) = 0 '"ven_cuota"
            Hoja.Cells(fila, 29) = dsEx.Tables("detalle").DefaultView(i)("campo16") '"ven_fecven"
            Hoja.Cells(fila, 30) = 0 '"cant_dias"
            Hoja.Cells(fila, 31) = dsEx.Tables("detalle").DefaultView(i)("campo17") '"origen"
            Hoja.Cells(fila, 32) = 0 '"cambio"
            Hoja.Cells(fila, 33) = 0 '"valor"
            Hoja.Cells(fila, 34) = "" '"moneda"
            Hoja.Cells(fila, 35) = 0 '"exen_dolar"
            Hoja.Cells(fila, 36) = "" '"concepto"
            Hoja.Cells(fila, 37) = "" '"cta_iva""
            Hoja.Cells(fila, 38) = "" '"cta_caja"
            Hoja.Cells(fila, 39) = "" '""tkdesde"
            Hoja.Cells(fila, 40) = "" '"tkhasta"
            Hoja.Cells(fila, 41) = "" '"caja"
            Hoja.Cells(fila, 42) = dsEx.Tables("detalle").DefaultView(i)("campo19") '"ven_disgra"
            Hoja.Cells(fila, 43) = 1 '""forma_devo"
            Hoja.Cells(fila, 44) = "" '"ven_cuense
            Hoja.Cells(fila, 45) = dsEx.Tables("detalle").DefaultView(i)("numero13") '"anular"
            Hoja.Cells(fila, 46) = "" '"reproceso"
            Hoja.Cells(fila, 47) = "" '"cuenta_exe"
            Hoja.Cells(fila, 48) = 0 '"usu_ide"
            Hoja.Cells(fila, 49) = dsEx.Tables("detalle").DefaultView(i)("campo20") '"rucvennrotim"

        Next
        ' Excel is made visible before saving, and the application stays open afterwards with the
        ' saved workbook on screen.
        Hoja.Application.Visible = True
        Hoja.SaveAs(fileName)

    End Sub
End Class
End Namespace
