' A Windows form for sending a "nominación" for an existing sale through
' FacturacionElectronica.Cancelacion.NominacionFE. The user picks a voucher type in TextBox3, then
' a sale of that type in TextBox4. Pressing '*' opens a search, and leaving the field validates
' what was typed. Choosing or validating a sale fills the customer, branch, currency precision and
' total from VENTAS, CLIENTES and MONEDA. The reason text in TextBox2 and the sale code kept in
' TextBox4.Tag are what the button later sends. The gradient background colors are read from
' ElriVo.xml on load and written back on close.
Imports CrystalDecisions.CrystalReports.Engine
Imports BD.Windows
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data
Imports Funcion
Imports System.Xml
Imports System.IO
Imports FnFE


Namespace Stock
Partial Public Class Nominacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper used for all single-value lookups; Validar_Tabla and Descripcion_Tabla take a column
    ''' expression, a table, a key column, a key value and the company code.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Private sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Branch of the selected sale, read from VENTAS.CODSUCURSAL whenever a sale is chosen; Limpiar
    ''' resets it to 0.
    ''' </summary>
    Dim codSucursal As Long
    Dim dtDetalle As DataTable
    Dim dtCobranza As DataTable
    ''' <summary>
    ''' Names of the two gradient colors, set only in ColorChanged and written to ElriVo.xml by
    ''' _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim sucursal As Long
    ''' <summary>
    ''' Currency code of the selected sale; it decides how many decimals TxtMoneda4 shows.
    ''' </summary>
    Dim moneda As Long

    ''' <summary>
    ''' Repaints so OnPaintBackground redraws the gradient with the new colors, then keeps their
    ''' names for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Any
    ''' drawing error is swallowed and the background is left unpainted; b stays Nothing if the
    ''' brush constructor throws, hence the check before Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
                       TopLeftColor.Color, _
                       BottomRightColor.Color, _
                       Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Forces a repaint so the gradient is stretched to the new client size rather than leaving
    ''' stale areas.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables and the Escape handler, Limpiar sets default field
    ''' values, and Configuraciones then applies the saved colors before the sale field gets focus.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Replaces dtDetalle and dtCobranza with empty named tables and sets the bold fonts for the
    ''' sale and total fields.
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
        ' Salir closes the form on Escape.
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)

    End Sub

    ''' <summary>
    ''' Tags are reset to 0 so later Val(Tag) lookups use key 0; the reason field returns to its
    ''' default text "Nominacion".
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = "Nominacion"
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        ' CANDECIMALESIMPORTE is the default precision until a sale's currency says otherwise.
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0

    End Sub

    ''' <summary>
    ''' Reads keys named after the form's Name plus Color1 or Color2; for example, a form named
    ''' Nominacion reads NominacionColor1 and NominacionColor2.
    ''' </summary>
    Public Sub Configuraciones()


        Dim thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim thisAssemblyPath As String = thisAssembly.Location
        Dim workingDirectory As String = Path.GetDirectoryName(thisAssemblyPath)

        ' Settings live in ElriVo.xml beside the executing assembly. Load throws if the file is
        ' missing.
        Dim Archivo = New FileInfo(workingDirectory & "\ElriVo.xml")
        Dim reader As New XmlDocument
        reader.Load(Archivo.FullName)
        ' Needs a configuration element holding a Usuario element; only its add children with a
        ' matching key are used, and other entries are ignored.
        For Each miConfiguration As XmlNode In reader.Item("configuration").Item("Usuario")
            If miConfiguration.Name = "add" Then
                If miConfiguration.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(miConfiguration.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If miConfiguration.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(miConfiguration.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rewrites ElriVo.xml on every close. Only keys already present are updated, and none are
    ''' added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


        Dim thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim thisAssemblyPath As String = thisAssembly.Location
        Dim workingDirectory As String = Path.GetDirectoryName(thisAssemblyPath)

        Dim Archivo = New FileInfo(workingDirectory & "\ElriVo.xml")
        Dim reader As New XmlDocument
        reader.Load(Archivo.FullName)
        ' Same key matching as Configuraciones, but here the stored names from color1 and color2
        ' replace the value attributes.
        For Each miConfiguration As XmlNode In reader.Item("configuration").Item("Usuario")
            If miConfiguration.Name = "add" Then
                If miConfiguration.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    miConfiguration.Attributes.GetNamedItem("value").Value = color1
                End If
                If miConfiguration.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    miConfiguration.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Overwrites the whole file in place, so the other settings are kept as loaded.
        reader.Save(Archivo.FullName)

    End Sub
    ''' <summary>
    ''' 27 is the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As [Object], ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim NumAsc As Short

        NumAsc = Asc(e.KeyChar)

        If NumAsc = 27 Then

            Me.Close()

        End If

    End Sub
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Nominar()
    End Sub

    Public Sub CargarDetalle()

        dtDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox4.Tag), 0)

    End Sub

    Public Sub CargaFacturaCobrar()
        dtCobranza = sentVentas.DsRecorrerCuotas(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the sale field, and '*' (42) opens the voucher-type search. The key
    ''' "0" back from the search means nothing was chosen, and the field is cleared.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress


        Dim NumAsc As Short

        NumAsc = Asc(e.KeyChar)
        If NumAsc = 13 Then
            TextBox4.Focus()
        End If

        If NumAsc = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it is not typed into the box.
            e.Handled = True
        End If


        ' A NUL character is swallowed.
        If NumAsc = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to the reason field. '*' searches sales joined to their voucher type and
    ''' customer, limited to ESTADO = 0 and the voucher type held in TextBox3.Tag. The search shows
    ''' the type, number and customer name, plus the sale date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress


        Dim NumAsc As Short


        NumAsc = Asc(e.KeyChar)
        If NumAsc = 13 Then
            TextBox2.Focus()
        End If

        If NumAsc = 42 Then

            Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON " _
                         & "V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON " _
                         & "V.CODCLIENTE = CL.CODCLIENTE", _
                         "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
                         "V.CODVENTA", _
                         "RTRIM(V.NUMVENTATIMBRADO)", _
                         "Buscar Venta", _
                         "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "", "")

            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                ' The sale code goes into Tag, and every later lookup and the final send use it;
                ' Text holds only the sale number.
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, EmpCodigo, True)
                codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                ' The total includes TOTALIVA only when the sale number is 13 or 15 characters
                ' long. For any other length it is TOTALEXENTA + TOTALGRAVADA - TOTALDESCUENTO.
                If TextBox4.TextLength = 15 Or TextBox4.TextLength = 13 Then
                    TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
                Else
                    TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
                End If

                moneda = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", CStr(TextBox4.Tag), EmpCodigo, True)

                ' A currency whose DECIMALES is 0 shows the total as a whole number; any other
                ' value uses CANDECIMALESIMPORTE.
                If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo, True) = 0 Then
                    TxtMoneda4.TxtMonedaDecimales = 0
                Else
                    TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
                End If

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                ' Reloads the sale's detail lines and installments into dtDetalle and dtCobranza,
                ' both keyed on TextBox4.Tag.
                CargarDetalle()
                CargaFacturaCobrar()
                cmdAnular.Focus()
            End If

            e.Handled = True

        End If

        If NumAsc = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down both switch focus between the voucher-type and sale fields; TextBox4_KeyDown
    ''' does the reverse.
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

    ''' <summary>
    ''' Checks the typed voucher-type number against TIPOCOMPROBANTE, fills Label20 with its
    ''' description, and shows any message returned.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)


    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Throwaway label: the validation wants somewhere to write a description, but none is
        ' shown for the sale.
        Dim lbl As New Label
        ' Checks the typed number against VENTAS while no customer is filled in yet or after the
        ' number was edited by hand.
        If TextBox1.Text = "" OrElse TextBox4.Modified Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, lbl, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO = 0 AND NUMVENTA", EmpCodigo), Nothing)
        End If
        ' Repeats the customer, branch, total and currency steps of TextBox4_KeyPress for a number
        ' typed by hand; a change to one path must be made in the other too. An empty field clears
        ' the whole form, reason included.
        If TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            If TextBox4.TextLength = 15 Or TextBox4.TextLength = 13 Then
                TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
            Else
                TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)
            End If

            moneda = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", CStr(TextBox4.Tag), EmpCodigo, True)

            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo, True) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = 0
            Else
                TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If

            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        Else
            Limpiar()
        End If


    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave

    End Sub

    ''' <summary>
    ''' Only warns when the reason is empty; focus still moves on, and Nominar does not check it
    ''' again.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text = "" Then
            Dim Mensa As String = "Ingrese un Motivo"
            Mensaje(Mensa, Nothing)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs only for voucher types flagged ELECTRONICO = 1 whose VENTASDE.estadoSET is exactly
    ''' "Aprobado". A non-electronic type returns silently. Because this is Async Sub, the button
    ''' handler returns at the first Await and does not wait for the send.
    ''' </summary>
    Private Async Sub Nominar()
        Dim dt As DataTable = makeDataTable("CODVENTA")
        dt.Rows.Add(TextBox4.Tag)
        ' The first three characters of the sale number are passed to NominacionFE as the type
        ' argument.
        Dim tipo As String = Microsoft.VisualBasic.Left(TextBox4.Text, 3)
        Dim codComprobante As Integer = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA =" & Val(TextBox4.Tag) & " -----", 1, 1, True)

        ' ISNULL turns a missing flag into 0, so such voucher types are treated as non-electronic.
        Dim electronico As Integer = sentFuncion.Descripcion_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, 1, True)
        Dim Estado As String = sentFuncion.Descripcion_Tabla("estadoSET", "VENTASDE", "CODVENTA =" & Val(TextBox4.Tag) & " -----", 1, 1, True)

        If electronico = 1 Then
            If Estado = "Aprobado" Then


                Dim CDC As String = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA =" & Val(TextBox4.Tag) & " -----", 1, 1, True)

                Dim codCliente As Long = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA =" & Val(TextBox4.Tag) & " -----", 1, 1, True)
                Dim numCliente As String = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE =" & codCliente & " -----", 1, 1, True)
                Dim rucCliente As String = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE =" & codCliente & " -----", 1, 1, True)
                Dim email As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE =" & codCliente & " -----", 1, 1, True)

                ' A customer email is required; this check comes before the RUC/CI check.
                If String.IsNullOrWhiteSpace(email) Then
                    MsgBox("El cliente debe tener correo!")
                    Exit Sub
                End If


                ' Either a RUC or a customer number (CI) is enough; the send is refused only when
                ' both are blank.
                If String.IsNullOrWhiteSpace(rucCliente) AndAlso String.IsNullOrWhiteSpace(numCliente) Then
                    MsgBox("El cliente no tiene RUC ni CI. No se puede enviar nominación.")
                    Exit Sub
                End If

                ' Sends the sale code, the reason text and the type prefix. Any exception is shown
                ' in full in a message box, and the form stays open.
                Try
                    Dim resultado As Boolean = Await FacturacionElectronica.Cancelacion.NominacionFE(TextBox4.Tag, TextBox2.Text, tipo)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            Else
                MsgBox("Esta factura aún no se encuentra aprobada, no se puede nominar")
            End If
        End If

    End Sub
End Class
End Namespace
