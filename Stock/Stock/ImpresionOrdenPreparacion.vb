' Reprints a goods-delivery document for an existing sale. The user picks a voucher type, which
' defaults to "CON" when that code exists for the company, and enters the document number. Leaving
' the number field looks up the sale, its client, branch and date, and lists the order lines in
' the grid. The print button asks for confirmation and finds this machine's printer for the
' voucher type. It then loads the stamp data with traerdatosempresa and prints three numbered
' passes through ImpEntrega2. Window state and the two background gradient colors are read from
' ElriVo.xml on load and written back on close.
Option Compare Text
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Namespace stock
Partial Public Class ImpresionOrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper for table lookups and validation; most field fills on this form go through its
    ''' Validar_Tabla and Descripcion_Tabla calls.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Private sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Used to query the per-machine detail rows that supply the printer name and the stamp data.
    ''' </summary>
    Private sentdetpc As New SentDetallePc.DetPc
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private ser As New BD.ABD
    Private codSucursal As Long
    ''' <summary>
    ''' Internal key of the sale found for the typed number and voucher type; zero when the lookup
    ''' fails.
    ''' </summary>
    Private codVenta As Long
    Private dtDetalle As New DataTable("DETALLE")
    Private dtCobranza As New DataTable("COBRANZA")
    Private detexistencia As New DataTable
    Private myDataSet2 = New DataSet("myDataSet2")
    Private canDecimales As Integer
    ''' <summary>
    ''' Color names captured whenever a gradient color changes, so the Closing handler can store
    ''' them in the XML settings.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private ultimoinventario As String
    ''' <summary>
    ''' Voucher code read back from the found sale record and passed to the report, instead of the
    ''' code typed on screen.
    ''' </summary>
    Private codcomp As Long
    Private dtRemisiones As New SentSucursal.Sucursal
    '----------------------------------------------------
    Private Timbrado As String
    ''' <summary>
    ''' Stamp fields filled by traerdatosempresa and passed unchanged into the report data; they
    ''' keep their previous values when the query returns no rows.
    ''' </summary>
    Private iniciovigencia As String
    Private HabTimbrado As String
    Private finvigencia As String
    ''' <summary>
    ''' Gate checked before printing; only traerdatosempresa sets it, and only a zero voucher code
    ''' clears it.
    ''' </summary>
    Private datosEmpresaOk As Boolean

    ''' <summary>
    ''' Refresh repaints the gradient background at once; the names are kept for saving when the
    ''' form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color, instead of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        'Create the brush using the 2 points selected
        Dim myBrush As Drawing.Brush

        'Try to fill the rectangle
        Try

            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the window is minimized, so the Catch lets that paint pass do nothing.
            myBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            'Fill the rectangle
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)


        Catch
            'Something went wrong...no need to specify what
        Finally
            'Avoid Memory leakage
            If Not myBrush Is Nothing Then myBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Order matters: fonts and Escape handlers first, then Limpiar sets defaults, then
    ''' Configuraciones restores window state and colors before focus goes to the voucher field.
    ''' </summary>
    Private Sub ReimpresionRemision_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the same three keys under configuration/Usuario in
    ''' ElriVo.xml, which sits next to the executing assembly, and saves the file.
    ''' </summary>
    Private Sub ReimpresionRemision_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim entry As XmlNode
        Dim Assem As Assembly
        Assem = Assembly.GetExecutingAssembly()
        Dim archivo As String
        archivo = Assem.Location
        Dim directorio As String
        directorio = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim fich As New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fich.FullName)
        For Each entry In doc.Item("configuration").Item("Usuario")
            If entry.Name = "add" Then
                If entry.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    ' Only the maximized state is remembered as "1"; normal and minimized windows
                    ' both store "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        entry.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        entry.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If entry.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    entry.Attributes.GetNamedItem("value").Value = color1
                End If
                If entry.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    entry.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(fich.FullName)
    End Sub

    ''' <summary>
    ''' The gradient is computed from the client rectangle, so it must be repainted whenever the
    ''' size changes.
    ''' </summary>
    Private Sub ReimpresionRemision_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Resets every field. A Tag of 0 means nothing is selected, and the date falls back to today.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = Today.ToShortDateString
        TextBox6.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label7.Text = ""
        ' Preselects voucher type "CON" only when that number exists for the current company; its
        ' internal code goes to the Tag and its description to Label20.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", CStr(EmpCodigo)) = True Then
            TextBox3.Text = "CON"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The value "1" maximizes the window and any other value gives a normal window; the color
    ''' entries are turned back into colors with Color.FromName.
    ''' </summary>
    Public Sub Configuraciones()
        Dim entry As XmlNode
        Dim Assem As Assembly
        Assem = Assembly.GetExecutingAssembly()
        Dim archivo As String
        archivo = Assem.Location
        Dim directorio As String
        directorio = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim fich As New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fich.FullName)
        For Each entry In doc.Item("configuration").Item("Usuario")
            If entry.Name = "add" Then
                If entry.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If entry.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If entry.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Color.FromName(entry.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If entry.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(entry.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the direct children of the given control are visited, so controls nested inside a
    ''' GroupBox or Panel get neither the Escape handler nor the styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFnc As New Funcion.Funcion
        Dim tmn1, tmn2, tmn3, tmn4 As Single
        ' Each font size is the matching TAMANO value plus a quarter point.
        tmn1 = TAMANO1 + 0.25
        tmn2 = TAMANO2 + 0.25
        tmn3 = TAMANO3 + 0.25
        tmn4 = TAMANO4 + 0.25
        For Each subControl As Control In elControl.Controls()
            AddHandler subControl.KeyPress, AddressOf Me.Salir
            ' Matching is on the exact runtime type name, so a derived control with a different
            ' class name keeps its designer font and color.
            If subControl.GetType().Name = "TextBox" Or subControl.GetType().Name = "RadioButton" Or subControl.GetType().Name = "TxtConta" Or subControl.GetType().Name = "ComboBox" Or subControl.GetType().Name = "TxtMoneda" Or subControl.GetType().Name = "DataGrid" Or subControl.GetType().Name = "GroupBox" Then
                subControl.Font = New Font("Microsoft Sans Serif", tmn1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                subControl.ForeColor = Color.FromArgb(CType(CType(sentFnc.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFnc.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFnc.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If subControl.GetType().Name = "Label" Or subControl.GetType().Name = "Panel" Then
                subControl.Font = New Font("Microsoft Sans Serif", tmn2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                subControl.ForeColor = Color.FromArgb(CType(CType(sentFnc.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFnc.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFnc.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If subControl.GetType().Name = "CheckBox" Or subControl.GetType().Name = "FlatCheckBox" Then
                subControl.Font = New Font("Microsoft Sans Serif", tmn1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                subControl.ForeColor = Color.FromArgb(CType(CType(sentFnc.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFnc.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFnc.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If subControl.GetType().Name = "Button" Then
                subControl.Font = New Font("Microsoft Sans Serif", tmn3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                subControl.ForeColor = Color.FromArgb(CType(CType(sentFnc.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFnc.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFnc.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached to every direct child by AsignarEventos, so Escape (ASCII 27) closes the form from
    ''' whichever of them has focus.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The button named cmdAnular runs the reprint flow, not an annulment.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnular.Click
        Reimprimir2()
    End Sub

    ''' <summary>
    ''' The string "0" is skipped, so validation results can be passed straight in and only real
    ''' messages pop up.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the shared search globals, then shows the BuscarCodigo dialog. Campo_clave_tablas ends
    ''' as the chosen code after OK, or "0" after any other result.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscadorC As New BuscarCodigo
        Dim sentFnc As New Funcion.Funcion
        Campo_clave_tablas = CType(0, String)
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        buscadorC.Text = nombre_tabla
        buscadorC.ShowDialog()
        If buscadorC.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultadoBusqueda As parametros
            resultadoBusqueda = buscadorC.ResultadoBusqueda
            Campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        buscadorC.Dispose()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character missing from StringCadena is turned into 0 and swallowed below, so '*'
        ' opens the lookup only if StringCadena contains it.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        Select Case KeyAscii
            Case 13
                TextBox4.Focus()
            Case 42
                ' '*' (42) opens the voucher-type search; the shared globals then carry the chosen
                ' code, number and description back to the form.
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key means the search was cancelled, so the current selection is left as
                ' it is.
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        Select Case KeyAscii
            Case 13
                ' Enter on a blank number keeps focus here and shows a message; otherwise focus
                ' moves to the date.
                If TextBox4.Text.Trim.Length = 0 Then
                    Mensaje("Debe ingresar un número de Remisión.")
                    TextBox4.Tag = 0
                    TextBox4.Focus()
                Else
                    TextBox5.Focus()
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        Select Case KeyAscii
            Case 13
                ' Enter jumps to the print button; the key is not marked handled here.
                cmdAnular.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down both jump to the number field, because there are only two fields to cycle
        ' between.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The shared validator checks the typed voucher number for this company and updates
        ' Label20; any text it returns other than "0" is shown.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Throwaway label that receives the description the validator writes, since only its
        ' message matters here.
        Dim aux As New Windows.Forms.Label
        Dim TemVar As Long
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, aux, "CODVENTA", "VENTAS", "NUMVENTA", "NUMVENTA", CStr(EmpCodigo)))
        If TextBox4.Text <> "" Then
            ' The company argument gets an extra AND clause, so the number is looked up only under
            ' the selected voucher code. For example, number 150 under voucher code 3 finds only
            ' that sale, even if another voucher type also has a 150.
            codVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text.Trim, CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ", True)
            ' Reads the voucher code back from the sale found by its internal key; codVenta is 0
            ' when nothing matched.
            codcomp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", CStr(codVenta), CStr(EmpCodigo), True)
            If codVenta = 0 Then
                Mensaje("El Número ingresado no pertenece al tipo de comprobante a reimprimir... Verifique!!!")
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox5.Text = Today.ToShortDateString
                TextBox6.Text = ""
                TextBox4.Focus()
            Else
                TextBox4.Tag = codVenta
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CStr(codVenta), CStr(EmpCodigo), True)
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox1.Tag)), EmpCodigo, True)
                ' Builds "Surname Name" in SQL with the outer spaces trimmed, so a client with an
                ' empty first name still shows without a trailing blank.
                Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox1.Tag)), EmpCodigo, True)
                ' The branch is taken again by number plus voucher filter, the same way codVenta
                ' was found, not by codVenta.
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "NUMVENTA", TextBox4.Text.Trim, CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Val(TextBox2.Tag)), EmpCodigo, True)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Val(TextBox2.Tag)), EmpCodigo, True)
                ' CONVERT style 103 formats the sale date as dd/mm/yyyy text, which is the form
                ' ImpEntrega2 later casts back in its query.
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", CStr(codVenta), EmpCodigo, True)
                ' Loads the order lines for the sale just found into the grid; it relies on
                ' TextBox4.Tag already holding codVenta.
                VerificarDatos()
            End If
        Else
            ' An empty number clears the whole form, including the preselected "CON" voucher.
            Limpiar()
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

    End Sub

    ''' <summary>
    ''' Asks the user to type the number again. It returns True only when the trimmed entry equals
    ''' the trimmed TextBox4 text, and the black background marks the field being confirmed during
    ''' the prompt.
    ''' </summary>
    Private Function VerificaNumero() As Boolean
        Dim TempVar As String
        Dim NumNota As String
        Dim valorInicial As String
        TempVar = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & Chr(13) & " "
        TextBox4.BackColor = Color.Black
        NumNota = InputBox("Ingrese el Numero de Venta a Anular", "Reconfirmar Numero de Venta", valorInicial)
        If NumNota.Trim <> TextBox4.Text.Trim Then
            Mensaje("No coinciden el Número ingresado con la Factura a anular... Verifique!!!")
            cmdAnular.Focus()
            TextBox4.BackColor = Color.White
            Return False
        Else
            TextBox4.BackColor = Color.White
            Return True
        End If
    End Function

    ''' <summary>
    ''' Confirms, finds the printer, loads stamp data, then prints. Limpiar runs after every
    ''' confirmation answer, so the form is empty again even when nothing was printed.
    ''' </summary>
    Private Sub Reimprimir2()
        If TextBox4.Text = "" Then
            Mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()
        Else
            Dim dlgMensaje As New frmMensaje
            dlgMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
            dlgMensaje.ShowDialog()
            If dlgMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                '----------------------------- DETERMINA LA IMPRESORA DE LA MAQUINA
                nomImpresora = ""
                Dim errImpresora As String = ""
                'Buscamos la impresora de la máquina
                If nomImpresora = "" Then
                    Try
                        ' The lookup is keyed by voucher code, machine IP, company and branch; if
                        ' several rows come back, the last one read sets the printer.
                        dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            While dr.Read
                                nomImpresora = dr("impresora")
                            End While
                        Catch exLectura As Exception
                            ' Read errors are kept, so the real message is shown instead of the
                            ' generic "no printer" text.
                            errImpresora = exLectura.Message
                        Finally
                            dr.Close()
                        End Try
                    Catch ex As Exception
                        errImpresora = ex.Message
                    End Try
                End If
                '-------- RI VERIFICO SI ENCONTRÓ ALGUNA
                If errImpresora <> "" Then
                    Mensaje(errImpresora)
                ElseIf nomImpresora = "" Then
                    Mensaje("No ha seleccionado una impresora")
                Else
                    'Buscamos los datos de la Empresa para ir a imprimir
                    traerdatosempresa()
                    ' Printing happens only when traerdatosempresa found a valid voucher code.
                    If datosEmpresaOk Then ImpEntrega2(nomImpresora)
                End If
            End If
            dlgMensaje.Dispose()
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Variant that swallows lookup errors and keeps an existing printer name. After loading the
    ''' stamp data it queries the printer again, so the name printed to comes from that second read.
    ''' </summary>
    Private Sub Reimprimir()
        If TextBox4.Text = "" Then
            Mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()
        Else
            Dim dlgMensaje As New frmMensaje
            dlgMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
            dlgMensaje.ShowDialog()
            If dlgMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                '----------------------------- DETERMINA LA IMPRESORA DE LA MAQUINA
                If nomImpresora = "" Then
                    Try
                        dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            While dr.Read
                                nomImpresora = dr("impresora")
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try
                    Catch
                    End Try
                End If
                '-------- RI VERIFICO SI ENCONTRÓ ALGUNA
                If nomImpresora = "" Then
                    Mensaje("No ha seleccionado una impresora")
                Else
                    'Buscamos los datos de la Empresa para ir a imprimir
                    traerdatosempresa()
                    '--seteo la impresora para imprimir
                    Try
                        dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            While dr.Read
                                nomImpresora = dr("impresora")
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try
                    Catch
                    End Try
                    If datosEmpresaOk Then ImpEntrega2(nomImpresora)
                End If
            End If
            dlgMensaje.Dispose()
            Limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Resolves the voucher code from the typed number (TextBox3.Text, not its Tag), then reads the
    ''' stamp number, enabled flag and validity dates for that code. Any exception is swallowed, and
    ''' only the zero-code case clears datosEmpresaOk.
    ''' </summary>
    Public Sub traerdatosempresa()
        datosEmpresaOk = True
        Try
            'Buscamos los datos de la MATRIZ PARA EL TIMBRADO DE COMPROBANTES
            Dim CodComprobante As Integer = CInt(sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, CStr(EmpCodigo), True))
            ' A zero code means the typed voucher number does not exist for this company, so the
            ' field is cleared and printing is blocked.
            If CodComprobante = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                datosEmpresaOk = False
                Exit Sub
            End If
            ' This query passes IpMaquina2 where the printer lookups pass IpMaquina; the last row
            ' read supplies all four stamp fields.
            dr = sentdetpc.Ultimo(CodComprobante, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    Timbrado = dr("NROTIMBRADO")
                    HabTimbrado = dr("HABTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Prints three passes of the same report object. Each pass rebuilds the data with aux (1, 2,
    ''' 3) passed in, so every pass can differ by copy number.
    ''' </summary>
    Public Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim ruta As String
        Dim sentFnc As New Funcion.Sistema
        Dim sentReporte As New SentInformes.Informes
        Dim objReporteCrystal As New impNotaRemisionAutoimpresor
        ' Finds the sale key in VENTASENTREGA by remission number, delivery date and voucher code.
        ' Single quotes in the date text are doubled before being placed inside the SQL literal.
        Dim codVentaEntrega As Integer = CInt(sentFuncion.Validar_Tabla("CODVENTA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, CStr(EmpCodigo) & "AND CAST(FECHAENTREGA AS DATE)='" & TextBox5.Text.Trim.Replace("'", "''") & "' AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True))
        Dim aux As Integer
        aux = 1
        Do While aux <= 3
            ' When the application path ends in "bin" (any case, due to Option Compare Text), its
            ' last four characters are removed. For example, "...\Stock\bin" becomes "...\Stock",
            ' and the schema is then read from "...\Stock\DsBalance.xsd".
            ruta = sentFnc.AppPath(False)
            Try
                ' The Try has no Catch, so a path shorter than three characters still raises its
                ' exception to the caller.
                Dim paso As String = ruta.Substring(ruta.Length - 3, 3)
                If paso = "bin" Then
                    ruta = ruta.Substring(0, ruta.Length - 4)

                End If
            Finally
            End Try
            ruta = ruta & "\DsBalance.xsd"
            ' -----------------------------------------------------------------------
            'Llama al procedimiento que toma los datos y arma el reporte.
            objReporteCrystal.SetDataSource(sentReporte.ImpEntregaMercaderiaAutoimpresor(ruta, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, codcomp, TextBox5.Text, Timbrado, HabTimbrado, iniciovigencia, finvigencia, aux, codVentaEntrega, SucursalTimbrado, PuntoExpedicion))
            '' Le mandamos el reporte a la impresora
            objReporteCrystal.PrintOptions.PrinterName = nomImpresora
            ' One copy per pass, uncollated; the 0, 0 page range asks for all pages.
            objReporteCrystal.PrintToPrinter(1, False, 0, 0)
            aux = aux + 1
        Loop
        ' The report is closed and disposed only after all three passes, because the same object
        ' is reused on each one.
        objReporteCrystal.Close()
        objReporteCrystal.Dispose()
    End Sub

    ''' <summary>
    ''' Single-pass print with a different report class and no stamp fields; it builds the same
    ''' DsBalance.xsd path as ImpEntrega2.
    ''' </summary>
    Public Sub ImpEntrega(ByVal nomImpresora As String)
        Dim ruta As String
        Dim sentFnc As New Funcion.Sistema
        Dim sentReporte As New SentInformes.Informes
        Dim objReporteCrystal As New impNotaRemisionACTUAL
        ruta = sentFnc.AppPath(False)
        Try
            Dim paso As String = ruta.Substring(ruta.Length - 3, 3)
            If paso = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)

            End If
        Finally
        End Try
        ruta = ruta & "\DsBalance.xsd"
        ' -----------------------------------------------------------------------
        'Llama al procedimiento que toma los datos y arma el reporte.
        objReporteCrystal.SetDataSource(sentReporte.ImpEntregaMercaderia(ruta, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, codcomp, TextBox5.Text))
        '' Le mandamos el reporte a la impresora
        objReporteCrystal.PrintOptions.PrinterName = nomImpresora
        objReporteCrystal.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Fetches the order lines for the sale key in TextBox4.Tag. The returned table is named
    ''' "Table", which is the name MakeDataStyle's style maps to.
    ''' </summary>
    Public Sub VerificarDatos()
        myDataSet2 = New DataSet
        ' -------------------------------------------------
        Dim dsPedido As DataSet = sentVentas.DsRecorrerDescripcionPedido(Val(TextBox4.Tag))
        detexistencia = dsPedido.Tables("Table")
        ' -------------------------------------------------
        MakeDataStyle()
        dGexistencia.DataSource = dsPedido.Tables("table")
        ' Moves the grid cursor to the last line so the most recent item is selected after
        ' loading.
        Dim r As Integer = detexistencia.Rows.Count - 1
        Dim cell As New DataGridCell(r, 0)
        dGexistencia.CurrentCell = cell
    End Sub

    ''' <summary>
    ''' Builds a read-only grid style with three columns: code, description and quantity. The style
    ''' applies only because its MappingName matches the bound table's name "Table".
    ''' </summary>
    Private Sub MakeDataStyle()
        'creamos una tabla
        Dim dgStyleGridHeader As New DataGridTableStyle
        dgStyleGridHeader.MappingName = "Table"
        dgStyleGridHeader.AlternatingBackColor = Color.LightGray
        'creamos una columna
        Dim columnaTextBox As New DataGridTextBoxColumn
        columnaTextBox = New DataGridTextBoxColumn
        columnaTextBox.MappingName = "CodigoBarra"
        columnaTextBox.HeaderText = "Codigo"
        columnaTextBox.Width = 50
        'agregamos la columna a la tabla
        dgStyleGridHeader.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn
        columnaTextBox.MappingName = "Desproducto"
        columnaTextBox.HeaderText = "Descripción"
        columnaTextBox.Width = 270
        'agregamos la columna a la tabla
        dgStyleGridHeader.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn
        columnaTextBox.MappingName = "Cantidad"
        columnaTextBox.HeaderText = "Cantidad"
        columnaTextBox.Width = 70
        'agregamos la columna a la tabla
        dgStyleGridHeader.GridColumnStyles.Add(columnaTextBox)
        dgStyleGridHeader.SelectionBackColor = Color.PaleGreen
        dGexistencia.ReadOnly = True
        ' Old styles are cleared first, because each lookup rebuilds a style with the same mapping
        ' name and the grid holds one style per name.
        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(dgStyleGridHeader)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
