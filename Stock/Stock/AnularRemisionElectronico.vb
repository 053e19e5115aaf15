' Windows form that voids a remission whose electronic submission came back rejected. On load it
' reads its gradient colours from ElriVo.xml beside the executable and picks the default voucher
' type. The operator chooses a voucher type (TextBox3) and a remission number (TextBox4).
' Validating the number fills the date, branch and line-item table (dtDetalle). Anular re-checks
' the remission and voids it only when its recorded status is rejected, passing the loaded detail
' and branch key to the delivery-data object. On close the chosen colours are written back to the
' same XML file.
Imports System.IO
Imports System.Reflection


Imports FacturacionElectronica.FacturacionElectronica
Imports Funcion.Funcion
Imports System.Xml
Imports sentVentas.Ventas
Imports sentEntregaMercaderia.EntregaMercaderia
Imports System.Data.SqlClient
Imports EsquemasFacturacionElectronica


Namespace Stock
Partial Public Class AnularRemisionElectronico
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared lookup helper used for most single-value queries (Validar_Tabla, Descripcion_Tabla,
    ''' TraeImporte, Maximo) and for field validation.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Delivery-data object that both loads the remission detail (CargarDetalle) and performs the
    ''' void (Anular).
    ''' </summary>
    Dim sentEntregaMercaderia As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
    Dim ultimoinventario As String, codSucursal As Long
    ''' <summary>
    ''' dtDetalle is replaced by CargarDetalle each time a remission number is validated, and Anular
    ''' passes it on, so the detail sent with the void is whatever the last validation loaded.
    ''' </summary>
    Dim dtDetalle As DataTable, dettransferencia As New DataTable("transferenciaDetalle")
    ''' <summary>
    ''' Colour names that _Closing saves to ElriVo.xml; they are assigned only in ColorChanged.
    ''' </summary>
    Dim color1, color2 As String
    Dim sucursal, moneda, cotizacion1, cotizacion2 As Long
    Dim importe, cantidad_total As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#End Region
#Region "Detalle Remisiones"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from the two colour pickers instead of a
    ''' flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim TheBrush As Brush
        Try
            TheBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
               TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(TheBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not TheBrush Is Nothing Then
                TheBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a repaint so the gradient is stretched to the new size rather than leaving stale
    ''' regions.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Both questions are always asked, because each MessageBox.Show runs before the test. A No to
    ''' either only shows a warning. Loading continues regardless, and the rejected-only rule is
    ''' enforced later in Anular.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resultado As System.Windows.Forms.DialogResult = MessageBox.Show("¿Desea anular un comprobante electrónico?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Dim resultadoRechazado As System.Windows.Forms.DialogResult = MessageBox.Show("¿El documento se encuentra rechazado?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If resultadoRechazado = DialogResult.No Or resultado = DialogResult.No Then
            'si el comprobante a anular se encuentra 'Aprobado' no puede tratarse en esta ventana
            'si el comprobante a anular se encuentra 'Pendiente' no puede tratarse en esta ventana
            'solo los rechazados pueden concluir en este proceso
            MessageBox.Show("Atención, Esta pantalla es para anular solamente documentos electrónicos rechazados.", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
            ' Order matters: Texto creates the empty detail table, Limpiar resets fields and tags
            ' to 0, and Configuraciones applies the saved colours before the voucher default is
            ' chosen.
            Call Principal.AsignarEventos(Me)
            Call Texto()
            Call Limpiar()
            Call Configuraciones()

            Dim esElectronico As Short
            ' Asks whether this PC, matched by branch and IP, is marked electronic; only a result
            ' of exactly 1 selects the electronic remission type, and any other value falls back
            ' to the plain one.
            esElectronico = sentFuncion.Validar_Tabla("ELECTRONICO", "PC", "CODSUCURSAL = " & SucCodigo & " AND [IP]", Principal.IpMaquina, EmpCodigo, "")

            If esElectronico = 1 Then
                TextBox3.Tag = 28 ' ultimo comprobante VTAE de factura la Clave primaria
                TextBox3.Text = "REME"
                Label20.Text = "REMISION ELECTRONICA"
                TextBox4.Focus()
            Else
                TextBox3.Tag = 49
                TextBox3.Text = "REM"
                Label20.Text = "REMISION"
                TextBox4.Focus()
            End If

    End Sub

    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        ' Routes form key presses to Salir so Escape closes the window.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets every input, label and tag plus the cached branch and currency values; tags go back
    ''' to 0 so later Val(...Tag) reads yield 0 rather than a previous remission's key.
    ''' </summary>
    Private Sub Limpiar()
        TextBox4.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        Label11.Text = ""

        TextBox5.Tag = 0
        TextBox5.Text = ""

        TextBox6.Tag = 0
        TextBox6.Text = ""

        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        Label11.Text = ""

        codSucursal = 0
        moneda = 0
        cotizacion1 = 0
        cotizacion2 = 0
        importe = ""

    End Sub

    ''' <summary>
    ''' Scans the "Usuario" section of ElriVo.xml for "add" entries whose key is this form's name
    ''' plus "Color1" or "Color2" and applies their value as a colour name. Entries for other forms
    ''' are ignored. A missing file or section makes doc.Load or the indexer fail.
    ''' </summary>
    Public Sub Configuraciones()
        Dim doc As XmlDocument = New XmlDocument
        Dim fichero As FileInfo
        Dim nodo As XmlNode

        'Abre el fichero 'ElriVo.xml' que se encuentra en el directorio de la aplicación
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim filename As String = asm.Location
        Dim loc As String = filename
        loc = System.IO.Path.GetDirectoryName(filename)
        fichero = New FileInfo(loc & "\ElriVo.xml")
        doc.Load(fichero.FullName)

        'Captura el nodo de configuración de usuario
        'Busca las Configuraciones del Formulario 
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: rewrites the value of this form's Color1/Color2 entries with the
    ''' last colours picked and saves the file. Only existing entries are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim doc As XmlDocument = New XmlDocument
        Dim fichero As FileInfo
        Dim nodo As XmlNode

        'Abre el fichero 'ElriVo.xml' que se encuentra en el directorio de la aplicación
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim filename As String = asm.Location
        Dim loc As String = filename
        loc = System.IO.Path.GetDirectoryName(filename)
        fichero = New FileInfo(loc & "\ElriVo.xml")
        doc.Load(fichero.FullName)

        'Captura el nodo de configuración de usuario
        'Modifica el Color de fondo de la ventana
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        'Guarda el fichero
        doc.Save(fichero.FullName)
    End Sub

    ''' <summary>
    ''' Shows text in the auto-hiding popup. The string "0" means there is nothing to report, which
    ''' is why validation results can be passed straight in.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
            Exit Sub
        End If
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the Escape character.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Call Anular()
    End Sub

    ''' <summary>
    ''' Loads the remission's line items using the keys left in the tags by validation: remission
    ''' (TextBox4), branch (TextBox5), voucher type (TextBox3) plus the date text in Label6. Val
    ''' turns an empty or missing tag into 0.
    ''' </summary>
    Public Sub CargarDetalle()
        ' CARGAMOS EL DETALLE DE LA REMISIÓN
        dtDetalle = sentEntregaMercaderia.DsRecorrerDetalleRemision(CLng(Val(TextBox4.Tag)), CLng(Val(TextBox5.Tag)), CLng(Val(TextBox3.Tag)), Label6.Text)
    End Sub
#End Region
#Region "Validar al salir de los Campos"


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If
        ' Character 42 is '*', which opens the voucher-type picker. The picker reports its choice
        ' through campo_clave_tablas / campo_numero_tablas, and 0 means nothing was chosen.
        ' KeyAscii is then zeroed so the '*' is swallowed instead of typed.
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo(" TIPOCOMPROBANTE", " DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "AnularRemision", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            cmdAnular.Focus()
        End If
        If KeyAscii = 42 Then
            ' Picker limited to remissions of the currently selected voucher type with ESTADO=0;
            ' it also fills Label6 with the chosen remission's delivery date as dd/mm/yyyy (style
            ' 103).
            Call Buscar_Tabla_Ultimo(" REMISION", "CONVERT(VARCHAR(10),FECHAENTREGA,103)", "CODREMISION", "NUMREMISION", "Remision", "CODCOMPROBANTE = " & TextBox3.Tag & " AND ESTADO=0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = campo_numero_tablas
                Label6.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down both jump to the other field, so with only two inputs the arrows just toggle
        ' between type and number.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                Exit Select
            Case Keys.Down
                TextBox4.Focus()
                Exit Select
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                Exit Select
            Case Keys.Down
                TextBox3.Focus()
                Exit Select
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente _
                   (cmdAnular, _
                    TextBox3, _
                    Label20, _
                    "CODCOMPROBANTE", _
                    "TIPOCOMPROBANTE", _
                    "DESCOMPROBANTE", _
                    "NUMTIPOCOMPRO", _
                    EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        'validacion de campos que no pueden quedarse vacios
        Dim labelx As New Label
        ' If the typed number matches more than one remission of this voucher type, for example
        ' two rows numbered 15 give a count of 2, a picker joined to sales and quotes lets the
        ' user pick the exact row. Only the tag is updated from it. Otherwise the generic
        ' validator resolves the number to its key.
        If sentFuncion.TraeImporte("count(CODVENTA)", "REMISION", "CODCOMPROBANTE = " & TextBox3.Tag & " and NUMREMISION", TextBox4.Text.Trim, EmpCodigo) > 1 Then
            Mensaje("Hay mas de 1 remision con el mismo número")
            Call Buscar_Tabla_Ultimo("REMISION VE LEFT JOIN VENTAS V ON V.CODVENTA=VE.CODVENTA LEFT JOIN PRESUPUESTOVENTAS PV ON PV.CODPRESUPUESTO=VE.CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAENTREGA, 103)", "VE.CODREMISION", "(RTRIM(v.NUMVENTA) + ' - ' + CASE v.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Remisiones", "NUMREMISION = '" & TextBox4.Text.Replace("'", "''") & "' AND V.ESTADO <> 1 AND VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODEMPRESA = ", " VE.CODREMISION,v.NUMVENTA,V.MODALIDADPAGO,FECHAENTREGA", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox4.Tag = campo_clave_tablas
            End If
        Else
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente _
                           (cmdAnular, _
                            TextBox4, _
                            labelx, _
                            "CODREMISION", _
                            "REMISION", _
                            "NUMREMISION", _
                            "NUMREMISION", _
                            EmpCodigo))
        End If
        

        If TextBox4.Text.Trim <> "" Then
            Label6.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHAENTREGA), 103) ", "REMISION ", " CODCOMPROBANTE = " & TextBox3.Tag & " and CODREMISION = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text.Trim, EmpCodigo)
        End If

        If TextBox4.Text <> "" Then
            ' Branch of the remission; it becomes TextBox5.Tag, which CargarDetalle and the void
            ' call use as the branch key, and its number and name are shown alongside. Then the
            ' detail is loaded.
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "REMISION", "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHAENTREGA = '" & Label6.Text & "' and CODREMISION = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text, EmpCodigo, "")
            TextBox5.Tag = codSucursal
            TextBox5.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo)
            Label10.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo)
            Call CargarDetalle()
        Else
            Call Limpiar()
        End If

        ' A remission already linked to a sale (CODVENTA > 0) cannot be voided. Here this only
        ' warns and refocuses; the blocking check is repeated in Anular.
        If sentFuncion.Maximo("CODVENTA", "REMISION WHERE CODREMISION = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta REMISION  no se puede ANULAR porque ya tiene una venta aplicada")
            TextBox4.Focus()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox4_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            ' A non-zero key means the typed reason number exists; the tag then takes that key and
            ' the box and Label1 are refreshed from it by key.
            If funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox1.Text, EmpCodigo, "") <> 0 Then
                TextBox1.Tag = funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox1.Text, EmpCodigo, "")
                TextBox1.Text = funcion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox1.Tag, EmpCodigo)
                Label1.Text = funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox1.Tag, EmpCodigo)
            Else
                Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION")
            End If
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            cmdAnular.Focus()
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            ' Picker for reasons restricted to CODTIPOMOTIVO = 0; the chosen key, number and
            ' description go to the tag, box and Label1. The '*' is always swallowed.
            Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label1.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Guard chain in order: voucher type entered, number entered, user confirmation, no sale
    ''' attached, voucher type flagged electronic, then the SET status. Only a rejected status
    ''' reaches the void; a non-electronic type falls through silently.
    ''' </summary>
    Private Async Sub Anular()

        moneda = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, "")
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un  Comprobante")
            TextBox3.Focus()
        Else
            If TextBox4.Text = "" Then
                Mensaje("Ingrese un Número")
                TextBox4.Focus()
            Else
                If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular") = MsgBoxResult.Yes Then
                    ' Re-checked here because the warning in TextBox4_Validated does not stop the
                    ' user from pressing the button.
                    If sentFuncion.Maximo("CODVENTA", "REMISION WHERE CODREMISION = " & TextBox4.Tag & " ") > 0 Then
                        Mensaje("Esta REMISION  no se puede ANULAR porque ya tiene una venta aplicada")
                    Else
                        Dim comprobante As Integer = funcion.Descripcion_Tabla("CODCOMPROBANTE", "REMISION", "CODREMISION =" & TextBox4.Tag & " -----", 1, 1)
                        ' Electronic flag of the remission's stored voucher type; any non-zero
                        ' value counts as true in the If below.
                        Dim esElectronico As Integer = funcion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", comprobante, EmpCodigo)
                        If esElectronico Then
                            ' ISNULL turns a missing ESTADOSET into 'Pendiente', so a remission
                            ' with a detail row but no status gets the pending message rather than
                            ' the no-response one.
                            Dim estadoSet As String = sentFuncion.Descripcion_Tabla("ISNULL(ESTADOSET,'Pendiente')", "REMISIONDE", "CODREMISION =" & TextBox4.Tag & " -----", 1, 1)
                            ' In VB, comparing a string to Nothing with = is also true for an
                            ' empty string, so an empty lookup result lands in the "no SET
                            ' response" branch.
                            If Not estadoSet = Nothing Then
                                'ACLARACION: Solo los rechazados pueden anularse con esta ventana
                                If estadoSet.ToUpper.Trim = "RECHAZADO" Then
                                    ' Voids using the detail table and branch key loaded during
                                    ' validation; on success the form is cleared for the next
                                    ' document.
                                    If sentEntregaMercaderia.Anular(Val(TextBox4.Tag), dtDetalle, CLng(TextBox5.Tag), EmpCodigo) Then
                                        Call Mensaje("Remision anulada correctamente")
                                        Call Limpiar()
                                    Else
                                        Call Mensaje("Remision no ha sido anulada")
                                    End If
                                ElseIf estadoSet.ToUpper.Trim = "PENDIENTE" Then
                                    MsgBox("El comprobante esta 'Pendiente', aún no puede anularse")
                                ElseIf estadoSet.ToUpper.Trim = "APROBADO" Then
                                    MsgBox("El comprobante se encuentra 'Aprobado' debe anularse en el módulo de 'Anulación de Remisión'")
                                Else
                                    MsgBox("El comprobante no esta 'Rechazado', no se puede anular en este módulo")
                                End If
                            Else
                                MsgBox("El comprobante aún no tiene una respuesta de la SET")
                            End If
                        End If

                   End If
                End If

            End If
        End If

    End Sub

End Class
End Namespace
