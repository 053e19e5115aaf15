' Collects optional from/to filters for a sales summary report: branch, sale date, document type,
' client, currency, seller and segment, plus a currency with its exchange rate and a cash/credit
' choice. Typed codes are checked against the database in the Validated handlers, which fill a
' description label beside each box. Pressing '*' opens a search dialog whose chosen key comes
' back in the shared Campo_clave_tablas. Enter and the arrow keys move focus around a fixed ring
' of fields, and Esc closes the form. cmdMostrar runs Validaciones, then ArmarCondicion, which
' turns the filled fields into SQL AND fragments in condiciones, then infResumenIVA. Option
' Compare Text makes every string comparison operator in this file case-insensitive, including the
' range checks and the XML key matches.
Option Compare Text
Namespace stock
Partial Public Class RangoResumenFacturas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form-level helpers created with the form. sentFuncion does the table lookups
    ''' (Descripcion_Tabla, Validar_Tabla, Moneda_Cotizacion, Predeterminado) that the handlers
    ''' below depend on.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Hold colour names that are only assigned in ColorChanged; the Closing handler writes these
    ''' strings back to the XML settings file as they stand.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion on each Mostrar click as a run of " AND ..." clauses;
    ''' it stays empty when no filter field is filled.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or to CANDECIMALESIMPORTE, depending on the DECIMALES column of
    ''' the currency whose key is in TextBox7.Tag.
    ''' </summary>
    Dim canDecimales As Integer
    Dim orden As String = ""
    Dim ordenforma As String
    Dim SimbolosMoneda As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Shared by both colour pickers: it repaints the gradient at once and keeps each picker's
    ''' colour name so the Closing handler can persist it.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' replacing the default background painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backbrush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the client rectangle has zero width or height, as
            ' happens when the form is minimized. The empty Catch then skips painting, and Finally
            ' still disposes any brush that was created.
            backbrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                       TopLeftColor.Color, _
                                       BottomRightColor.Color, _
                                       System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backbrush, Me.ClientRectangle)
        Catch
        Finally
            If Not backbrush Is Nothing Then backbrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the full client area, so any change in size alters every pixel; a full
    ''' Refresh repaints it instead of only the newly exposed strip.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the window state and both gradient colours from ElriVo.xml in the folder of the
    ''' running assembly, reading the add entries under configuration/Usuario. There is no Try here,
    ''' so a missing file or a missing Usuario element raises an exception out of the Load handler.
    ''' </summary>
    Sub Configuraciones()
        Dim Informes As Reflection.Assembly
        Informes = Reflection.Assembly.GetExecutingAssembly
        Dim InformesPath As String, Result As String
        InformesPath = Informes.Location
        Result = InformesPath
        Result = System.IO.Path.GetDirectoryName(InformesPath)
        Dim Archivo As New IO.FileInfo(Result & "\ElriVo.xml")
        Dim ArchivoXML As New System.Xml.XmlDocument
        ArchivoXML.Load(Archivo.FullName)
        ' Every add element is tested against all three keys independently, and entries with any
        ' other key are skipped. A window value other than "1" always restores the Normal state.
        For Each Nodo As Xml.XmlNode In ArchivoXML("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidas" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasColor1" Then
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state and colour names back into ElriVo.xml every time the form closes.
    ''' Only keys already present are updated, none are added, and Save rewrites the whole file.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Informes As Reflection.Assembly
        Informes = Reflection.Assembly.GetExecutingAssembly
        Dim InformesPath As String, Result As String
        InformesPath = Informes.Location
        Result = InformesPath
        Result = System.IO.Path.GetDirectoryName(InformesPath)
        Dim Archivo As New IO.FileInfo(Result & "\ElriVo.xml")
        Dim ArchivoXML As New System.Xml.XmlDocument
        ArchivoXML.Load(Archivo.FullName)
        For Each Nodo As Xml.XmlNode In ArchivoXML("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidas" Then
                    ' A minimized form is stored as "0" as well, and Configuraciones maps anything
                    ' but "1" to Normal, so the form reopens either maximized or normal.
                    If WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ArchivoXML.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by type name and hooks Salir to each one's KeyPress.
    ''' Load calls it with the form itself.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim MiFuncion As New Funcion.Funcion
        ' Each size is the shared TAMANO value plus a quarter point. For example, a TAMANO1 of 8
        ' gives 8.25 pt text in the input controls.
        Dim fuentetextos As Single = Principal.TAMANO1 + 0.25
        Dim fuentetitulos As Single = Principal.TAMANO2 + 0.25
        Dim fuentebotones As Single = Principal.TAMANO3 + 0.25
        Dim fuentelabels As Single = Principal.TAMANO4 + 0.25
        Dim ctl As Windows.Forms.Control
        ' The loop does not recurse. Controls placed inside a GroupBox or another container keep
        ' their designer font and colour and do not get the Esc handler from here.
        For Each ctl In elControl.Controls
            ' This is added alongside any KeyPress handler declared with Handles, so both run for
            ' the same key.
            AddHandler ctl.KeyPress, AddressOf Salir
            ' Controls are matched by their simple class name, so a derived control with a
            ' different class name is not restyled. Option Compare Text makes the name match
            ' case-insensitive.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" _
                 Or ctl.GetType.Name = "CheckedListBox" Or ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", fuentetextos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR value is split into red, green and blue by the Funcion helpers and
                ' rebuilt as an opaque Color through FromArgb.
                ctl.ForeColor = System.Drawing.Color.FromArgb(MiFuncion.ColorRed(CONCOLOR1), MiFuncion.ColorGreen(CONCOLOR1), MiFuncion.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", fuentetitulos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(MiFuncion.ColorRed(CONCOLOR2), MiFuncion.ColorGreen(CONCOLOR2), MiFuncion.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", fuentetextos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(MiFuncion.ColorRed(CONCOLOR4), MiFuncion.ColorGreen(CONCOLOR4), MiFuncion.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", fuentebotones, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(MiFuncion.ColorRed(CONCOLOR3), MiFuncion.ColorGreen(CONCOLOR3), MiFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character 27) and leaves every other key untouched, so it can
    ''' coexist with the field-specific KeyPress handlers.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim n As Short
        n = Asc(e.KeyChar)
        If n = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup through WinPopup1.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means there is nothing to report. Callers such as the date handlers can
        ' therefore pass a control's Mensaje straight through without checking it first.
        If mensaje_desplegar = "0" Then Exit Sub
        Me.WinPopup1.WinPopupTitulo = "ElriVo"
        Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
        Me.WinPopup1.WinPopupAutoHide = True
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupAutoShow = True
        Me.WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips, then attaches Salir to the form's own KeyPress. Load calls
    ''' it once; each further call would add one more handler.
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
        Label8.Text = "Desde Vendedor"
        Label10.Text = "Hasta Vendedor"
        Label29.Text = "Desde Segmento"
        Label35.Text = "Hasta Segmento"
        GroupBox1.Text = "Venta"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets every filter and description label to its starting state, then reloads the default
    ''' currency and its rate. It is used by Load and by the Limpiar button.
    ''' </summary>
    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        Fecha1.Text = ""
        ' Fecha1 is emptied while Fecha2 is set to today. When only Fecha2 yields a FechaCadena,
        ' ArmarCondicion adds just a "<=" bound on V.FECHAVENTA.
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
        Label9.Text = ""
        Label13.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label36.Text = ""
        Label37.Text = ""

        ' TextBox7 was cleared above, so the default currency, its key in Tag and today's rate are
        ' loaded again before focus returns to the first field.
        MonedaPredeterminada() 'buscar el predetermindado para la moneda
        MonedaCotizacion()
        TextBox2.Focus()
        FlatRadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Loads the company's default currency, chosen by the PRIORIDAD column, into TextBox7 and
    ''' Label15 through data bindings, then fetches its rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' A control cannot hold two bindings for the same property, so the old bindings are
            ' removed first. Without this, a second call would throw when adding.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            ' The binding paths address the first table of the returned DataSet, named "Table".
            ' The Tag binding carries CODMONEDA, the internal key that MonedaCotizacion,
            ' DecimalMoneda and SimboloMoneda read.
            Label15.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
        Finally
            ' This runs whether the query succeeded, returned no row or threw, so each of those
            ' cases that leaves the box empty ends with the same notice.
            If TextBox7.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the SIMBOLO column of the currency whose key is in TextBox7.Tag and keeps it in
    ''' SimbolosMoneda.
    ''' </summary>
    Private Sub SimboloMoneda()
        Dim simbolo As String
        simbolo = sentFuncion.Descripcion_Tabla("SIMBOLO", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        SimbolosMoneda = simbolo
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda1 with today's Cotizacion1Venta rate for the currency in TextBox7.Tag,
    ''' reporting when none is stored.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' The rate is always requested for today's date, independent of the date range chosen
            ' for the report.
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the rate into the box. Clearing it right after leaves that
            ' value as plain text that the user can overwrite without touching the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            Dim num As Decimal
            TxtMoneda1.DataBindings.Clear()
            ' Converting the text to Decimal throws when the box is empty or not numeric, which
            ' skips TextoSQL. Only the empty case is then reported by Finally.
            num = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Sets CanDecimales to 0 when the currency's DECIMALES is "0" and to the global
    ''' CANDECIMALESIMPORTE otherwise. For example, a currency storing "2" gets CANDECIMALESIMPORTE,
    ''' not 2.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim dec As String
        dec = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        If dec = "0" Then
            CanDecimales = 0
        Else
            CanDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so typed text stays a single SQL string literal. For example, O'Neil
    ''' becomes O''Neil inside the quotes added by ArmarCondicion.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Selects all the text before focusing, so the user can replace a rejected value just by
    ''' typing.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    ''' <summary>
    ''' Order matters here. Styling and Esc hooks come first, then default values, then captions,
    ''' and the saved window state and colours are applied last.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        Texto()
        ' An exception from Configuraciones leaves Load at this point, so the MonedaPredeterminada
        ' call below does not run.
        Configuraciones()
        MonedaPredeterminada()
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Filters are checked before condiciones is rebuilt. When Validaciones returns False,
    ''' condiciones keeps the previous text and the report is not produced.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenIVA()
        End If
    End Sub
    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    ''' <summary>
    ''' Client lower bound: it accepts only the listed characters, moves to TextBox4 on Enter and
    ''' opens the client search on '*'.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        ' The allowed set is letters including ñ and accented vowels, digits, / & # @, backspace
        ' (8), Enter, space and '*'.
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        ' A key that is not in the set makes N 0, and the last line then marks it handled so it
        ' never reaches the box. For example, '-' (45) is swallowed, while '7' passes on to the
        ' control.
        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then TextBox4.Focus()
        End If
        ' '*' (42) opens the search dialog, then N is zeroed so the asterisk itself is not typed
        ' into the box.
        If N = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "", "")
            ' Campo_clave_tablas is the shared search result. A value of 0 means nothing was
            ' chosen and clears the field. Otherwise the key goes to Tag, and the visible number
            ' and the name are read back from CLIENTES.
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label7.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Opens the BuscarCodigo dialog for one table and leaves the chosen key in Campo_clave_tablas,
    ''' which is 0 when the dialog is closed any way other than OK.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim DsBuscar As New BuscarCodigo
        Dim MiFuncion As New Funcion.Funcion

        ' Reset first, so a cancelled search reports 0 rather than the key from an earlier search.
        Campo_clave_tablas = 0
        ' The dialog receives its table and column names through these shared variables, so they
        ' must be set before ShowDialog.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        DsBuscar.Text = nombre_tabla
        DsBuscar.ShowDialog()
        If DsBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = DsBuscar.ResultadoBusqueda
            Campo_clave_tablas = Resultado.codBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here once
        ' the result has been read.
        DsBuscar.Dispose()

    End Sub

    ''' <summary>
    ''' Client upper bound: the same filtering and '*' search as TextBox3_KeyPress, except that
    ''' Enter moves to TextBox12 and the name fills Label17.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then TextBox12.Focus()
        End If
        If N = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label17.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label17.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Report currency box: it has no character filter, so every key other than Enter and '*'
    ''' reaches the box. '*' stores the chosen CODMONEDA in Tag, which the rate lookup reads on
    ''' validation.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TxtMoneda1.Focus()
        If N = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""

            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' '*' shows whatever message the date control reports, and Mensaje ignores "0". The key is not
    ''' marked handled, so the date control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then Fecha2.Focus()
        If N = 42 Then Mensaje(Fecha1.Mensaje)

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox11, the lower document-type bound, continuing the Enter chain.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox11.Focus()
        If N = 42 Then Mensaje(Fecha2.Mensaje)

    End Sub

    ''' <summary>
    ''' Upper document-type bound. Enter moves on to the client range in TextBox3, and '*' fills the
    ''' field from TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox3.Focus()
        If N = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            If Campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Lower document-type bound. ArmarCondicion uses this box for "&gt;=" and TextBox10 for
    ''' "&lt;=".
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox10.Focus()
        If N = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            If Campo_clave_tablas = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label24.Text = ""
            Else
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label24.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower currency bound, filled from MONEDA by '*'. Enter moves to TextBox13.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox13.Focus()
        If N = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label21.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Upper currency bound. Enter moves to TextBox7, the currency used for the report amounts.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox7.Focus()
        If N = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
                TextBox13.Tag = 0
                TextBox13.Text = ""
                Label23.Text = ""
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only Enter acts, moving to TextBox5. N is 0 only for a NUL character, so every other key is
    ''' left to the control.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox5.Focus()
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower segment bound. Unlike the other fields, the number is shown through a binding to
    ''' column NUMCODIGO of the DataSet from DsRecorrerTabla. A "0" from the description lookup is
    ''' treated as no match and blanked.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then TextBox19.Focus()
        If N = 42 Then '* para buscar
            Dim ml As New DataSet
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE")
            ' The previous binding is cleared so that binding Text to the new DataSet does not
            ' clash with the old one.
            TextBox18.DataBindings.Clear()
            ml.Dispose()
            ml.Clear()
            ml = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", ml, "Table.NUMCODIGO"))
            Label36.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
            If Label36.Text = "0" Then
                Label36.Text = ""
            End If

            ' Handled is set right here, so the asterisk never reaches the box.
            e.Handled = True
        End If
        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper segment bound, filled the same way as TextBox18. Enter jumps to cmdMostrar, which ends
    ''' the Enter chain.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        N = Asc(e.KeyChar)
        If N = 13 Then cmdMostrar.Focus()
        If N = 42 Then '* para buscar
            Dim ml As New DataSet
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE")
            TextBox19.DataBindings.Clear()
            ml.Dispose()
            ml.Clear()
            ml = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", ml, "Table.NUMCODIGO"))
            Label37.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
            If Label37.Text = "0" Then
                Label37.Text = ""
            End If

            e.Handled = True
        End If
        If N = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down move through a closed ring: TextBox2, TextBox1, Fecha1, Fecha2, TextBox11,
    ''' TextBox10, TextBox3, TextBox4, TextBox12, TextBox13, TextBox7, TxtMoneda1, TextBox5,
    ''' TextBox6, TextBox18, TextBox19 and back to TextBox2.
    ''' </summary>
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
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks a typed client number. An unknown one is cleared and gets focus back; a known one
    ''' shows the client's name.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            'cliente seleccinado no esta definido- Permite otro codigo de ruc
            If ruc = 0 Then
                ' A 0 from Validar_Tabla is taken as "no client with this NUMCLIENTE for the
                ' company".
                Label7.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox3.Text = ""
                TextBox3.Focus()

            Else
                ' The name is looked up by the typed NUMCLIENTE rather than by Tag, which still
                ' holds whatever the last '*' search left there.
                Label7.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox3_Validated, for the upper client bound and Label17.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
            'cliente seleccinado no esta definido- Permite otro codigo de ruc
            If ruc = 0 Then
                Label17.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox4.Text = ""
                TextBox4.Focus()

            Else
                Label17.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Turns the typed currency number into its CODMONEDA in Tag, refreshes the description and
    ''' rate, and falls back to the default currency when the box is empty or unknown.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        'remplaza el numero de la moneda a codigo
        If TextBox7.Text.Trim.Length > 0 Then
            Dim monneda As Double
            monneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
            'moneda seleccionada no esta definida
            If monneda = 0 Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""

                ' An unknown currency is replaced by the default currency and its rate rather than
                ' leaving the field empty.
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                ' Tag must hold the new key before MonedaCotizacion runs, because the rate lookup
                ' reads Tag.
                TextBox7.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        ' Runs on every path, so CanDecimales follows whichever currency key is left in
        ' TextBox7.Tag.
        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' Surfaces any message the date control holds after editing; "0" shows nothing.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)

    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks the upper document-type bound. An unknown code is reported, but the text stays in the
    ''' box, unlike the client fields.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Dim ruc As Boolean
            ' The typed number is trimmed and its quotes doubled, then placed in a condition that
            ' ends in "CODEMPRESA = ", with EmpCodigo passed as a separate argument.
            ruc = sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & SinComillas(TextBox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo)
            'comprobante seleccionado no esta definido
            If ruc = False Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox10.Text, EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox10_Validated, for the lower document-type bound and Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            Dim ruc As Boolean
            ruc = sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & SinComillas(TextBox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo)
            'comprobante seleccionado no esta definido
            If ruc = False Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A valid lower currency bound triggers MonedaCotizacion, which fetches the rate for
    ''' TextBox7.Tag, not for this bound.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            Dim moneda As Double
            moneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
            'moneda seleccionada no esta definida
            If moneda = 0 Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox12.Text = ""
                TextBox12.Focus()

            Else
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox12_Validated, for the upper currency bound and Label23.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            Dim moneda As Double
            moneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
            'moneda seleccionada no esta definida
            If moneda = 0 Then
                Label23.Text = ""

                Mensaje("Moneda no esta definida")
                TextBox13.Text = ""
                TextBox13.Focus()

            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' With no report currency, both the default currency and its rate are reloaded. With a
    ''' currency but an empty rate, only the rate is fetched again, so a typed rate is kept.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then MonedaCotizacion()
        End If
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Returns False at the first range whose upper bound sorts before its lower bound, after
    ''' showing a notice and focusing the offending box. It returns True when every filled pair is
    ''' in order, and a pair with one side empty is not checked.
    ''' </summary>
    Function Validaciones()
        'sucursal
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text.Trim < TextBox2.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique...")
                SeleccionaTexto(TextBox1)
                Return False
            End If
        End If
        'chequea que la fecha final sea higer que la fecha inicial
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared as DateTime values, and the check runs only when both controls
            ' yield a FechaCadena.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        'comprobante
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' TextBox11 is the lower document-type bound and TextBox10 the upper one.
            If TextBox11.Text.Trim > TextBox10.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox10)
                Return False
            End If
        End If
        'cliente
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' The codes are compared as text. For example, a lower bound "9" against an upper
            ' bound "10" is rejected, because "9" sorts after "10".
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If
        'moneda
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If TextBox12.Text.Trim > TextBox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox13)
                Return False
            End If
        End If
        'vendedor
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then

            If TextBox5.Text.Trim > TextBox6.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox6)
                Return False
            End If
        End If
        'segmento
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            ' Segments are compared by value when both sides are numeric. For example, 9 to 10
            ' passes, because Val gives 9 > 10 = False, while the text fallback below would order
            ' them as strings.
            If IsNumeric(TextBox18.Text) And IsNumeric(TextBox19.Text) Then
                If Val(TextBox18.Text) > Val(TextBox19.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            Else
                If TextBox18.Text > TextBox19.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Turns each filled pair of bounds into SQL fragments on the aliased columns. Both bounds give
    ''' "&gt;= and &lt;=", one bound gives a single open-ended comparison, and an empty pair adds
    ''' nothing. The result is appended to condiciones.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""

        ' Example: TextBox3 "100" with TextBox4 empty matches only the second test and adds " AND
        ' CL.NUMCLIENTE >= '100' ". The three tests exclude each other, so at most one fragment is
        ' added per pair.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE >= '" & SinComillas(TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE >= '" & SinComillas(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND CL.NUMCLIENTE <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If
        'condiciones de las monedas
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & SinComillas(TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & SinComillas(TextBox13.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA <= '" & SinComillas(TextBox13.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The branch range reads TextBox2 as the ">=" bound and TextBox1 as the "<=" bound.
            condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & SinComillas(TextBox2.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox1.Text.Trim) & "' "
        End If
        If TextBox2.Text.Trim.Length <> 0 And TextBox1.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & SinComillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox1.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND S.NUMSUCURSAL <= '" & SinComillas(TextBox1.Text.Trim) & "' "
        End If
        'Comprobante
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' The document-type range reads TextBox11 as the ">=" bound and TextBox10 as the "<="
            ' bound.
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & SinComillas(TextBox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & SinComillas(TextBox10.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & SinComillas(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & SinComillas(TextBox10.Text.Trim) & "' "
        End If
        'segmento
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & SinComillas(TextBox18.Text.Trim) & "' AND RP.NUMRUBROCLIENTE <= '" & SinComillas(TextBox19.Text.Trim) & "' "
        End If
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & SinComillas(TextBox18.Text.Trim) & "' "
        End If
        If TextBox18.Text.Trim.Length = 0 And TextBox19.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND RP.NUMRUBROCLIENTE <= '" & SinComillas(TextBox19.Text.Trim) & "' "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends. FechaCadena is inserted unchanged inside CAST, so its
            ' format must be one the server parses as a date.
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        'VENDEDOR
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & SinComillas(TextBox5.Text.Trim) & "' AND VE.NUMVENDEDOR <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & SinComillas(TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND VE.NUMVENDEDOR <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        End If
        ''condiciones de ventas
        If FlatRadioButton1.Checked = False Then
            If FlatRadioButton2.Checked = True Then
                ' ISNULL counts sales with no MODALIDADPAGO as 0, so they are included under cash.
                condiciones = condiciones & " AND ISNULL(V.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked = True Then
                condiciones = condiciones & " AND ISNULL(V.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lower branch bound: the same character filter and '*' search as the client boxes, against
    ''' SUCURSAL. Enter moves to TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then TextBox1.Focus()
        End If
        If N = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label6.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper branch bound. Enter moves to Fecha1, and the description fills Label5.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then Fecha1.Focus()
        End If
        If N = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label5.Text = ""
            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower seller bound. After a '*' search it takes the number and description from the shared
    ''' Campo_numero_tablas and Campo_descripcion_tablas instead of querying VENDEDOR again.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then TextBox6.Focus()
        End If
        If N = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label9.Text = ""
            Else
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper seller bound, filled like TextBox5. Enter moves on to the segment range in TextBox18.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        'Permite realizar ciertas rutinas de acuerdo al caracter presionado
        Dim N As Short
        Dim blanco As Object
        N = Asc(e.KeyChar)
        blanco = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"

        If InStr(blanco, Chr(N), CompareMethod.Text) = 0 Then
            N = 0
        Else
            If N = 13 Then TextBox18.Focus()
        End If
        If N = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label13.Text = ""
            Else
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas

            End If
            N = 0
        End If
        If N = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up from the first field wraps to TextBox19, the last field of the ring.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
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
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last field wraps back to TextBox2.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An unknown branch number is reported and cleared, but focus is not forced back as it is for
    ''' clients and currencies.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            'sucursal seleccionada no esta definida
            If ruc = 0 Then
                Label6.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox2.Text = ""

            Else
                Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            End If
        Else
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox2_Validated, for the upper branch bound and Label5.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            'sucursal seleccionada no esta definida
            If ruc = 0 Then
                Label5.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox1.Text = ""

            Else
                Label5.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            End If
        Else
            Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed seller number against VENDEDOR. An unknown number is cleared and a known one
    ''' shows its trimmed description.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox5.Text, EmpCodigo)
            'vendedor seleccionado no esta definido
            If ruc = 0 Then
                Label9.Text = ""
                Mensaje("Vendedor no esta definido")
                TextBox5.Text = ""

            Else
                Label9.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "NUMVENDEDOR", TextBox5.Text, EmpCodigo)
            End If
        Else
            Label9.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox5_Validated, for the upper seller bound and Label13.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            Dim ruc As Double
            ruc = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox6.Text, EmpCodigo)
            'vendedor seleccionado no esta definido
            If ruc = 0 Then
                Label13.Text = ""
                Mensaje("Vendedor no esta definido")
                TextBox6.Text = ""

            Else
                Label13.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "NUMVENDEDOR", TextBox6.Text, EmpCodigo)
            End If
        Else
            Label13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Stores the Validar_Tabla result in Tag and the description in Label36. A "0" description is
    ''' reported as a missing code, but the typed text stays in the box.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text.Trim.Length > 0 Then
            TextBox18.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox18.Text, EmpCodigo, True)
            Label36.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox18.Text, EmpCodigo)
            If Label36.Text = "0" Then
                Mensaje("Codigo no existe")
                Label36.Text = ""
            End If
        Else
            Label36.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox18_Validated, for the upper segment bound and Label37.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            TextBox19.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox19.Text, EmpCodigo, True)
            Label37.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox19.Text, EmpCodigo)
            If Label37.Text = "0" Then
                Mensaje("Codigo no existe")
                Label37.Text = ""
            End If
        Else
            Label37.Text = ""
        End If
    End Sub

End Class
End Namespace
