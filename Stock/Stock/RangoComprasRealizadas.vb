' On load, the form applies fonts and colours, clears the fields, sets captions, applies saved
' window settings and loads the default currency, in that order. Escape on any control placed
' directly on the form closes it. Most lookup boxes follow one pattern: Enter moves focus, an
' asterisk opens an MdBuscador lookup, and Validated checks the typed number and fills its
' description label. The currency box's Tag, the rate boxes and canDecimales are shared state that
' MonedaPredeterminada, DecimalMoneda and MonedaCotizacion refresh together. The show button runs
' Validaciones, then ArmarCondicion, then InformeComprasRealizadas, which reads the fields the
' first two leave behind.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports Funcion.Sistema

Namespace Stock
''' <summary>
''' Filter screen for the purchases-per-company report. It validates the ranges, turns them into a
''' SQL condition string and opens the report in a maximised viewer. Window state and gradient
''' colours persist in ElriVo.xml next to the assembly.
''' </summary>
Partial Public Class RangoComprasRealizadas
    ''' <summary>
    ''' Supplies the report's data set. InformeComprasRealizadas is its only caller here and hands
    ''' it the schema path, the filter strings, the currency values and the three check-box flags.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Lookup helper behind the table-backed Validated handlers and the currency routines. Each
    ''' call here passes Principal.EmpCodigo, so every lookup stays within the current company.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim Color1, Color2 As String
    Dim condiciones1 As String = ""
    Dim condiciones2 As String = ""
    ''' <summary>
    ''' ArmarCondicion rebuilds this from empty on every run. Every clause it adds starts with " AND
    ''' ", so the string as a whole only works appended after an existing condition.
    ''' </summary>
    Dim condicionesCliente As String = ""

    Dim tipofecha As String
    Dim tipoFecha1 As String
    Dim tipoFecha2 As String
    ''' <summary>
    ''' Set by DecimalMoneda from the currency row's DECIMALES column: "0" gives 0, and any other
    ''' value gives Principal.CANDECIMALESIMPORTE. It is passed to the report as its decimal count.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Copied from TextBox7.Tag only inside MonedaPredeterminada. Choosing another currency later
    ''' through TextBox7 leaves it at the default currency's code.
    ''' </summary>
    Dim codMonedaLimiteCredito As Long
    ''' <summary>
    ''' Likewise taken only after MonedaPredeterminada's rate load, from TxtMoneda1.TxtMonedaBase.
    ''' </summary>
    Dim cotizacionLimiteCredito As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere que se llame a este método
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' This handler is the only place that assigns Color1 and Color2. Closing writes back the
    ''' pickers' current colours, named the same way.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints first so that OnPaintBackground redraws the gradient with the newly picked
        ' colours.
        Me.Refresh()
        ' Color.Name gives the known name, such as "Red", for named colours and hex digits for
        ' others. Configuraciones reads it back through Funcion.AColor, which accepts either form.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient, from the top-left picker's colour to
    ''' the bottom-right picker's colour. Mode 2 is ForwardDiagonal. The base background painting is
    ''' not called, so this fill is the entire background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Drawing.Brush
        Try
            ' An empty client area, as when the form is minimised, makes this constructor throw.
            ' The empty Catch then skips the fill for that paint.
            g = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, 2)
            e.Graphics.FillRectangle(g, Me.ClientRectangle)
        Catch

        Finally
            ' g stays Nothing when the constructor threw, hence the check before Dispose.
            If Not g Is Nothing Then g.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refresh makes the gradient stretch over the new client size instead of keeping the old fill.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Expects ElriVo.xml beside the executing assembly, with a configuration/Usuario element
    ''' whose add children carry key and value attributes. A missing file, a missing element or an
    ''' add without a key throws, and nothing here catches it.
    ''' </summary>
    Public Sub Configuraciones()
        Dim crAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fi As FileInfo
        Dim strAux As String
        Dim ruta As String
        ruta = crAssembly.Location
        strAux = ruta
        strAux = System.IO.Path.GetDirectoryName(ruta)
        ' The file is looked up next to the assembly running this code, not in the working
        ' directory.
        fi = New FileInfo(strAux & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        ' Only children named "add" are read; other nodes, such as XML comments, are skipped. Keys
        ' matching none of the three names are ignored. A repeated key lets its last entry win,
        ' because the loop never stops early.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientes" Then
                    ' Only the value "1" maximises; "0" or any other text restores Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub
    ''' <summary>
    ''' Writes the window state and the last picked colours back to ElriVo.xml, under the same file
    ''' rules as Configuraciones.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim crAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fi As FileInfo
        Dim strAux As String
        Dim ruta As String
        ruta = crAssembly.Location
        strAux = ruta
        strAux = System.IO.Path.GetDirectoryName(ruta)
        fi = New FileInfo(strAux & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        ' Only existing add entries are updated. A key missing from the file is not created, so
        ' that setting is simply not saved.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientes" Then
                    ' Minimised is stored as "0", the same as Normal, so a form closed while
                    ' minimised reopens Normal.
                    If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor2" Then

                    nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If

            End If
        Next
        ' Rewrites the whole file in place, including the entries this form did not touch.
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Only the direct children of elControl are visited; there is no recursion. Load passes Me, so
    ''' controls inside a GroupBox or panel keep their designer font and colour and get no Escape
    ''' handler. Each type-name match picks one size and one configured colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        'se crea un objeto llamado ucontrol de tipo Control
        Dim uControl As Control
        Dim clsFunc As New Funcion.Funcion
        'se declara una variable tipo float llamada 'a' a la cual se le dara el valor de tamaño 1
        Dim a As Single = CDbl(Principal.TAMANO1) + 0.25
        'se declara una variable tipo float llamada 'b' a la cual se le dara el valor de tamaño 2
        Dim b As Single = CDbl(Principal.TAMANO2) + 0.25
        'se declara una variable tipo float llamada 'c' a la cual se le dara el valor de tamaño 3
        Dim c As Single = CDbl(Principal.TAMANO3) + 0.25
        'se declara una variable tipo float llamada 'd' a la cual se le dara el valor de tamaño 4
        Dim d As Single = CDbl(Principal.TAMANO4) + 0.25
        'se crea un ciclo for para identificar los controles que pertenecen al formulario o a otros contenedores
        For Each uControl In elControl.Controls
            'se agrega un eventohandler(o manejador de eventos) que agrega un procedimiento relacionados con los controles
            AddHandler uControl.KeyPress, AddressOf Salir
            'automaticamente se cambia de color y se reemplaza el tipo de fuente a los controles enumerados en la condicion
            If uControl.GetType.Name = "TextBox" Or uControl.GetType.Name = "RadioButton" _
                Or (uControl.GetType.Name = "TxtConta") Or (uControl.GetType.Name = "FlatComboBox") Or (uControl.GetType.Name = "CheckedListBox") Or (uControl.GetType.Name = "TxtMoneda") Then
                ' Input-type controls use size a with CONCOLOR1. Labels and group boxes use b with
                ' CONCOLOR2, check boxes use a with CONCOLOR4, and buttons use c with CONCOLOR3.
                uControl.Font = New Font("Microsoft Sans Serif", a, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each channel is converted to Byte. A channel value outside 0 to 255 makes the
                ' conversion throw, which stops styling the remaining controls.
                uControl.ForeColor = _
                Color.FromArgb(CType(clsFunc.ColorRed(Principal.CONCOLOR1), Byte), CType(clsFunc.ColorGreen(Principal.CONCOLOR1), Byte), CType(clsFunc.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            If uControl.GetType.Name = "Label" Or uControl.GetType.Name = "GroupBox" Then
                uControl.Font = New Font("Microsoft Sans Serif", b, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                uControl.ForeColor = _
                Color.FromArgb(CType(clsFunc.ColorRed(Principal.CONCOLOR2), Byte), CType(clsFunc.ColorGreen(Principal.CONCOLOR2), Byte), CType(clsFunc.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If uControl.GetType.Name = "CheckBox" Then
                uControl.Font = New Font("Microsoft Sans Serif", a, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                uControl.ForeColor = _
                Color.FromArgb(CType(clsFunc.ColorRed(Principal.CONCOLOR4), Byte), CType(clsFunc.ColorGreen(Principal.CONCOLOR4), Byte), CType(clsFunc.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If uControl.GetType.Name = "Button" Then
                uControl.Font = New Font("Microsoft Sans Serif", c, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                uControl.ForeColor = _
                Color.FromArgb(CType(clsFunc.ColorRed(Principal.CONCOLOR3), Byte), CType(clsFunc.ColorGreen(Principal.CONCOLOR3), Byte), CType(clsFunc.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached by AsignarEventos; character 27 is Escape. Close raises the Closing handler, so the
    ''' window settings are saved on this path too.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' A message of "0" shows nothing, which lets the date controls' Mensaje values be passed here
    ''' unconditionally. Any other text is shown in a popup set to appear and hide on its own.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        Dim textoMensaje As String = mensaje_desplegar
        If textoMensaje <> "0" Then
            With WinPopup2
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = textoMensaje
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub
    ''' <summary>
    ''' Items.Clear runs before the two adds, so calling texto again does not duplicate the Emision
    ''' and Vencimiento entries. Emision starts checked.
    ''' </summary>
    Public Sub texto()
        Label10.Text = "Desde Sucursal"
        Label9.Text = "Hasta Sucursal"
        Label3.Text = "Desde Cliente"
        Label4.Text = "Hasta Cliente"
        Label26.Text = "Desde Comprobante"
        Label25.Text = "Hasta Comprobante"
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label11.Text = "Moneda"
        Label12.Text = "Cotizacion"
        Label50.Text = "Desde Vendedor"
        Label51.Text = "Hasta Vendedor"
        CheckedListBox1.SelectionMode = SelectionMode.One
        FlatCheckBox2.Text = "Título en todas las páginas"
        ' TxtMoneda2 still receives the second rate in MonedaCotizacion but stays hidden.
        TxtMoneda2.Visible = False
        CheckedListBox1.Items.Clear()
        CheckedListBox1.Items.Add("Emision", True)
        CheckedListBox1.Items.Add("Vencimiento", False)

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Tags left by earlier lookups are not cleared. ArmarCondicion reads only the Text of each
    ''' box, so a stale Tag never reaches the filter. FlatCheckBox1 and FlatCheckBox3 keep their
    ''' current state.
    ''' </summary>
    Public Sub limpiar()
        txtEmpresaConvenio.Text = ""
        lblEmpresaConvenio.Text = ""
        TextBox2.Text = ""
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox11.Text = ""
        TextBox10.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox7.Text = ""
        TxtMoneda1.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        Label6.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label52.Text = ""
        Label53.Text = ""
        ' Hasta Fecha is reset to today's date in dd/MM/yyyy form.
        Fecha2.Text = funFecha()
        FlatCheckBox2.Checked = False
        ' Reloads the default currency and its rate, since both boxes were emptied above.
        MonedaPredeterminada()
        Me.txtEmpresaConvenio.Focus()
    End Sub
    ''' <summary>
    ''' Each part is read from Now separately and zero-padded. Day 5 of month 3 gives "05/03/"
    ''' followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim fechaActual As String
        fechaActual = Format(Now, "dd")
        fechaActual += "/" & Format(Now, "MM")
        fechaActual += "/" & Format(Now, "yyyy")
        Return fechaActual
    End Function
    ''' <summary>
    ''' Doubling each single quote lets the value sit inside a '...' SQL literal: a'b becomes a''b.
    ''' Nothing is returned unchanged.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Loads the company's default currency, passing PRIORIDAD along with the MONEDA column names.
    ''' It binds the currency's number, description and code to TextBox7 and Label15, then refreshes
    ''' decimals and rate. Failures inside the Try are swallowed; only an empty TextBox7 afterwards
    ''' produces a message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet


            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            ' Clearing first matters because adding a second binding to an already bound property
            ' throws, and this method runs several times during the form's lifetime.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            ' "Table.X" binds to the current row of the first table, which is its first row here.
            Label15.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            ' Read right after binding, so it holds the freshly bound CODMONEDA.
            codMonedaLimiteCredito = TextBox7.Tag

            ' DecimalMoneda looks up DECIMALES by TextBox7.Text, so it must run after the bindings
            ' have filled that text.
            Call DecimalMoneda()
            Call MonedaCotizacion()
            cotizacionLimiteCredito = TxtMoneda1.TxtMonedaBase
        Catch
        Finally
            If TextBox7.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the rates of the currency in TextBox7.Tag for today's date, not for the report's
    ''' date range. Because it always uses TextBox7.Tag, TextBox12 and TextBox13 calling it refresh
    ''' the main currency's rate, not their own.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dsCotiMone As New DataSet

            dsCotiMone = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox7.Tag, funFecha())

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            ' The bindings copy the first row's sale rates into the boxes. Clearing them right
            ' after leaves those values as plain text, no longer tied to dsCotiMone.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotiMone, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsCotiMone, "Table.Cotizacion2Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As Exception
            ' Any error is shown in full in a message box. The Finally still runs and adds the
            ' missing-rate popup when TxtMoneda1 ended up empty.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & funFecha() & " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Makes two separate decisions. The rate boxes' decimal places follow the company-wide flag
    ''' from DecimalPrincipal, while canDecimales follows the selected currency's own DECIMALES
    ''' value.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim resDeci As Boolean
        resDeci = sentFuncion.DecimalPrincipal(Principal.EmpCodigo)
        If resDeci = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        Dim decMoneda As String
        decMoneda = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)


        ' Only exactly "0" gives 0. DECIMALES "2", an empty string or anything else gives
        ' Principal.CANDECIMALESIMPORTE.
        If decMoneda = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

    End Sub
    ''' <summary>
    ''' Selecting the whole text before focusing means the next keystroke replaces the rejected
    ''' value.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef cuadroTexto As TextBox)
        cuadroTexto.SelectionStart = 0
        cuadroTexto.SelectionLength = (Len(cuadroTexto.Text))
        cuadroTexto.Focus()
    End Sub
    ''' <summary>
    ''' limpiar already loads the default currency, and the last call loads it again after
    ''' Configuraciones. Configuraciones runs after the fields are filled, so a saved maximised
    ''' state applies to the populated form.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        texto()
        Configuraciones()
        MonedaPredeterminada()
        txtEmpresaConvenio.Focus()

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' A False result stops here, so no condition is built and no viewer opens.
        If Not Validaciones() Then Exit Sub

        ' Must come before the report call, which reads condicionesCliente as ArmarCondicion left
        ' it.
        Call ArmarCondicion()

        Call InformeComprasRealizadas()


    End Sub

    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to Hasta Sucursal. An asterisk (42) opens the branch lookup and is then
    ''' swallowed, so it never lands in the box. When the lookup returns key "0", the box is left
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox1.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                ' All three values come from the same lookup result: Tag gets the numeric internal
                ' key, Text the visible number and the label the description.
                TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Only a typed NUL character reaches this here. Other handlers set KeyAscii to 0
        ' themselves to drop a key.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as the Desde box. Enter moves on to Desde Cliente, and Label5 receives the
    ''' description.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox1.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same lookup pattern on the VENDEDOR table; Enter moves to Hasta Vendedor.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox17.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox17.Text = MdBuscador.Campo_numero_tablas
                Label52.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter continues to the empresa convenio box, which in turn leads to the dates.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then txtEmpresaConvenio.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox18.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox18.Text = MdBuscador.Campo_numero_tablas
                Label53.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An asterisk shows the date control's own Mensaje text instead of opening a lookup, and it is
    ''' not marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If

    End Sub
    ''' <summary>
    ''' Enter moves to the currency box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' Only characters in letras are accepted: letters including ñ and accented vowels, digits, /
    ''' &amp; # @, space, asterisk, Backspace and Enter. Any other key, such as "-", sets KeyAscii
    ''' to 0 and is dropped by the last check. Enter moves focus only after passing that filter.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim letras As Object
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ControlChars.Back _
        & ControlChars.Cr & " *"

        If InStr(CStr(letras), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            ' The lookup shows clients as surname then name and passes RUC and NUMCEDULA with
            ' their captions. The Validated handler shows name then surname, so the order in
            ' Label7 depends on how the value was entered.
            Call MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filtering and lookup as Desde Cliente; Enter moves on to Desde Comprobante.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim letras As Object
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ControlChars.Back _
        & ControlChars.Cr & " *"

        If InStr(CStr(letras), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox4.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Unlike the branch lookups, Tag keeps the key as returned (no Val), and the number and
    ''' description are re-read by code. Decimals and rate are not refreshed here;
    ''' TextBox7_Validated does that when focus leaves.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            ' Zeroing KeyAscii makes the last check mark the asterisk as handled.
            KeyAscii = 0
            Call MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same currency lookup for Desde Moneda; Enter moves to Hasta Moneda.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Call MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same currency lookup for Hasta Moneda; Enter moves to the main currency box.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Call MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter jumps straight to the show button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down move focus without marking the key handled, so the box also receives the arrow.
    ''' Going Down, these handlers chain vendedor, empresa convenio, both dates, the currency and
    ''' the rate, then wrap back to empresa convenio.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TextBox18.Focus()

        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                txtEmpresaConvenio.Focus()

        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                txtEmpresaConvenio.Focus()

            Case Keys.Down
                Fecha2.Focus()

        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()

            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up from Desde Sucursal wraps to Hasta Vendedor. Down walks through the branch, client and
    ''' voucher boxes to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TextBox1.Focus()

        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()

            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox11.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up from the currency box skips the Desde and Hasta Moneda boxes and goes to Fecha2.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox10.Focus()

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()

            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox12 is reached by keys only from TextBox13, and TextBox13 only from TextBox12. Up from
    ''' TextBox12 leads to Fecha2, and Down from TextBox13 leads to the main currency box.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()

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

    ''' <summary>
    ''' Down wraps to the empresa convenio box, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                txtEmpresaConvenio.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus has left, so it cannot hold focus. An unknown branch only blanks the label
    ''' and shows a popup; the typed text stays and still reaches ArmarCondicion.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo) = True Then
                Label6.Text = ""
                Call Mensaje("Sucursal no definido")
                Exit Sub
            End If
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
        Else
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check for Hasta Sucursal, filling Label5.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, Principal.EmpCodigo) = True Then
                Label5.Text = ""
                Call Mensaje("Sucursal no definido")
                Exit Sub
            End If
            Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, Principal.EmpCodigo)
        Else
            Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check against VENDEDOR for Desde Vendedor.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox17.Text, Principal.EmpCodigo) = True Then
                Label52.Text = ""
                Call Mensaje("Vendedor no esta definido")
                Exit Sub
            End If
            Label52.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox17.Text, Principal.EmpCodigo)
        Else
            Label52.Text = ""
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox18.Text, Principal.EmpCodigo) = True Then
                Label53.Text = ""
                Call Mensaje("Vendedor no esta definido")
                Exit Sub
            End If
            Label53.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox18.Text, Principal.EmpCodigo)
        Else
            Label53.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The date control's Mensaje is shown on every leave; Mensaje suppresses it when it is "0".
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' The description here is built as name then surname.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo) = True Then
                Label7.Text = ""
                Call Mensaje("Cliente no esta definido")
                Exit Sub
            End If
            Label7.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
        Else
            Label7.Text = ""
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo) = True Then
                Label8.Text = ""
                Call Mensaje("Cliente no esta definido")
                Exit Sub
            End If
            Label8.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo)
        Else
            Label8.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An unknown currency number and an empty box both fall back to the default currency. A known
    ''' number sets Tag to CODMONEDA as returned by the lookup, then refreshes decimals and rate in
    ''' that order.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo) = True Then
                Label15.Text = ""
                Call Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                Label15.Text = ""
                Call MonedaPredeterminada()
                Exit Sub
            Else

                ' Tag must be updated before MonedaCotizacion, which reads the currency code from
                ' it.
                TextBox7.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)
                Call DecimalMoneda()
                Call MonedaCotizacion()

            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            Call MonedaPredeterminada()

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Checked through Validar_NumCodigo with a hand-built condition. The trimmed text is quoted
    ''' inside that fragment, hence EscaparComillas.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(TextBox10.Text.Trim) & "' AND CODEMPRESA = ", Principal.EmpCodigo) = True Then
                Label19.Text = ""
                Call Mensaje("Comprobante no esta definido")
                Exit Sub
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox10.Text, Principal.EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check for Desde Comprobante, filling Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(TextBox11.Text.Trim) & "' AND CODEMPRESA = ", Principal.EmpCodigo) = True Then
                Label24.Text = ""
                Call Mensaje("Comprobante no esta definido")
                Exit Sub
            Else
                Label24.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox11.Text, Principal.EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A valid value also reloads the main rate through MonedaCotizacion.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, Principal.EmpCodigo) = True Then
                Label21.Text = ""
                Call Mensaje("Moneda no esta definida")
                Exit Sub
            End If
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, Principal.EmpCodigo)
            Call MonedaCotizacion()
        Else
            Label21.Text = ""
        End If
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, Principal.EmpCodigo) = True Then
                Label23.Text = ""
                Call Mensaje("Moneda no esta definida")
                Exit Sub
            End If
            Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, Principal.EmpCodigo)
            Call MonedaCotizacion()
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' With no currency, the default is reloaded and the rate fetched again, although
    ''' MonedaPredeterminada already fetched it once. A cleared rate is refetched for the current
    ''' currency. Decimals are refreshed on every leave.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            Call MonedaPredeterminada()
            Call MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                Call MonedaCotizacion()
            End If
        End If
        Call DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Keeps the two date types exclusive. Selecting Vencimiento (index 1) unchecks Emision; any
    ''' other selection, including none (-1), unchecks Vencimiento.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If CheckedListBox1.SelectedIndex = 1 Then
            CheckedListBox1.SetItemChecked(0, False)
        Else
            CheckedListBox1.SetItemChecked(1, False)
        End If
    End Sub


    ''' <summary>
    ''' Declared without a return type, so it returns Object holding True or False. Checks run in
    ''' order, and the first failure stops the rest after showing a popup and focusing the offending
    ''' Hasta box.
    ''' </summary>
    Public Function Validaciones()

        If Not TextBox2.Text.Trim.Length = 0 And Not TextBox1.Text.Trim.Length = 0 Then
            ' This is a string comparison: with "9" and "10", "9" > "10" is True, so that pair is
            ' rejected even though 9 is less than 10. Equal-length digit strings compare as their
            ' numbers do.
            If TextBox2.Text.Trim > TextBox1.Text.Trim Then
                Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Call SeleccionaTexto(TextBox1)
                Return False
            End If
        End If
        If Not TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Call SeleccionaTexto(TextBox4)
                Return False
            End If
        End If
        If Not TextBox11.Text.Trim.Length = 0 And Not TextBox10.Text.Trim.Length = 0 Then
            ' Here TextBox11 is the Desde comprobante and TextBox10 the Hasta.
            If TextBox11.Text.Trim > TextBox10.Text.Trim Then
                Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Call SeleccionaTexto(TextBox10)
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Compared after CDate, not as text; equal dates pass.
            If CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
                Call Mensaje("La fecha Desde debe ser menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        If Not TextBox12.Text.Trim.Length = 0 And Not TextBox13.Text.Trim.Length = 0 Then
            If TextBox12.Text.Trim > TextBox13.Text.Trim Then
                Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Call SeleccionaTexto(TextBox13)
                Return False
            End If
        End If
        If Not TextBox17.Text.Trim.Length = 0 And Not TextBox18.Text.Trim.Length = 0 Then
            ' Vendedor is the only range compared by value when both ends are numeric, so "9" and
            ' "10" pass here. Mixed or non-numeric values fall back to text comparison.
            If IsNumeric(TextBox17.Text) And IsNumeric(TextBox18.Text) Then
                If Val(TextBox17.Text) > Val(TextBox18.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                    TextBox18.Focus()
                    Return False
                End If
            Else
                If TextBox17.Text > TextBox18.Text Then
                    Call Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                    TextBox18.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Clauses cover the sucursal, cliente, empresa convenio, vendedor and fecha ranges. For each
    ''' range, both ends give BETWEEN, only Hasta gives &lt;=, only Desde gives &gt;=, and neither
    ''' adds nothing. BETWEEN includes both ends.
    ''' </summary>
    Public Sub ArmarCondicion()

        condiciones1 = ""
        condiciones2 = ""
        condicionesCliente = ""

        If TextBox2.Text.Length > 0 And TextBox1.Text.Trim.Length > 0 Then
            ' Desde "01" and Hasta "05" append " AND S.NUMSUCURSAL BETWEEN '01' AND '05'".
            condicionesCliente = condicionesCliente & " AND S.NUMSUCURSAL BETWEEN '" & EscaparComillas(TextBox2.Text) & "' AND '" & EscaparComillas(TextBox1.Text) & "'"
        End If

        If TextBox2.Text.Trim.Length = 0 And TextBox1.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox1.Text) & "'"
        End If

        If TextBox2.Text.Trim.Length > 0 And TextBox1.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente & " AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox2.Text) & "'"
        End If
        If TextBox3.Text.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND CL.NUMCLIENTE BETWEEN '" & EscaparComillas(TextBox3.Text) & "' AND '" & EscaparComillas(TextBox4.Text) & "'"
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND CL.NUMCLIENTE <= '" & EscaparComillas(TextBox4.Text) & "'"
        End If

        If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente & " AND CL.NUMCLIENTE >= '" & EscaparComillas(TextBox3.Text) & "'"
        End If

        ' The filter uses the internal code, not the typed number. The code is looked up from the
        ' current text here; a number that no company has gives 0, which matches none.
        If txtEmpresaConvenio.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND CL.CODEMPRESACONV = " & sentFuncion.Descripcion_Tabla("CODEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, Principal.EmpCodigo) & " "
        End If

        If TextBox17.Text.Length > 0 And TextBox18.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND VN.NUMVENDEDOR BETWEEN '" & EscaparComillas(TextBox17.Text) & "' AND '" & EscaparComillas(TextBox18.Text) & "'"
        End If

        If TextBox17.Text.Trim.Length = 0 And TextBox18.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente & " AND VN.NUMVENDEDOR <= '" & EscaparComillas(TextBox18.Text) & "'"
        End If

        If TextBox17.Text.Trim.Length > 0 And TextBox18.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente & " AND VN.NUMVENDEDOR >= '" & EscaparComillas(TextBox17.Text) & "'"
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The date text from FechaCadena goes into CAST(... AS DATETIME), so the database, not
            ' this code, parses it.
            condicionesCliente = condicionesCliente & " AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesCliente = condicionesCliente & " AND  V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesCliente = condicionesCliente & " AND V.FECHAVENTA   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

    End Sub
    ''' <summary>
    ''' Ensures a rate exists, resolves the report folder, turns the three check boxes into 0/1
    ''' flags, then fills the report and opens it in a maximised viewer.
    ''' </summary>
    Public Sub InformeComprasRealizadas()

        Dim s As Funcion.Sistema

        s = New Funcion.Sistema

        Dim pathE As String

        Dim infVista As VerInformes
        Dim infVerReporte As New VerInformes

        ' Reloads the rate of the chosen currency, or the default currency when none is chosen,
        ' when no base rate is set.
        If CDbl(TxtMoneda1.TxtMonedaBase) = 0 Or TxtMoneda1.Text = "" Then
            If TextBox7.Text.Trim.Length = 0 Then
                Call MonedaPredeterminada()
            Else
                Call MonedaCotizacion()
            End If
        End If

        ' A trailing "bin" is removed along with the character before it, so "...\App\bin" becomes
        ' "...\App". DsBalance.xsd is then expected in that folder.
        pathE = s.AppPath(False)
        Try
            ' A path shorter than three characters makes Substring throw; with only a Finally, the
            ' exception leaves this method.
            Dim terminacion As String = pathE.Substring(pathE.Length - 3, 3)
            If terminacion = "bin" Then
                pathE = pathE.Substring(0, pathE.Length - 4)
            End If
        Finally

        End Try

        Dim resEmpresa As Integer

        If FlatCheckBox1.Checked = False Then
            resEmpresa = 0
        Else
            resEmpresa = 1
        End If

        Dim resTitulo As Byte

        If FlatCheckBox2.Checked = False Then
            resTitulo = 0
        Else
            resTitulo = 1
        End If

        Dim resumen As Byte

        If FlatCheckBox3.Checked = False Then
            resumen = 0
        Else
            resumen = 1
        End If

        Dim informeCompras As New Reportes.infComprasRealizadas


        pathE += "\DsBalance.xsd"

        infVista = New VerInformes
        infVista.MyCrystalReportViewer1.DisplayGroupTree = infVista.MyCrystalReportViewer1.DisplayGroupTree
        ' Fecha1.Text and Fecha2.Text go to the report as display text, while the filter itself
        ' used FechaCadena. TextBox7.Tag supplies the currency code and TxtMonedaBase the rate.
        informeCompras.SetDataSource(SentInformes.InfComprasRealizadas(pathE, Principal.EmpCodigo, Principal.EmpDescripcion, lblEmpresaConvenio.Text, Me.Fecha1.Text, Me.Fecha2.Text, TextBox7.Text, condiciones1, condiciones2, condicionesCliente, TextBox7.Tag, TxtMoneda1.TxtMonedaBase, canDecimales, resEmpresa, resTitulo, resumen))
        infVista.MyCrystalReportViewer1.ReportSource = informeCompras
        infVista.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so this form stays usable and each click opens another viewer window.
        infVista.Show()

    End Sub

    ''' <summary>
    ''' Hasta Comprobante; Enter moves to Fecha1, ending the branch, client and voucher sequence.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox10.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde Comprobante; Enter moves to its Hasta box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox11.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label24.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to Fecha1. The lookup fills the number and lblEmpresaConvenio, and Tag receives
    ''' the numeric code, though ArmarCondicion looks the code up again from the text.
    ''' </summary>
    Private Sub txtEmpresaConvenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmpresaConvenio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("EMPRESACONVENIO", "DESEMPRESACONV", "CODEMPRESACONV", "NUMEMPRESACONV", "Buscar Empresa - Convenio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                txtEmpresaConvenio.Tag = Val(MdBuscador.Campo_clave_tablas)
                txtEmpresaConvenio.Text = MdBuscador.Campo_numero_tablas
                lblEmpresaConvenio.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtEmpresaConvenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmpresaConvenio.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' A valid number refreshes both the description and Tag (the code as returned by the lookup).
    ''' An unknown number blanks only the label, keeping the text and any older Tag.
    ''' </summary>
    Private Sub txtEmpresaConvenio_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmpresaConvenio.Validated
        If txtEmpresaConvenio.Text.Trim.Length > 0 Then
            If Not sentFuncion.Validar_Tabla_cod_string("NUMEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, Principal.EmpCodigo) = True Then
                lblEmpresaConvenio.Text = ""
                Call Mensaje("Empresa no esta definida")
                Exit Sub
            End If
            lblEmpresaConvenio.Text = sentFuncion.Descripcion_Tabla("DESEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, Principal.EmpCodigo)
            txtEmpresaConvenio.Tag = sentFuncion.Descripcion_Tabla("CODEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, Principal.EmpCodigo)
        Else
            lblEmpresaConvenio.Text = ""
        End If
    End Sub
    Private Sub txtEmpresaConvenio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmpresaConvenio.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
End Class
End Namespace
