' Collects ranges of branch, seller, remission number and voucher type, a return or annulment date
' range, and a currency with its exchange rate, then shows a Crystal report of annulled
' remissions. At load the form clears and fills its fields through Limpiar, sets captions and the
' Escape handler in Texto, applies saved window state and gradient colours from an XML file beside
' the assembly, and loads the default currency and its rate. Up/Down and Enter move focus through
' a fixed ring of fields, and '*' opens a lookup that fills a field and its description label.
' Validated handlers check each value and show messages. cmdMostrar turns the fields into an SQL
' fragment in condiciones and passes it with the raw values to Principal.informe. Closing writes
' the window state and colours back to the same file.
Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace Stock
Partial Public Class RangoRemisonesAnuladas
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    Dim decimales As Integer
    ''' <summary>
    ''' Decimal count passed to the report. DecimalMoneda sets it to 0 when the selected currency's
    ''' DECIMALES lookup returns "0", and to Principal.CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' SQL filter rebuilt from scratch by each ArmarCondicion call. Every clause starts with " AND
    ''' ", and the string stays empty when no range field is filled.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Colour names written back to the settings file on closing. ColorChanged and _Closing assign them.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Used only by Limpiar for its branch lookups. The other lookups in this form go through
    ''' Principal.funcion.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
 
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Color.Name is the text that
    ''' Configuraciones later passes to AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Does not call the base method, so the diagonal gradient (TopLeftColor to BottomRightColor)
    ''' replaces the normal background fill. LinearGradientBrush throws for a rectangle with zero
    ''' width or height, as when the window is minimised. The empty Catch then leaves that paint
    ''' pass unfilled instead of failing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As System.Drawing.Brush = Nothing
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush is disposed in Finally so its GDI resources are freed even when
            ' FillRectangle throws. The Nothing check covers a failed constructor.
            If Not brocha Is Nothing Then brocha.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml, which sits next to the executing
    ''' assembly. The file must exist and contain configuration/Usuario, with key and value
    ''' attributes on every add element. A key that is absent leaves the designer default in place.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is located from the assembly's own folder, so the current working
        ' directory has no effect.
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim directorio As String = ruta
        directorio = Path.GetDirectoryName(ruta)
        Dim archivo As New FileInfo(directorio & "\ElriVo.xml")
        Dim documento As New XmlDocument
        ' Clearing the resolver stops Load from fetching external DTDs or entities named in the
        ' file.
        documento.XmlResolver = Nothing
        ' Nothing here catches a missing or malformed file. The exception leaves Configuraciones
        ' and ends _Load before MonedaPredeterminada and the final Focus call.
        documento.Load(archivo.FullName)
        Dim nodo As XmlNode
        ' The indexers return Nothing when either element is absent, and For Each over Nothing
        ' throws. Child nodes other than add elements, such as comments, are skipped by the Name
        ' check.
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Keys are built from the form's Name. For a form named X, the entries are X for
                ' window state and XColor1 and XColor2 for the colours. Only a value of "1"
                ' maximises the form, and any other value restores Normal.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                ' These are separate Ifs rather than ElseIf. Because the three keys differ, at
                ' most one of them can match a given node.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file and updates only add entries that already carry the matching keys, then
    ''' saves. A key missing from the file is never created, so that setting is never stored. Color1
    ''' and Color2 are refreshed first because ColorChanged may never have run, which would leave
    ''' them Nothing when they are written.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim directorio As String = ruta
        directorio = Path.GetDirectoryName(ruta)
        Dim archivo As New FileInfo(directorio & "\ElriVo.xml")
        Dim documento As New XmlDocument
        documento.XmlResolver = Nothing
        documento.Load(archivo.FullName)
        Dim nodo As XmlNode
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only Maximized writes "1". A form closed while minimised writes "0" and
                    ' reopens Normal.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Save overwrites the whole file. A load or save failure is not caught, so it surfaces
        ' from the Closing event.
        documento.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached by Texto to the form's own KeyPress, so it sees only presses the form receives. 27
    ''' is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Close()
    End Sub

    ''' <summary>
    ''' Has two modes, chosen by the string "NULL" in Principal.SucCodigoPertenece. With "NULL",
    ''' both branch boxes are cleared and left editable. Otherwise both are set to that one branch
    ''' and made read-only, so the branch range covers a single branch and '*' lookups on them are
    ''' skipped. ReadOnly is not set back to False in the "NULL" branch. The remaining fields are
    ''' then reset for either mode.
    ''' </summary>
    Public Sub Limpiar()
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' Takes two lookups: the first turns the branch code into its NUMSUCURSAL for display,
            ' and the second turns that number into the description. Tag keeps the code itself.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursalDesde.Tag = Principal.SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, Principal.EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            txtVendedorDesde.Focus()
        End If
        TextBox2.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        txtVendedorDesde.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        CheckBox1.Checked = False
        ' Both dates default to today, so an unchanged form filters a single day.
        Fecha1.Text = Now.ToShortDateString()
        Fecha2.Text = Now.ToShortDateString()
        ' Refills the currency and rate cleared just above. During load this runs here and again
        ' from _Load.
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a typed value stays inside its SQL literal. For example, O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each Desde/Hasta pair gives one of three clauses on trimmed text: both filled gives &gt;=
    ''' and &lt;=, only Desde gives &gt;=, and only Hasta gives &lt;=. An empty pair adds nothing.
    ''' For example, branch "2" to "" yields " AND S.NUMSUCURSAL &gt;= '2'". The aliases S, VE, R
    ''' and TC must exist in the query that receives the fragment.
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        If txtNumSucursalDesde.Text.Trim().Length <> 0 And txtNumSucursalHasta.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & Comillas(txtNumSucursalDesde.Text.Trim()) & "'  AND S.NUMSUCURSAL <= '" & Comillas(txtNumSucursalHasta.Text.Trim()) & "'"
        If txtNumSucursalDesde.Text.Trim().Length <> 0 And txtNumSucursalHasta.Text.Trim().Length = 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & Comillas(txtNumSucursalDesde.Text.Trim()) & "'"
        If txtNumSucursalDesde.Text.Trim().Length = 0 And txtNumSucursalHasta.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL <= '" & Comillas(txtNumSucursalHasta.Text.Trim()) & "'"
        If txtVendedorDesde.Text.Trim().Length <> 0 And TextBox4.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & Comillas(txtVendedorDesde.Text.Trim()) & "'  AND VE.NUMVENDEDOR <= '" & Comillas(TextBox4.Text.Trim()) & "'"
        If txtVendedorDesde.Text.Trim().Length <> 0 And TextBox4.Text.Trim().Length = 0 Then condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & Comillas(txtVendedorDesde.Text.Trim()) & "'"
        If txtVendedorDesde.Text.Trim().Length = 0 And TextBox4.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND VE.NUMVENDEDOR <= '" & Comillas(TextBox4.Text.Trim()) & "'"
        If TextBox9.Text.Trim().Length <> 0 And TextBox2.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND R.NUMREMISIONCLIENTE>= '" & Comillas(TextBox9.Text.Trim()) & "'  AND R.NUMREMISIONCLIENTE <= '" & Comillas(TextBox2.Text.Trim()) & "'"
        If TextBox9.Text.Trim().Length <> 0 And TextBox2.Text.Trim().Length = 0 Then condiciones = condiciones & " AND R.NUMREMISIONCLIENTE >= '" & Comillas(TextBox9.Text.Trim()) & "'"
        If TextBox9.Text.Trim().Length = 0 And TextBox2.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND R.NUMREMISIONCLIENTE <= '" & Comillas(TextBox2.Text.Trim()) & "'"
        If TextBox5.Text.Trim().Length <> 0 And TextBox6.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & Comillas(TextBox5.Text.Trim()) & "'  AND TC.NUMTIPOCOMPRO <= '" & Comillas(TextBox6.Text.Trim()) & "'"
        If TextBox5.Text.Trim().Length <> 0 And TextBox6.Text.Trim().Length = 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & Comillas(TextBox5.Text.Trim()) & "'"
        If TextBox5.Text.Trim().Length = 0 And TextBox6.Text.Trim().Length <> 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & Comillas(TextBox6.Text.Trim()) & "'"
        ' Unchecked, the dates filter R.FECHADEVOLUCION. Checked ("Fecha Anulación"), a remission
        ' passes only if AUDITORIAMOVIMIENTOS holds at least one REMISIONCLIENTE row for the same
        ' number with ELIMINAR = 1, an observation containing ANULACIÓN, and a date in range. An
        ' empty FechaCadena drops that side of the range in both modes.
        If Not CheckBox1.Checked Then
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones & " AND R.FECHADEVOLUCION BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condiciones = condiciones & " AND R.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones & " AND R.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        Else
            ' Time suffixes widen the dates to whole days. With Fecha1 = Fecha2, an audit row
            ' stamped late that same day still counts. RTRIM on both sides means trailing spaces
            ' in either number column do not block a match, and COUNT > 0 serves as an existence
            ' test.
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones & " AND (SELECT COUNT(AM.NUMERO) FROM AUDITORIAMOVIMIENTOS AM WHERE AM.MOVIMIENTO = 'REMISIONCLIENTE' AND AM.ELIMINAR = 1 AND AM.OBSERVACION LIKE '%ANULACIÓN%' AND RTRIM(AM.NUMERO) = RTRIM(R.NUMREMISIONCLIENTE)  AND AM.FECHA BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:000' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME)) > 0 "
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condiciones = condiciones & " AND (SELECT COUNT(AM.NUMERO) FROM AUDITORIAMOVIMIENTOS AM WHERE AM.MOVIMIENTO = 'REMISIONCLIENTE'  AND AM.ELIMINAR = 1 AND AM.OBSERVACION LIKE '%ANULACIÓN%' AND RTRIM(AM.NUMERO) = RTRIM(R.NUMREMISIONCLIENTE)  AND AM.FECHA >= CAST('" & Fecha1.FechaCadena & " 00:00:000'AS DATETIME)) > 0 "
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones & " AND (SELECT COUNT(AM.NUMERO) FROM AUDITORIAMOVIMIENTOS AM WHERE AM.MOVIMIENTO = 'REMISIONCLIENTE'  AND AM.ELIMINAR = 1 AND AM.OBSERVACION LIKE '%ANULACIÓN%' AND RTRIM(AM.NUMERO) = RTRIM(R.NUMREMISIONCLIENTE)  AND AM.FECHA <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME)) > 0"
        End If
    End Sub

    ''' <summary>
    ''' Reads TextBox7.Text as the currency number, so the currency must be set first. TxtMoneda1
    ''' gets 0 decimals when the company has no decimal setting and CANDECIMALESIMPORTE otherwise.
    ''' canDecimales follows the currency's own DECIMALES value.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltip. The TxtMonedaDecimales value set here is overwritten at load
    ''' when the next MonedaPredeterminada call reaches DecimalMoneda.
    ''' </summary>
    Public Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha "
        Label6.Text = "Desde Comprobante"
        Label5.Text = "Hasta Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        Label9.Text = "Desde Vendedor"
        Label10.Text = "Hasta Vendedor"
        CheckBox1.Text = "Fecha Anulación"
        cmdMostrar.Text = "&Mostrar"
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        ' Each call adds another subscription, so Texto must run only once per form instance or
        ' Escape would run Salir several times.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' AsignarEventos runs before any field is filled. Configuraciones comes after the fields are
    ''' set, so only window state and colours change. MonedaPredeterminada runs last so the currency
    ''' and rate reflect the finished setup.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' The KeyDown handlers form one ring. Down runs branch Desde, branch Hasta, seller Desde,
    ''' seller Hasta, remission Desde (TextBox9), remission Hasta (TextBox2), voucher Desde
    ''' (TextBox5), voucher Hasta (TextBox6), currency (TextBox7), rate (TxtMoneda1), Fecha1,
    ''' Fecha2, and back to branch Desde. Up runs the ring backwards. Adding a field means updating
    ''' both neighbours here and in the KeyPress handlers.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalDesde.Focus()
            Case Keys.Down
                txtVendedorDesde.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                txtNumSucursalHasta.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub txtVendedorDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVendedorDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalHasta.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedorDesde.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtNumSucursalDesde.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter (13) follows the same ring, and '*' (42) opens a remission lookup. A returned key of
    ''' "0" means nothing was chosen and leaves the box unchanged. This box takes
    ''' Campo_descripcion_tablas, and NUMREMISIONCLIENTE sits in the argument position that the
    ''' other lookups fill with a description column. e.Handled keeps the '*' out of the text.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("REMISIONCLIENTE", "NUMREMISIONCLIENTE", "CODREMISIONCLIENTE", "CONVERT(VARCHAR(10),FECHADEVOLUCION,103)", "Buscar REMISIONCLIENTE", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then TextBox9.Text = MdBuscador.Campo_descripcion_tablas
            e.Handled = True
        End If
        ' KeyAscii is never reassigned in this handler, so this catches only a null character.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then txtVendedorDesde.Focus()
        ' Skipped when Limpiar has locked the branch, so a locked box keeps its value.
        If KeyAscii = 42 And Not txtNumSucursalHasta.ReadOnly Then
            ' Zeroing KeyAscii makes the final check mark the event handled, which keeps '*' out
            ' of the box. Handlers that do not zero it set e.Handled directly instead.
            KeyAscii = 0
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtNumSucursalHasta.Text = MdBuscador.Campo_numero_tablas
                lblDescripSucursalHasta.Text = MdBuscador.Campo_descripcion_tablas
                ' The lookup can return "0" as a description, which is shown as blank.
                If lblDescripSucursalHasta.Text = "0" Then lblDescripSucursalHasta.Text = ""
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then txtNumSucursalHasta.Focus()
        If KeyAscii = 42 And Not txtNumSucursalDesde.ReadOnly Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtNumSucursalDesde.Text = MdBuscador.Campo_numero_tablas
                lblDescripSucursalDesde.Text = MdBuscador.Campo_descripcion_tablas
                If lblDescripSucursalDesde.Text = "0" Then lblDescripSucursalDesde.Text = ""
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("REMISIONCLIENTE", "NUMREMISIONCLIENTE", "CODREMISIONCLIENTE", "CONVERT(VARCHAR(10),FECHADEVOLUCION,103)", "Buscar REMISIONCLIENTE", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then TextBox2.Text = MdBuscador.Campo_descripcion_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtVendedorDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVendedorDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtVendedorDesde.Text = MdBuscador.Campo_numero_tablas
                Label11.Text = MdBuscador.Campo_descripcion_tablas
                If Label11.Text = "0" Then Label11.Text = ""
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
                If Label12.Text = "0" Then Label12.Text = ""
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on the last date moves to cmdMostrar instead of wrapping round the ring as Down
        ' does.
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas
                If Label13.Text = "0" Then Label13.Text = ""
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label14.Text = MdBuscador.Campo_descripcion_tablas
                If Label14.Text = "0" Then Label14.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label15.Text = MdBuscador.Campo_descripcion_tablas
                If Label15.Text = "0" Then Label15.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Binding pushes the first row of the default-currency result into Label15.Text, TextBox7.Text
    ''' and TextBox7.Tag (CODMONEDA). Clearing the bindings right after keeps those values as plain
    ''' properties, no longer tied to ds. "Table" is the default name DataAdapter.Fill gives the
    ''' first table. Any failure is swallowed, and the Finally check still warns whenever no
    ''' currency number ended up in TextBox7.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            ' Reached only when the bindings succeed, so a failed default lookup also skips the
            ' rate reload.
            MonedaCotizacion()
        Catch ex As Exception
        Finally
            If TextBox7.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' DecimalMoneda runs first so the decimal settings match the currency before the rate is
    ''' loaded. The rate is for the code in TextBox7.Tag on Fecha2's date. It is fetched only when
    ''' the currency is loaded or validated, so a later change to Fecha2 keeps the earlier rate. A
    ''' failed conversion or query is swallowed, and the Finally check reports an empty rate.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            DecimalMoneda()
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox7.Tag), Fecha2.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The text returned by descripcion_rango is passed straight to Principal.Mensaje.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo), Nothing)
    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo), Nothing)
        ' The order check runs only when Hasta is validated, so a later edit of Desde is not
        ' rechecked. Numeric pairs are compared with Val because a string comparison would put "9"
        ' after "10". Any other pair uses ordinary string comparison. On failure focus returns to
        ' Desde, and the value is not changed.
        If txtNumSucursalDesde.Text.Trim().Length <> 0 And txtNumSucursalHasta.Text.Trim().Length <> 0 Then
            If IsNumeric(txtNumSucursalDesde.Text) And IsNumeric(txtNumSucursalHasta.Text) Then
                If Val(txtNumSucursalDesde.Text) > Val(txtNumSucursalHasta.Text) Then
                    Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    txtNumSucursalDesde.Focus()
                End If
            Else
                If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                    Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    txtNumSucursalDesde.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' An empty box skips the check. An unknown number only shows a message and still reaches
        ' ArmarCondicion.
        If TextBox2.Text.Trim().Length > 0 Then
            If Principal.funcion.Validar_Tabla_cod_string("NUMREMISIONCLIENTE", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox2.Text, Principal.EmpCodigo) = False Then
                Principal.Mensaje("No exite esa factura", Nothing)
            End If
        End If
    End Sub

    Private Sub txtVendedorDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedorDesde.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtVendedorDesde, Label11, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim().Length > 0 Then
            If Principal.funcion.Validar_Tabla_cod_string("NUMREMISIONCLIENTE", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox9.Text, Principal.EmpCodigo) = False Then
                Principal.Mensaje("No existe esa factura", Nothing)
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label13, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label14, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' After validation, a non-empty number reloads the rate for that currency, and an emptied box
    ''' brings back the default currency.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), Nothing)
        If TextBox7.Text.Trim() <> "" Then
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Builds a new viewer and report on every click. ArmarCondicion must run before the data call
    ''' because condiciones is read as its last argument. CLng(TextBox7.Tag) needs a convertible
    ''' currency code, and nothing here catches a failed conversion or data call.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.InfRemisionesAnuladasVertical
        ArmarCondicion()
        Principal.reporte.SetDataSource(Principal.informe.InfRemisionesAnuladas(Fecha1.FechaCadena, Fecha2.FechaCadena, txtNumSucursalDesde.Text, txtNumSucursalHasta.Text, TextBox9.Text, TextBox2.Text, Label15.Text, TextBox5.Text, TextBox6.Text, TxtMoneda1.Text, CLng(TextBox7.Tag), lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Label13.Text, Label14.Text, canDecimales, Label11.Text, Label12.Text, condiciones))
        ' Show is non-modal, so the range form stays usable. Each click opens another viewer, and
        ' Principal.Ver refers only to the newest one.
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        ' Focus ends on branch Desde even when Limpiar has locked it and moved focus to the seller
        ' box.
        txtNumSucursalDesde.Focus()
    End Sub
End Class
End Namespace
