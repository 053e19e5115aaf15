' Annuls a sales presupuesto. The user picks a voucher type in TextBox3 and a presupuesto number
' in TextBox4, either typed or chosen through the asterisk search. Validating TextBox4 fills in
' the client, the total and the currency, and loads the detail table. The Anular button checks
' that the record is still active and not linked to a sale, asks for confirmation, and then passes
' all of this to sentenciaPresupuesto.anular. Load reads the gradient background colors from
' ElriVo.xml beside the assembly, and Closing writes the chosen color names back to that file.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class AnularPresupuesto2
    ''' <summary>
    ''' Data-access object used twice: CargarDetalle loads the detail rows through it, and Anular
    ''' performs the annulment through it.
    ''' </summary>
    Private ReadOnly sentenciaPresupuesto As New SentPresupuesto.Presupuesto
    ''' <summary>
    ''' Branch of the selected presupuesto, filled in TextBox4_Validated and reset to 0 by Limpiar.
    ''' </summary>
    Private codSucursal As Long
    ''' <summary>
    ''' Detail rows of the selected presupuesto; Texto creates it empty, CargarDetalle replaces it,
    ''' and Anular passes it to anular.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' Color names recorded by ColorChanged; _Closing writes these two values into ElriVo.xml.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    ''' <summary>
    ''' Branch read again from PRESUPUESTOVENTAS at the moment of annulling, just before
    ''' confirmation.
    ''' </summary>
    Private sucursal As Long
    ''' <summary>
    ''' Currency code of the selected presupuesto; it decides the decimal count for TxtMoneda4 and
    ''' is passed to anular.
    ''' </summary>
    Private moneda As Long

    ''' <summary>
    ''' Este es el evento que dibuja el color de fondo del formulario con el color elegido
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged,
                                                                       BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the new colors before the names
        ' are stored.
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Este es el evento que dibuja el color de fondo del formulario con el color elegido
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim pincel As Brush = Nothing
        ' Any exception while painting is swallowed, and Finally disposes the brush whether or not
        ' FillRectangle ran.
        Try
            ' ForwardDiagonal runs the gradient from the top-left color to the bottom-right color
            ' across the whole client area.
            pincel = New Drawing2D.LinearGradientBrush(ClientRectangle,
                                                       TopLeftColor.Color,
                                                       BottomRightColor.Color,
                                                       Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            If pincel IsNot Nothing Then pincel.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Este es el evento que captura que el formulario ha cambiado de tamaño
    ''' </summary>
    Private Sub Caja_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' A resized client rectangle needs a full repaint, otherwise the gradient would keep its
        ' old proportions.
        Refresh()
    End Sub

    ''' <summary>
    ''' Este es el evento que se carga antes de q se muestre el formulario
    ''' </summary>
    Private Sub Anular_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Order matters: Texto creates dtDetalle and sets fonts, Limpiar resets fields and the
        ' decimal count, and Configuraciones then applies the saved colors.
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Call TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Aqui se asignan fuentes a controles en tiempo de diseño
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Con esto se limpian los objetos del formulario
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        ' Restores the default decimal count, since TextBox4_Validated may have set it to 0 for a
        ' currency without decimals.
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
    End Sub
    ''' <summary>
    ''' Leer las propiedades del programa
    ''' </summary>
    Public Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim location As String = ensamblado.Location
        Dim carpeta As String = location
        carpeta = Path.GetDirectoryName(location)
        ' The settings file is looked up in the folder of the executing assembly, not the current
        ' directory.
        Dim fi As New FileInfo(carpeta & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        ' Only "add" children of configuration/Usuario are checked; the key is the form Name plus
        ' a suffix, so a form named AnularPresupuesto2 reads AnularPresupuesto2Color1 and
        ' AnularPresupuesto2Color2.
        For Each XmlN As XmlNode In doc("configuration")("Usuario")
            If XmlN.Name = "add" Then
                If XmlN.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(XmlN.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If XmlN.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(XmlN.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Grabar las configuraciones del programa
    ''' </summary>
    Private Sub _Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim location As String = ensamblado.Location
        Dim carpeta As String = location
        carpeta = Path.GetDirectoryName(location)
        Dim fi As New FileInfo(carpeta & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        ' Only existing entries are updated; if a key for this form is absent, nothing is added
        ' and that color is not saved.
        For Each XmlN As XmlNode In doc("configuration")("Usuario")
            If XmlN.Name = "add" Then
                If XmlN.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    XmlN.Attributes.GetNamedItem("value").Value = color1
                End If
                If XmlN.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    XmlN.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' The whole document is written back in place, so every other setting in the file is kept.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Este evento captura si se apreto la tecla escape, y cierra el formulario
    ''' </summary>
    Private Sub Salir(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Escape arrives as character code 27, which equals Keys.Escape, so pressing it closes the
        ' form and triggers the color save in _Closing.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then Call Me.Close()
    End Sub
    Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles cmdAnular.Click
        Call Anular()
    End Sub
    ''' <summary>
    ''' Esta funcion se ejecuta cuando hay que anular algo
    ''' </summary>
    Private Sub Anular()
        ' The checks run in order, and the first failing one shows its message and stops; only a
        ' presupuesto that passes all of them reaches the confirmation.
        If TextBox3.Text = "" Then
            Call Mensaje("Ingrese un Comprobante", Nothing)
            Call TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Call Mensaje("Ingrese un Número", Nothing)
            Call TextBox4.Focus()
        ElseIf funcion.Validar_Tabla("ESTADO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(Val(TextBox4.Tag)), EmpCodigo) = 0 Then
            Call Mensaje("Este Presupuesto ya está anulado", Nothing)
            Call TextBox3.Focus()
        ElseIf funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASPRESUPUESTO", "CODPRESUPUESTO", TextBox4.Tag) > 0 Then
            Call Mensaje("Este Presupuesto pertenece a una Venta", Nothing)
            Call TextBox3.Focus()
        Else
            sucursal = funcion.Validar_Tabla("CODSUCURSAL", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox4.Tag, EmpCodigo)
            ' Only a Yes answer calls anular; in every case focus returns to TextBox3 afterwards.
            If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Anular") = MsgBoxResult.Yes Then
                ' dtDetalle must already hold this presupuesto's lines, which TextBox4_Validated
                ' ensures by calling CargarDetalle.
                If sentenciaPresupuesto.anular(TextBox4.Tag, sucursal, dtDetalle, TextBox3.Tag, EmpCodigo, TextBox4.Text, moneda, "", "", "", Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo) = True Then
                    Call Mensaje("Comprobante anulado correctamente", Nothing)
                    ' After success the form is cleared so another voucher can be entered right
                    ' away.
                    Call Limpiar()
                Else
                    Call Mensaje("Comprobante no ha sido anulado", Nothing)
                End If
            End If
            Call TextBox3.Focus()
        End If
    End Sub
    Public Sub CargarDetalle()
        ' Val turns an empty or non-numeric Tag into 0 instead of raising an error.
        dtDetalle = sentenciaPresupuesto.DsRecorrerDetalle(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Este evento ejecuta las siguientes tareas al presionar una tecla en el formulario
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves on to the number field.
        If KeyAscii = System.Windows.Forms.Keys.Return Then Call TextBox4.Focus()
        ' Character code 42 (the asterisk) opens the voucher-type search instead of being typed.
        If KeyAscii = 42 Then
            buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means nothing was chosen, so the code, text and description are all
            ' cleared.
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            ' Marks the asterisk as handled so it does not appear in the box.
            e.Handled = True
        End If
        ' A null character is swallowed rather than inserted.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Return Then Call cmdAnular.Focus()
        If KeyAscii = 42 Then
            ' The search lists only active presupuestos of the voucher type held in TextBox3.Tag
            ' that are not yet in VENTASPRESUPUESTO, which is the same rule Anular enforces.
            buscar_Tabla("PRESUPUESTOVENTAS PV INNER JOIN TIPOCOMPROBANTE T ON PV.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(PV.NUMPRESUPUESTO) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "PV.CODPRESUPUESTO", "RTRIM(PV.NUMPRESUPUESTO)", "Buscar Presupuesto", "PV.ESTADO = 1 AND PV.CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO) " & " AND PV.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                ' Only the number text is set here; the other fields are filled once the box is
                ' validated.
                TextBox4.Text = funcion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Este evento ejecuta las siguientes tareas al presionar una tecla en el formulario
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            ' Up and Down both move focus to the other field, since the form has only these two
            ' inputs.
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Este evento se ejecuta despues que se valida el control
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Este evento se ejecuta despues que se valida el control
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        ' A new CustomControl1 receives the validator's description output, so that text never
        ' appears on the form.
        Dim la As New MetroFormCustomControls.CustomControl1
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, la, "CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", "ESTADO = 1 AND NUMPRESUPUESTO", EmpCodigo), Nothing)
        If TextBox4.Text <> "" Then
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            ' The amount comes from an expression over the presupuesto's TOTALEXENTA,
            ' TOTALGRAVADA, TOTALIVA and TOTALDESCUENTO columns instead of a single column.
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox4.Tag), EmpCodigo)
            moneda = funcion.Validar_Tabla("CODMONEDA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox4.Tag, EmpCodigo)
            ' A currency whose DECIMALES is 0 shows whole amounts; any other value uses the
            ' default CANDECIMALESIMPORTE.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = 0
            Else
                TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If
            ' TextoSQL is applied after the decimal count has been chosen for this currency.
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            Call CargarDetalle()
        Else
            ' Clearing the number clears the whole form, including the stored branch and the
            ' decimal count.
            Call Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Text changes need no handling; every lookup waits for the Validated events.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
