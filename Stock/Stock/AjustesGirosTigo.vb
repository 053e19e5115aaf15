' Turns sales rows into stock transfers and can also delete them, using a branch, a voucher type
' and an optional date range taken from the form. The generate button validates the fields, builds
' a SQL condition fragment, then makes one single-line transfer per row that ObtenerGiros returns,
' always from the branch numbered 1308 into the chosen destination. The delete button instead
' passes each row from RecuperarGiros to Eliminar. Typed codes are resolved in the Validated
' handlers into keys kept in each TextBox's Tag, and both paths read those Tags. An XML file
' beside the assembly supplies window state and gradient colours on load and receives them again
' on closing.
Imports Funcion.Funciones
Imports BD.Datos
Imports SentTransferencias.Transferencias
Imports System.Configuration
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class AjustesGirosTigo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object used by both the generate path and the delete path.
    ''' </summary>
    Private SentTransferencias As New SentTransferencias.Transferencias
    ''' <summary>
    ''' Colour names are assigned only in ColorChanged and are written back to the XML file in
    ''' _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Set by cmdImprimir_Click from ArmarCondicion just before GenerarComprobante, which passes it
    ''' to both ObtenerGiros and ActualizarCodigo.
    ''' </summary>
    Dim condicion As String
    Dim DestSucursal As String
    ''' <summary>
    ''' Count of transfers handled in the current run; each run resets it, and its Finally block
    ''' reports it.
    ''' </summary>
    Dim Cont As Long = 0

    Public PORCCOMISION As String
    ''' <summary>
    ''' These three tables are created empty and passed to Insertar unchanged by this form.
    ''' </summary>
    Dim dtTarjeta As DataTable = New DataTable("Tarjeta")
    Dim DtSimcard As DataTable = New DataTable("Simcard")
    Dim DtDsn As DataTable = New DataTable("Dsn")
    ''' <summary>
    ''' Replaced by MakeTable for every reader row, so each Insertar or Eliminar call receives a
    ''' table with exactly one line.
    ''' </summary>
    Dim detTransferencias As DataTable = New DataTable("Transferencia")
    ''' <summary>
    ''' Overwritten before every Insertar call with the ULTIMO value read from DETPC.
    ''' </summary>
    Dim NumeroSugerido As String = ""


    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the colour names are kept for saving
    ''' on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Errors
    ''' are swallowed so that painting continues, and Finally disposes the brush whenever it was
    ''' created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch

        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans ClientRectangle, so any change of size needs a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads the per-form settings from the XML file. The key equal to the form name selects
    ''' maximized when its value is "1" and normal otherwise, and the keys name+"Color1" and
    ''' name+"Color2" set the two gradient colours through AColor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiEnsamblado As System.Reflection.Assembly
        Dim RutaAplicacion As String
        Dim DirApp As String

        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        RutaAplicacion = MiEnsamblado.Location
        DirApp = RutaAplicacion
        DirApp = Path.GetDirectoryName(RutaAplicacion)


        ' The settings file is looked for in the directory of the executing assembly, not in the
        ' working directory.
        Dim f As New System.IO.FileInfo(DirApp & "\ElriVo.xml")

        Dim dom As New System.Xml.XmlDocument
        ' With no resolver, loading does not fetch any external DTDs or entities the file may
        ' reference.
        dom.XmlResolver = Nothing
        dom.Load(f.FullName)

        Dim xNode As XmlNode
        ' Only "add" children of configuration/Usuario are examined; other node types are skipped.
        For Each xNode In dom("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It overwrites only keys that already exist in the file, writing "1"
    ''' when maximized and "0" otherwise plus the two colour names, and it never adds new entries.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim MiEnsamblado As System.Reflection.Assembly
        Dim RutaAplicacion As String
        Dim DirApp As String

        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        RutaAplicacion = MiEnsamblado.Location
        DirApp = RutaAplicacion
        DirApp = Path.GetDirectoryName(RutaAplicacion)


        Dim f As New System.IO.FileInfo(DirApp & "\ElriVo.xml")

        Dim dom As New System.Xml.XmlDocument
        dom.XmlResolver = Nothing
        dom.Load(f.FullName)

        Dim xNode As XmlNode
        For Each xNode In dom("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        dom.Save(f.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. ASCII 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the texts and labels but leaves each TextBox's Tag untouched, so the old keys remain
    ''' until the next validation or lookup replaces them.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Label7.Text = ""
        Label9.Text = ""
        TextBox1.Focus()
    End Sub

    Private Sub Texto()
        Label1.Text = "Sucursal*"
        Label3.Text = "Depósito Destino*"
        Label5.Text = "Desde Fecha*"
        Label6.Text = "Hasta Fecha*"
        Label8.Text = "Tipo Comprobante*"
        cmdImprimir.Text = "&Generar"
        cmdLimpiar.Text = "Limpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Transferencias")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Texto runs once per Load, so Salir is attached once.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Labels and the Escape handler come first, then the fields are cleared, then the shared event
    ''' wiring and the saved window settings are applied.
    ''' </summary>
    Private Sub AjustesGirosTigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Enter moves through the fields in the order TextBox1, TextBox4, TextBox2, Fecha1, Fecha2,
    ''' then the generate button. '*' (42) opens the branch lookup. A chosen key other than "0"
    ''' copies the number and description from the shared Campo_* values, and Handled keeps the '*'
    ''' out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "") 'codigo, numero, descrip
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
            e.Handled = True
        End If
        ' A null character is discarded.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal Destino", "", "", "", "", "", "", "", "", "", "", "", "") 'codigo, numero, descrip
            If Campo_clave_tablas <> "0" Then
                ' Unlike TextBox1, the lookup here stores the key in Tag directly, so it is set
                ' even before Validated runs.
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Same lookup pattern applied to voucher types; the key goes to Tag and the
            ' description to Label9.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "") 'codigo, numero, descrip
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdImprimir.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up and Down arrows walk the same ring as Enter in both directions, and Down from Fecha2
    ''' wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Resolves the typed branch number into its code in Tag. A result of 0 is treated as unknown,
    ''' so the field is cleared and refocused, and a description of "0" is shown as blank.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        Else
            Mensaje("Ingrese Código de sucursal...")
            TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' An empty destination is accepted here and focus moves on; Validaciones enforces it only when
    ''' a button is pressed.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            TextBox2.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Destino indicado no existe..")
                TextBox2.Text = ""
                TextBox2.Focus()
            Else
                Label4.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If
            End If
        End If
        If TextBox2.Text.Trim.Length = 0 Then
            Fecha1.Focus()
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If TextBox4.Text.Trim.Length > 0 Then
            ' Printer lookup by branch, voucher type and machine IP. For example, Tags 3 and 7
            ' build "CODSUCURSAL = 3 AND CODCOMPROBANTE = 7 AND IP", with IpMaquina as the
            ' compared value. Any failure is ignored and leaves nomImpresora empty, and the lookup
            ' depends on TextBox1.Tag being set first.
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                Catch
                Finally
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control set during its own validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The condition is rebuilt on every click, so changing any field affects the next run.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If Validaciones() = True Then
            condicion = ArmarCondicion()
            GenerarComprobante()
        End If

    End Sub

    ''' <summary>
    ''' Checks the field texts, not their Tags, in the order branch, destination, voucher type. The
    ''' date order is compared only when both dates are filled, and an equal pair passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese Código de sucursal...")
            TextBox1.Focus()
            Return False
        End If

        If TextBox2.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el depósito destino...")
            TextBox2.Focus()
            Return False
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese el tipo de comprobante...")
            TextBox4.Focus()
            Return False
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' determina la fecha desde como mayor
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Each fragment starts with " AND " so the callee can append it to its own WHERE clause. The
    ''' local variable shadows the field and starts as Nothing, which VB concatenates as empty. For
    ''' example, only Fecha1 filled yields a single "&gt;= start" fragment plus the voucher filter.
    ''' </summary>
    Function ArmarCondicion() As String

        Dim condicion As String

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both bounds are inclusive.
            condicion = condicion & " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        ' Filters by the voucher key held in Tag, not by the typed number.
        If TextBox4.Text.Trim.Length > 0 Then
            condicion = condicion & " AND V.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If

        Return condicion
    End Function

    ''' <summary>
    ''' For each row, it builds a one-line detail table, takes the current ULTIMO number for voucher
    ''' type "TRG", normalises the decimals, inserts the transfer and marks the source rows with the
    ''' new code. The first failed Insertar stops the loop, yet Finally still reports the rows
    ''' already done.
    ''' </summary>
    Private Sub GenerarComprobante()
        Cont = 0
        Dim resp As Long
        Dim dr As SqlClient.SqlDataReader
        Dim codMonedaPrincipal As Long
        Dim codVentaPrincipal As Long
        Dim codSucursalPrincipal As Long
        Dim codProductoPrincIdo As Long
        Dim cotizacion1 As String
        Dim cotizacion2 As String
        Dim costopromedioPrinc As String
        Dim costoultimoPrinc As String
        Dim totalivaPrinc As String

        Dim cantidadPrinc As String
        Dim NumTransferencia As String
        Dim descAux As String = TextBox1.Text + " - " + Label2.Text
        Dim CodOrigenPrinc As Long


        ' The origin branch is resolved by number "1308" once and is the same for every transfer,
        ' matching the text shown in Label7.
        CodOrigenPrinc = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "1308", EmpCodigo)

        dr = SentTransferencias.ObtenerGiros(TextBox1.Tag, condicion, EmpCodigo)

        Try
            While dr.Read
                cotizacion1 = dr.Item("COTIZACION1")
                cotizacion2 = dr.Item("COTIZACION2")


                codMonedaPrincipal = dr.Item("CODMONEDA")
                codVentaPrincipal = dr.Item("CODVENTA")
                codSucursalPrincipal = dr.Item("CODSUCURSAL")
                codProductoPrincIdo = dr.Item("CODPRODUCTO")
                costopromedioPrinc = dr.Item("COSTOPROMEDIO")
                costoultimoPrinc = dr.Item("COSTOULTIMO")
                cantidadPrinc = dr.Item("CANTIDAD")

                ' Each row gets a fresh table, so rows is always 1 and the line number is 1.
                MakeTable()

                Dim rows As Integer = detTransferencias.Rows.Count + 1
                Dim row As DataRow = detTransferencias.NewRow
                row("Lin") = rows
                detTransferencias.Rows.Add(row)
                detTransferencias.Rows(rows - 1)("CODPRODUCTO") = codProductoPrincIdo
                detTransferencias.Rows(rows - 1)("COSTOPROMEDIO") = costopromedioPrinc
                detTransferencias.Rows(rows - 1)("COSTOULTIMO") = costoultimoPrinc
                detTransferencias.Rows(rows - 1)("CANTIDAD") = cantidadPrinc

                'Busqueda de datos

                Dim CodComproImpre As String
                Dim NumComproImpre As String

                ' The voucher code and the last-used number are looked up again for every row, by
                ' branch, voucher type "TRG" and machine IP.
                CodComproImpre = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "TRG", EmpCodigo)
                NumComproImpre = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & CodComproImpre & " AND IP", IpMaquina, EmpCodigo)

                NumeroSugerido = NumComproImpre

                ' Converts text with a comma decimal separator into a dot decimal: "1.234,5" loses
                ' its dots to become "1234,5", then the comma becomes a dot, giving "1234.5". The
                ' same applies to cotizacion2 and the quantity.
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")

                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")

                cantidadPrinc = cantidadPrinc.Replace(".", "")
                cantidadPrinc = cantidadPrinc.Replace(",", ".")


                ' Fecha2's text is used as the transfer date. The result is the new transfer's
                ' code, and 0 means nothing was created.
                resp = SentTransferencias.Insertar(CodOrigenPrinc, TextBox2.Tag, CodComproImpre, NumComproImpre, Fecha2.FechaCadena, codMonedaPrincipal, cotizacion1, cotizacion2, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, dtTarjeta, DtDsn, DtSimcard, NumeroSugerido, cantidadPrinc, False, descAux)


                If resp = 0 Then
                    Mensaje("El registro no se ha generado, vuelva a intentarlo")
                    Exit Sub
                End If

                ' Links the source rows matching the same condition and branch to the new transfer
                ' code resp.
                SentTransferencias.ActualizarCodigo(TextBox1.Tag, condicion, resp, codSucursalPrincipal, EmpCodigo)
                Cont = Cont + 1
            End While

            dr.Close()

        Catch ex As Exception
            ' Only the error message is rethrown; Finally still closes the reader and reports the
            ' count.
            Throw New Exception(Err.Description)
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If

            If Cont = 0 Then
                Mensaje("No se han generado las transferencias")
                Label7.Text = ""
            Else
                Mensaje("Fueron Cargadas " & Cont & " Transferencias")
                ' Label7 shows the count and the fixed origin branch text.
                Label7.Text = "Cantidad de Transferencias generadas : " & Cont & ". El Depósito de Origen es el 1308 - Billetera Unica  "
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the transfer number to Label7 and forces an immediate redraw so the text appears at
    ''' once.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String, ByVal codTrasnferencia As Long, ByVal numTransferencia As String)
        Label7.Text = "Cargando Transferencia Nº " & numTransferencia & " "
        Label7.Refresh()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Replaces the detail table, discarding any earlier rows. The columns are added in a different
    ''' order from their declarations, but all access is by name.
    ''' </summary>
    Private Sub MakeTable()

        detTransferencias = New DataTable("detTransferencias")

        Dim clmLinea As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim clmcodProducto As DataColumn = New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim clmcostoPromedio As DataColumn = New DataColumn("COSTOPROMEDIO", GetType(System.String))
        Dim clmCostoUltimo As DataColumn = New DataColumn("COSTOULTIMO", GetType(System.String))
        Dim clmCantidad As DataColumn = New DataColumn("CANTIDAD", GetType(System.String))

        detTransferencias.Columns.Add(clmLinea)
        detTransferencias.Columns.Add(clmcodProducto)
        detTransferencias.Columns.Add(clmCostoUltimo)
        detTransferencias.Columns.Add(clmcostoPromedio)
        detTransferencias.Columns.Add(clmCantidad)

    End Sub

    ''' <summary>
    ''' Deletion uses the same required-field checks as generation.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Validaciones() Then
            RecuperarTransferencias()
        End If
    End Sub

    Private Sub RecuperarTransferencias()

        Cont = 0

        Dim dr As SqlClient.SqlDataReader


        'variables aux
        Dim CodTransferencia As Long
        Dim CodOrigenII As Long
        Dim numTransferencia As String
        Dim costopromedio As String
        Dim costoultimo As String
        Dim cantidad As String
        Dim codProduct As Long
        Dim TotItem As String
        Dim CUnitPorInd As String
        Dim codSucursTranf As Long
        Dim totalItem As String

        ' The query uses the branch, destination and voucher Tags and the raw date texts, not the
        ' condition from ArmarCondicion.
        dr = SentTransferencias.RecuperarGiros(TextBox1.Tag, TextBox2.Tag, Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Tag)

        Try

            While dr.Read

                CodTransferencia = dr.Item("CODTRANSFERENCIAS")
                costopromedio = dr.Item("COSTOPROMEDIO")
                costoultimo = dr.Item("COSTOULTIMO")
                cantidad = dr.Item("CANTIDAD")
                numTransferencia = dr.Item("NUMTRANSFERENCIA")

                codSucursTranf = dr.Item("CODSUCURSAL")
                ' VB converts the two strings to numbers before multiplying and converts the
                ' product back to text. This happens on the raw values, before any separator
                ' change.
                totalItem = costoultimo * cantidad

                MakeTable()

                Dim rows As Integer = detTransferencias.Rows.Count + 1
                Dim row As DataRow = detTransferencias.NewRow
                row("Lin") = rows
                detTransferencias.Rows.Add(row)
                ' Every deletion line carries the product code 999 regardless of the source row.
                detTransferencias.Rows(rows - 1)("CODPRODUCTO") = 999
                detTransferencias.Rows(rows - 1)("COSTOPROMEDIO") = costopromedio
                detTransferencias.Rows(rows - 1)("COSTOULTIMO") = costoultimo
                detTransferencias.Rows(rows - 1)("CANTIDAD") = cantidad

                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")


                ' The row's own branch is passed along with the destination Tag. A failure shows a
                ' message but the loop keeps going, unlike generation, which stops on its first
                ' failure.
                If SentTransferencias.Eliminar(CodTransferencia, detTransferencias, codSucursTranf, TextBox2.Tag, UsuCodigo, EmpCodigo, "", "", TextBox4.Tag, 0, Fecha1.FechaCadena, numTransferencia, totalItem) Then
                    Cont = Cont + 1
                Else
                    Mensaje("Las transferencias no se han eliminado")
                End If

            End While

            dr.Close()

            ' On success the user sees this message and then the count message from Finally, and
            ' Limpiar clears the fields.
            If Cont > 0 Then
                Mensaje("Registros eliminados correctamente")
                Limpiar()
            End If
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            If Cont = 0 Then
                Mensaje("No se han eliminado las transferencias")
                Label7.Text = ""
            Else
                Mensaje("Fueron Recuperadas " & Cont & " Transferencias")
                Label7.Text = "Cantidad de Transferencias eliminadas : " & Cont & " "
            End If
        End Try

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
