' Lets the user change the salesperson recorded on an existing, active sale invoice, and paints
' the form with a two-colour diagonal gradient whose colours persist in an XML file. The user
' picks a voucher type in TextBox3 and an invoice number in TextBox4 (typing '*' in either opens a
' lookup); validating TextBox4 loads the invoice's client, current salesperson, total and currency
' decimals. cmdModificar saves the current salesperson key in codVendedorAnterior, locks the
' invoice fields, unlocks TextBox2 and switches cmdGrabar's caption to "&Grabar Mod.". That
' caption is the only edit-mode flag: n() checks it to decide whether to call
' sentVentas.ModificarVendedor, then restores "&Grabar" and unlocks the invoice fields. Colours
' are read from ElriVo.xml on load and written back on closing.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Reflection
Namespace Stock
Partial Public Class ModificarVendedor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private sentFuncion As New Funcion.Funcion
    Private sentVentas As New SentVentas.Ventas

    ''' <summary>
    ''' Branch of the loaded invoice, filled when TextBox4 validates; n() separately reads the
    ''' branch into sucursal before saving.
    ''' </summary>
    Private codSucursal As Long
    Private dtDetalle As DataTable
    Private dtCobranza As DataTable

    Private color1 As String
    Private color2 As String
    Private sucursal As Long
    Private moneda As Long
    ''' <summary>
    ''' Salesperson key the invoice had when cmdModificar was pressed; n() rejects a new choice
    ''' equal to it and passes it to the update as the previous salesperson.
    ''' </summary>
    Public codVendedorAnterior As String
#End Region

#Region " Control de Color "
    ''' <summary>
    ''' Records the colour names so _Closing can write them back; Refresh repaints the gradient at
    ''' once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()

        color1 = Me.TopLeftColor.Color.Name.ToString()
        color2 = Me.BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Fills the whole client area with a top-left to bottom-right gradient; painting errors are
    ''' swallowed and the brush is always disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As System.Drawing.Brush

        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' A resize changes ClientRectangle, so the gradient must be repainted to stretch over the new
    ''' size.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Order matters: Limpiar needs the fonts and tables from Texto, and Configuraciones then
    ''' applies the saved colours before the form is shown.
    ''' </summary>
    Private Sub ModificarVendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)

        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Creates the empty detail and instalment tables, sets bold 12-point fonts on the key fields,
    ''' and hooks Escape-to-close on the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        dtCobranza = New DataTable("COBRANZA")

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Resets every field; Tag holds the database key behind each box, so 0 means nothing chosen.
    ''' TextBox2 stays read-only until cmdModificar is pressed.
    ''' </summary>
    Private Sub Limpiar()

        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""

        TextBox4.Text = ""

        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label7.Text = ""
        TextBox2.ReadOnly = True

        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
    End Sub
    ''' <summary>
    ''' Looks for ElriVo.xml beside the running assembly and scans the "add" entries under
    ''' configuration/Usuario. A key equal to the form name plus "Color1" or "Color2" (e.g.
    ''' "ModificarVendedorColor1") sets the matching gradient colour by its name.
    ''' </summary>
    Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim str As String = ensamblado.Location
        Dim directoryName As String = str
        directoryName = Path.GetDirectoryName(str)

        Dim archivoXML As New FileInfo(directoryName + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        ' No resolver, so loading the file never fetches external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(archivoXML.FullName)
        Dim nodo As XmlNode
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Repeats the Configuraciones scan but overwrites the value attributes with color1 and color2
    ''' and saves the file; only keys already present are updated, none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim str As String = ensamblado.Location
        Dim directoryName As String = str
        directoryName = Path.GetDirectoryName(str)

        Dim archivoXML As New FileInfo(directoryName + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(archivoXML.FullName)
        Dim nodo As XmlNode
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlDoc.Save(archivoXML.FullName)
    End Sub
    ''' <summary>
    ''' Key code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Enters edit mode: the invoice can no longer change, only the salesperson, and the new
    ''' caption tells n() to perform the update.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.codVendedorAnterior = CStr(TextBox2.Tag)
        Me.TextBox3.ReadOnly = True
        Me.TextBox4.ReadOnly = True
        Me.TextBox2.ReadOnly = False

        Call DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()

    End Sub
    Private Sub DeshabilitarBotones()
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
    End Sub
    Private Sub HabilitarBotones()
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = True
    End Sub
    ''' <summary>
    ''' Save routine behind cmdGrabar. It requires a voucher and invoice number, then clears
    ''' TextBox2 and returns early, keeping edit mode, if the chosen salesperson is the same as the
    ''' one already on the invoice. MsgBox style 4+32 is Yes/No with a question icon, and 6 is Yes.
    ''' The code treats a ModificarVendedor result of -1 as success and clears the form only then.
    ''' Outside edit mode it simply clears the form.
    ''' </summary>
    Private Sub n()
        If TextBox3.Text = "" Then
            Call Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Call Mensaje("Ingrese un Número de Factura", Nothing)
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox2.Text <> "" Then
            If TextBox2.Tag = Me.codVendedorAnterior Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label7.Text = ""
                TextBox2.Focus()
                TextBox2.ReadOnly = False
                Exit Sub
            End If
        End If

        Me.sucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)

        If Me.cmdGrabar.Text = "&Grabar Mod." Then

            If MsgBox("¿Está seguro de modificar el código del Vendedor en esta factura?", 4 + 32, "Modificar vendedor") = 6 Then
                If Me.sentVentas.ModificarVendedor(TextBox4.Tag, Me.sucursal, TextBox2.Tag, Me.codVendedorAnterior, EmpCodigo, UsuCodigo, TextBox2.Text, TextBox4.Text) = -1 Then
                    Call Mensaje("Código de Vendedor modificado correctamente", Nothing)
                    Call Limpiar()
                Else
                    Call Mensaje("Código de Vendedor no ha sido modificado", Nothing)
                End If
            End If

        End If

        ' Leaves edit mode whether or not the update succeeded or the user answered No.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
        End If

        Call HabilitarBotones()
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        TextBox3.Focus()

    End Sub
    ''' <summary>
    ''' Val turns an empty or non-numeric Tag into 0 before the Long conversion.
    ''' </summary>
    Sub CargarDetalle()
        Me.dtDetalle = Me.sentVentas.DsRecorrerDetalle(CLng(Val(TextBox4.Tag)), 0)
    End Sub
    Sub CargaFacturaCobrar()
        Me.dtCobranza = Me.sentVentas.DsRecorrerCuotas(CLng(Val(TextBox4.Tag)))
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the invoice number. '*' (42) opens the voucher-type lookup, whose
    ''' result arrives in the Campo_*_tablas globals, "0" meaning nothing was picked. Handled keeps
    ''' the '*' out of the text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                TextBox4.Focus()
            Case 42
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = "0" Then
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                Else
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
        End Select

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                cmdModificar.Focus()
            Case 42
                ' Lists only active sales (ESTADO = 0) of the selected voucher type; the filter
                ' ends with the company comparison left open.
                Call Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & TextBox3.Tag & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "", "")
                If Campo_clave_tablas = "0" Then
                    TextBox4.Text = ""

                Else
                    ' Only the sale number is copied into the box; TextBox4_Validated then
                    ' resolves the rest.
                    TextBox4.Text = funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
        End Select

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other field, so the arrows toggle between the two invoice
    ''' boxes.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdModificar, Me.TextBox3, Me.Label20, _
                    "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' When one number matches several active sales of this voucher type (e.g. two sales numbered
    ''' 123), a second lookup by client lets the user pick one, and Tag changes only if a key is
    ''' chosen. Otherwise the shared validation runs with a throwaway label, since the description
    ''' is not shown. A non-empty number then fills branch, client, salesperson and total; an empty
    ''' one clears the form.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Label41 As New Label()

        If sentFuncion.TraeImporte("count(CODVENTA)", "VENTAS", "ESTADO = 0 and CODCOMPROBANTE = " & TextBox3.Tag & " and NUMVENTA" _
                                   , TextBox4.Text.Trim, EmpCodigo) > 1 Then

            Call Mensaje("Hay más de 1 venta con el mismo número", Nothing)
            Call Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES CL on V.CODCLIENTE = CL.CODCLIENTE", _
                             "ltrim(rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTA)", _
                             "VENTAS con número: " & TextBox4.Text.Trim, "V.ESTADO = 0 and V.CODCOMPROBANTE = " & TextBox3.Tag & " and V.NUMVENTA = '" & TextBox4.Text.Trim.Replace("'", "''") & "' and V.CODEMPRESA =", "", "", "rtrim(T.NUMTIPOCOMPRO)", "Tipo de Comprobante", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TextBox4.Tag = Campo_clave_tablas
        Else
            Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdModificar, Me.TextBox4, Label41, _
                        "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO = 0 AND NUMVENTA", EmpCodigo), Nothing)

        End If

        If TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)

            TextBox2.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox2.Tag), EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox2.Tag), EmpCodigo)

            ' The total is exempt plus taxed plus VAT minus discount, e.g. 100 + 1000 + 100 - 50 =
            ' 1150.
            Me.TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            Me.moneda = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)
            ' Currencies with zero decimals show whole amounts; any other currency uses the
            ' standard amount decimals.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
                Me.TxtMoneda4.TxtMonedaDecimales = 0
            Else
                Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If
            Me.TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            Call CargarDetalle()
            Call CargaFacturaCobrar()
            ' The invoice is locked once loaded, so the salesperson being changed always belongs
            ' to the invoice shown.
            TextBox4.ReadOnly = True
        Else
            Limpiar()
        End If

    End Sub

    ''' <summary>
    ''' The salesperson lookup only works while TextBox2 is editable and lists active salespeople;
    ''' if nothing is picked, the previous selection stays.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                cmdGrabar.Focus()
            Case 42
                If TextBox2.ReadOnly = False Then
                    Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ISNULL(ESTADOVENDEDOR,0) = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label7.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
                End If
        End Select

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call n()
    End Sub

    ''' <summary>
    ''' Skipped while cmdGrabar is disabled. Otherwise the typed number is uppercased and resolved
    ''' to a key; a key of 0 means the number does not exist, and focus returns to the box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox2.Text.Trim.Length = 0 Then
            Call Mensaje("Debe ingresar el Código de Vendedor", Nothing)
            Exit Sub
        End If
        TextBox2.Text = TextBox2.Text.ToUpper
        Label7.Text = ""
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox2.Text, EmpCodigo)
        If TextBox2.Tag = 0 Then
            Call Mensaje("Codigo no existe... Verifique!!!", Nothing)
            TextBox2.Focus()
        Else
            Label7.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox2.Text, EmpCodigo)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
