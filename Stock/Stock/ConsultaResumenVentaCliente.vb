' A Windows form that shows one customer's sales totals, split into cash and credit and into GS
' and DL amounts, optionally limited to a date range. On load it styles the direct child controls,
' clears the fields and reads the window state and gradient colors from ElriVo.xml beside the
' executing assembly; on closing it writes those same keys back. The customer number typed in
' txtCliente is resolved to a CODCLIENTE kept in txtCliente.Tag, and cmdMostrar then builds the
' date filter into the condiciones field before CargarTotales passes Tag, condiciones, EmpCodigo
' and the chosen cotizacion column to the sales summary query. Option Compare Text makes every
' string comparison here case-insensitive, including the type-name, element-name and key matches.
Option Compare Text

Imports BD

Namespace stock
Partial Public Class ConsultaResumenVentaCliente
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim sentCliente As New SentClientes.Clientes
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion; every piece starts with " AND ", so it is meant to
    ''' be appended after an existing WHERE clause, and it is empty when no date is given.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim cotizacion3 As Boolean = False
    Dim codmonedaCompra As Long = 0
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Column name handed to the summary query, set by CargarTotales from the radio buttons; if
    ''' neither button is checked it keeps its previous value.
    ''' </summary>
    Dim cotizacion As String
    ''' <summary>
    ''' Filled only by ColorChanged with the color names, and written unchanged into the
    ''' configuration file on closing.
    ''' </summary>
    Dim Color1, Color2 As String

#Region " Windows Form Designer generated code "
    'Funcion para manejo de colores del formulario
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the newly
        ' picked colors.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor. The
    ''' empty Catch swallows any failure, such as the ArgumentException LinearGradientBrush raises
    ''' for a zero-size client area when the form is minimized, and Finally still disposes the
    ''' brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim defaultBrush As System.Drawing.Brush = Nothing
        Try

            ' Define the gradient brush based on the TopLeftColor and the BottomRightColor properties
            defaultBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Paint the background of the form and fill all the control
            e.Graphics.FillRectangle(defaultBrush, Me.ClientRectangle)


        Catch
        Finally

            ' dispose the gradient brush we have created as it it now useless
            If defaultBrush IsNot Nothing Then defaultBrush.Dispose()
        End Try
    End Sub
#End Region 'Funcion para manejo de colores del formulario

    ''' <summary>
    ''' Applies the saved user settings by scanning the "add" elements under configuration/Usuario
    ''' and matching on their key attribute; the key names must stay identical to the ones the
    ''' Closing handler writes. A value of "1" maximizes the window, and any other value gives
    ''' Normal. A missing file or missing node is not handled here, so the exception reaches the
    ''' Load handler.
    ''' </summary>
    Sub Configuraciones()
        Dim miAsambly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim objetoMiAssembly As String = miAsambly.Location

        Dim archivoConfiguracion As System.IO.FileInfo

        Dim myValue = objetoMiAssembly
        Dim nomDir As String = System.IO.Path.GetDirectoryName(myValue)

        ' The file is looked up in the same directory as the running assembly, not in the current
        ' working directory.
        archivoConfiguracion = New System.IO.FileInfo(nomDir + "\ElriVo.xml")

        Dim fileStockXml As New Xml.XmlDocument
        fileStockXml.Load(archivoConfiguracion.FullName)
        Dim elemento As Xml.XmlNode

        For Each elemento In fileStockXml("configuration")("Usuario")
            If elemento.Name = "add" Then

                Select Case elemento.Attributes.GetNamedItem("key").Value

                    Case "RangoResumenCompras"
                        If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = Windows.Forms.FormWindowState.Maximized
                        Else
                            Me.WindowState = Windows.Forms.FormWindowState.Normal
                        End If

                    Case "RangoResumenComprasColor1"
                        Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(elemento.Attributes.GetNamedItem("value").Value.ToString)

                    Case "RangoResumenComprasColor2"
                        Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(elemento.Attributes.GetNamedItem("value").Value.ToString)

                End Select
            End If

        Next elemento
    End Sub

    ''' <summary>
    ''' Styles the controls and adds the Escape handler only for the direct children of elControl;
    ''' it does not recurse, so controls nested inside a GroupBox or panel keep their designer
    ''' fonts. Controls are matched on their exact short type name, so a subclass with a different
    ''' name falls through every branch.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control) 'OK
        Dim f As New Funcion.Funcion
        'Control para cargar controles por codigo:
        Dim nControl As Control

        ' Each configured size is enlarged by a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25.
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25

        'Barremos todos los controles del formulario
        For Each nControl In elControl.Controls 'OK

            ' Every direct child gets this handler in addition to its own KeyPress handlers, so
            ' Escape closes the form from any of them.
            AddHandler nControl.KeyPress, AddressOf Salir

            If nControl.GetType.Name = "TextBox" Or nControl.GetType.Name = "RadioButton" Or nControl.GetType.Name = "TxtConta" Or nControl.GetType.Name = "ComboBox" _
            Or nControl.GetType.Name = "CheckedListBox" Or nControl.GetType.Name = "TxtMoneda" Then
                nControl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                nControl.ForeColor = System.Drawing.Color.FromArgb(f.ColorRed(CONCOLOR1), f.ColorGreen(CONCOLOR1), f.ColorBlue(CONCOLOR1))
            End If

            If nControl.GetType.Name = "Label" Or nControl.GetType.Name = "GroupBox" Then
                nControl.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                nControl.ForeColor = System.Drawing.Color.FromArgb(f.ColorRed(CONCOLOR2), f.ColorGreen(CONCOLOR2), f.ColorBlue(CONCOLOR2))
            End If

            If nControl.GetType.Name = "CheckBox" Then
                nControl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                nControl.ForeColor = System.Drawing.Color.FromArgb(f.ColorRed(CONCOLOR4), f.ColorGreen(CONCOLOR4), f.ColorBlue(CONCOLOR4))
            End If

            If nControl.GetType.Name = "Button" Then
                nControl.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                nControl.ForeColor = System.Drawing.Color.FromArgb(f.ColorRed(CONCOLOR3), f.ColorGreen(CONCOLOR3), f.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' ASCII 27 is the Escape key.
        If (KeyAscii = 27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the text in the auto-hiding popup; the string "0" works as a marker meaning there is
    ''' nothing to show.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        'Muestra un mensaje
        If mensaje_desplegar = "0" Then Exit Sub

        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        'CARGO LA PANTALLA CON EL EFECTO GOST
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Resets both the criteria and the results. It also disables Informe, so a report cannot be
    ''' built from cleared fields until Mostrar runs again. txtCliente.Tag is not reset here, but
    ''' cmdMostrar refuses to run while the customer text is empty.
    ''' </summary>
    Sub Limpiar()
        txtDesdeFecha.Text = ""
        txtHastaFecha.Text = ""
        txtCliente.Text = ""


        txtMonedaContadoDL.Text = ""
        txtMonedaContadoGS.Text = ""
        txtMonedaCreditoDL.Text = ""
        txtMonedaCreditoGS.Text = ""
        txtMonedaTotalDL.Text = ""
        txtMonedaTotalGS.Text = ""
        lblCliente.Text = ""
        txtMonedaDLenGS.Text = ""
        txtMonedaTotalGralGS.Text = ""
        txtFecha.Text = ""


        rdbCotizacion1.Checked = True
        rdbCotizacion3.Checked = False

        cmdInforme.Enabled = False

        txtDesdeFecha.Focus()

    End Sub

    ''' <summary>
    ''' Builds condiciones from the two date boxes. Each empty box simply drops its bound: with only
    ''' Desde filled the result is " AND V.FECHAVENTA &gt;= CAST('&lt;desde&gt;' AS DATETIME)", with
    ''' both filled it is an inclusive BETWEEN, and with neither filled it is "".
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        'fechas
        If txtDesdeFecha.Text.Trim.Length > 0 And txtHastaFecha.Text.Trim.Length > 0 Then
            ' Single quotes are doubled so a quote typed in the box cannot end the SQL literal.
            ' The string is turned into a date by the database's CAST, so how it is read depends
            ' on the server's date settings.
            condiciones = condiciones + " AND V.FECHAVENTA BETWEEN CAST('" + Replace(txtDesdeFecha.Text.Trim, "'", "''") + "' AS DATETIME) AND CAST('" + Replace(txtHastaFecha.Text.Trim, "'", "''") + "' AS DATETIME) "
        End If

        If txtDesdeFecha.Text.Trim.Length = 0 And txtHastaFecha.Text.Trim.Length > 0 Then
            condiciones = condiciones + " AND V.FECHAVENTA <= CAST('" + Replace(txtHastaFecha.Text.Trim, "'", "''") + "' AS DATETIME)"
        End If

        If txtDesdeFecha.Text.Trim.Length > 0 And txtHastaFecha.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND V.FECHAVENTA >= CAST('" + Replace(txtDesdeFecha.Text.Trim, "'", "''") + "' AS DATETIME)"
        End If

    End Sub

    ''' <summary>
    ''' Sets the tooltips, clears the same fields as Limpiar except txtFecha, and makes the result
    ''' boxes read-only so that only CargarTotales fills them.
    ''' </summary>
    Sub Texto()
        Tool.SetToolTip(Me.cmdMostrar, "Muestra los totales")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        Tool.SetToolTip(Me.cmdInforme, "Genera un informe con los datos cargados")

        txtDesdeFecha.Text = ""
        txtHastaFecha.Text = ""
        txtCliente.Text = ""


        txtMonedaContadoDL.Text = ""
        txtMonedaContadoGS.Text = ""
        txtMonedaCreditoDL.Text = ""
        txtMonedaCreditoGS.Text = ""
        txtMonedaTotalDL.Text = ""
        txtMonedaTotalGS.Text = ""
        lblCliente.Text = ""
        txtMonedaDLenGS.Text = ""
        txtMonedaTotalGralGS.Text = ""


        txtMonedaContadoDL.ReadOnly = True
        txtMonedaContadoGS.ReadOnly = True
        txtMonedaCreditoDL.ReadOnly = True
        txtMonedaCreditoGS.ReadOnly = True
        txtMonedaTotalDL.ReadOnly = True
        txtMonedaTotalGS.ReadOnly = True
        txtMonedaDLenGS.ReadOnly = True
        txtMonedaTotalGralGS.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Returns today's date as dd/MM/yyyy, built piece by piece; for example, day 5 of month 3
    ''' gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Styling runs first, so the fonts apply before the fields are cleared. Configuraciones runs
    ''' last, so the saved window state and colors override the designer values, and focus ends on
    ''' cmdMostrar rather than on the date box that Limpiar focused.
    ''' </summary>
    Private Sub RangoResumenCompras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones() 'Para la maximizacion del form

        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Passes the table and column names to the BuscarCodigo dialog through shared globals and then
    ''' reads the chosen code into Campo_clave_tablas. That value is reset to "0" first, so a
    ''' cancelled dialog leaves "0".
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo
        Dim f As New Funcion.Funcion

        Campo_clave_tablas = "0"
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()

        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim SalidaValor As parametros = BuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = SalidaValor.CodBuscar
        End If

        BuscarCodigo.Dispose()

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It updates the value attribute of the same three keys in place and
    ''' saves the whole document, saving the window state as "1" for maximized and "0" otherwise. A
    ''' key that is absent from the file is not added.
    ''' </summary>
    Private Sub RangoResumenCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Guarda las configuraciones del Usuario
        Dim miAsambly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim objetoMiAssembly As String = miAsambly.Location

        Dim archivoConfiguracion As System.IO.FileInfo

        Dim myValue = objetoMiAssembly
        Dim nomDir As String = System.IO.Path.GetDirectoryName(myValue)
        archivoConfiguracion = New System.IO.FileInfo(nomDir + "\ElriVo.xml")

        Dim fileStockXml As New Xml.XmlDocument
        fileStockXml.Load(archivoConfiguracion.FullName)
        Dim elemento As Xml.XmlNode

        For Each elemento In fileStockXml("configuration")("Usuario")
            If elemento.Name = "add" Then

                Select Case elemento.Attributes.GetNamedItem("key").Value
                    Case "RangoResumenCompras"

                        If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                            elemento.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            elemento.Attributes.GetNamedItem("value").Value = "0"
                        End If

                    Case "RangoResumenComprasColor1"
                        elemento.Attributes.GetNamedItem("value").Value = Color1

                    Case "RangoResumenComprasColor2"
                        elemento.Attributes.GetNamedItem("value").Value = Color2

                End Select
            End If
        Next

        ' The save happens during Closing with no error handling, so a file that cannot be written
        ' raises an error at close time.
        fileStockXml.Save(archivoConfiguracion.FullName)

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Needs a customer first. ArmarCondicion must run before CargarTotales because CargarTotales
    ''' reads the condiciones field it rebuilds.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If txtCliente.Text.Trim = "" Then
            Me.Mensaje("Ingrese un cliente")
            Exit Sub
        End If

        ArmarCondicion()
        CargarTotales()
        ' The latest sale date is looked up for the customer code alone, without the date filter
        ' or EmpCodigo, and the Tag value is concatenated straight into the SQL.
        txtFecha.Text = sentFuncion.ExecuteScalar("Select max(fechaventa) from ventas where codcliente=" & txtCliente.Tag)
        ' Informe is enabled even when CargarTotales found no rows.
        cmdInforme.Enabled = True

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Together with the date boxes' KeyDown handlers, the arrow keys form a loop: Down moves Desde
    ''' to Hasta, Hasta to Cliente and Cliente to Mostrar; Up moves Cliente to Hasta, Hasta to Desde
    ''' and Desde back to Cliente.
    ''' </summary>
    Private Sub txtCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaFecha.Focus()
            Case Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub
    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' On Enter, the typed NUMCLIENTE is resolved to CODCLIENTE, which is stored in Tag. The
        ' number and the "surname, name" label are then re-read from that code, so the box shows
        ' the stored form of the number.
        If KeyAscii = 13 Then


            If txtCliente.Text.Trim <> "" Then

                txtCliente.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text.Trim, EmpCodigo, True)

                txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo, True)
                lblCliente.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo, True)
            Else

                txtCliente.Tag = 0
                txtCliente.Text = ""
                lblCliente.Text = ""

            End If

            cmdMostrar.Focus()
        End If

        ' Typing '*' opens the customer search. A result of 0 means nothing was chosen and clears
        ' the selection; otherwise the chosen code is displayed the same way as on Enter. Handled
        ' keeps the '*' out of the box.
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas = 0 Then
                txtCliente.Tag = 0
                txtCliente.Text = ""
                lblCliente.Text = ""
            Else
                txtCliente.Tag = Campo_clave_tablas
                txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                lblCliente.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo, True)


            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub txtDesdeFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                txtHastaFecha.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Only slash, digits, backspace, Enter, space and '*' pass through; any other key sets
    ''' KeyAscii to 0 and is suppressed at the end.
    ''' </summary>
    Private Sub txtDesdeFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFecha.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim caracteres_validos As Object

        caracteres_validos = "/0123456789" + Chr(8) + vbCr + " *"

        ' InStr returns 0 when the character is not in the allowed set.
        If InStr(caracteres_validos, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else

            ' The slash is inserted before the typed digit whenever the text length is 2 or 5,
            ' counting from the text length and not from the caret. For example, typing 0,5,0,3,2
            ' produces "05/03/2", which follows the dd/MM/yyyy layout that funFecha also produces.
            If KeyAscii >= 48 And KeyAscii <= 57 And (txtDesdeFecha.Text.Length = 2 Or txtDesdeFecha.Text.Length = 5) Then
                txtDesdeFecha.AppendText("/")
            End If


            If KeyAscii = 13 Then

                txtHastaFecha.Focus()
            End If

            ' '*' replaces the box with today's date, and Handled stops the '*' itself from being
            ' appended.
            If KeyAscii = 42 Then '(Asc("*"))
                txtDesdeFecha.Text = funFecha()
                Me.Mensaje("Fecha de hoy cargada como fecha")
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtHastaFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFecha.Focus()
            Case Keys.Down
                txtCliente.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filtering, auto-slash and '*' behavior as txtDesdeFecha_KeyPress, except that Enter
    ''' moves on to the customer box.
    ''' </summary>
    Private Sub txtHastaFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFecha.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim caracteres_validos As Object

        caracteres_validos = "/0123456789" + Chr(8) + vbCr + " *"

        If InStr(caracteres_validos, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii >= 48 And KeyAscii <= 57 And (txtHastaFecha.Text.Length = 2 Or txtHastaFecha.Text.Length = 5) Then
                txtHastaFecha.AppendText("/")
            End If

            If KeyAscii = 13 Then

                txtCliente.Focus()
            End If

            If KeyAscii = 42 Then '(Asc("*"))
                txtHastaFecha.Text = funFecha()
                Me.Mensaje("Fecha de hoy cargada como fecha")
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Picks the cotizacion column from the radio buttons and runs the summary query. Only the
    ''' first returned row is read, and each total is assigned to the box's Text and then passed to
    ''' that box's TextoSQL. When no row comes back, a message is shown and the boxes keep whatever
    ''' they held before.
    ''' </summary>
    Private Sub CargarTotales()
        Dim dtTmp As New DataTable

        If rdbCotizacion1.Checked Then
            cotizacion = "V.COTIZACION1"
        End If

        If rdbCotizacion3.Checked Then
            cotizacion = "V.COTIZACION3"
        End If

        dtTmp = sentCliente.ConsultaResumenVentaCliente(txtCliente.Tag, condiciones, EmpCodigo, cotizacion)

        If dtTmp.Rows.Count > 0 Then

            txtMonedaContadoGS.Text = dtTmp.Rows(0).Item("TOTALCONTADOGS")
            txtMonedaContadoGS.TextoSQL(txtMonedaContadoGS.Text)

            txtMonedaCreditoGS.Text = dtTmp.Rows(0).Item("TOTALCREDITOGS")
            txtMonedaCreditoGS.TextoSQL(txtMonedaCreditoGS.Text)


            txtMonedaContadoDL.Text = dtTmp.Rows(0).Item("TOTALCONTADODL")
            txtMonedaContadoDL.TextoSQL(txtMonedaContadoDL.Text)

            txtMonedaCreditoDL.Text = dtTmp.Rows(0).Item("TOTALCREDITODL")
            txtMonedaCreditoDL.TextoSQL(txtMonedaCreditoDL.Text)

            txtMonedaTotalGS.Text = dtTmp.Rows(0).Item("TOTALGS")
            txtMonedaTotalGS.TextoSQL(txtMonedaTotalGS.Text)


            txtMonedaTotalDL.Text = dtTmp.Rows(0).Item("TOTALDL")
            txtMonedaTotalDL.TextoSQL(txtMonedaTotalDL.Text)


            txtMonedaDLenGS.Text = dtTmp.Rows(0).Item("TOTALDLENGS")
            txtMonedaDLenGS.TextoSQL(txtMonedaDLenGS.Text)

            txtMonedaTotalGralGS.Text = dtTmp.Rows(0).Item("TOTALGRALGS")
            txtMonedaTotalGralGS.TextoSQL(txtMonedaTotalGralGS.Text)
        Else
            MsgBox("No se ha podido recuperar los totales", MsgBoxStyle.Exclamation, "Cargar Totales")
        End If


    End Sub

    ''' <summary>
    ''' Repeats the Enter lookup when focus leaves the box, so a number typed without pressing Enter
    ''' is still resolved into Tag. Clearing the box resets Tag to 0.
    ''' </summary>
    Private Sub txtCliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim <> "" Then

            txtCliente.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text.Trim, EmpCodigo, True)

            txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo, True)
            lblCliente.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo, True)
        Else

            txtCliente.Tag = 0
            txtCliente.Text = ""
            lblCliente.Text = ""

        End If
    End Sub

    Private Sub txtFecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.TextChanged

    End Sub

    ''' <summary>
    ''' The button is only enabled after cmdMostrar has run, and Limpiar disables it again.
    ''' </summary>
    Private Sub cmdInforme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInforme.Click
        InformeResumenVentaCliente()
    End Sub

    Private Sub txtFecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.Validated

    End Sub

    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress

    End Sub

    Private Sub txtMonedaTotalGralGS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonedaTotalGralGS.TextChanged

    End Sub

    Private Sub txtFecha_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFecha.KeyDown

    End Sub

    Private Sub txtMonedaTotalGralGS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonedaTotalGralGS.KeyPress

    End Sub

    Private Sub txtMonedaTotalGralGS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMonedaTotalGralGS.KeyDown

    End Sub

    Private Sub txtMonedaTotalGralGS_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMonedaTotalGralGS.Validated

    End Sub
End Class
End Namespace
