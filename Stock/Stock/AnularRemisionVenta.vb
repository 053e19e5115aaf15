' Voids a customer remission: the user picks a voucher type in TextBox3 and a remission number in
' TextBox4. When TextBox4 is validated, the form looks up the remission's internal code, branch,
' customer, total and detail rows, and keeps them in TextBox4.Tag, codSucursal, TextBox1 and
' dtDetalle. Anular reads that state, so the number must be validated before the void runs. Anular
' then checks the remission's state, asks for confirmation and passes everything to
' sentDevolucion.anularREME. Window state and gradient colors are loaded from ElriVo.xml on load
' and written back on closing.
Imports System.Xml
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports SentDevolucion.Devolucion
Imports ZalroRex.Cobranzas

Namespace Stock
Partial Public Class AnularRemisionVenta

    ''' <summary>
    ''' Serves both the detail load in CargarDetalle and the void call in Anular, and lives as long
    ''' as the form.
    ''' </summary>
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Dim ZalroRex As New ZalroRex.Cobranzas
    ''' <summary>
    ''' Branch of the selected remission, set in TextBox4_Validated and reset to 0 by Limpiar; it
    ''' goes to anularREME as the second argument.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Replaced by CargarDetalle for each validated remission. Limpiar does not clear it, so it
    ''' keeps the last remission's rows until another number is validated.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Color names written back to ElriVo.xml in _Closing; they are only assigned in ColorChanged.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Dim dr As SqlDataReader

    ''' <summary>
    ''' Refresh repaints the gradient with the new colors, and the names are captured for _Closing
    ''' to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Exceptions are swallowed, so a failed paint leaves the background unpainted instead of
    ''' raising.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim gradientBrush As Brush

        Try

            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)

        Catch

        Finally

            ' The Nothing check covers a failure while the brush was being built, so Dispose runs
            ' only on a real brush.
            If gradientBrush IsNot Nothing Then
                gradientBrush.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize forces a full repaint over the new
    ''' size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Limpiar resets the fields before Configuraciones applies the stored window state and colors.
    ''' Salir is attached to the form's KeyPress, so Esc closes the form.
    ''' </summary>
    Private Sub AnularDevolucionVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)
    End Sub

    ''' <summary>
    ''' Tags go to 0 so later Val(Tag) calls yield 0 for "nothing selected", and the total field
    ''' gets the standard amount decimals from CANDECIMALESIMPORTE.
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
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE

        codSucursal = 0

    End Sub
    ''' <summary>
    ''' Reads the add entries under configuration/Usuario. For a form whose Name is X, key X sets
    ''' the window state ("1" maximized, anything else normal), and keys XColor1 and XColor2 set the
    ''' gradient colors by name through Color.FromName.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly
        Dim Ruta As String
        Dim PathAplicacion As String
        Dim Info As FileInfo
        Dim objDoc As XmlDocument

        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = Ensamblado.Location
        PathAplicacion = Ruta
        PathAplicacion = System.IO.Path.GetDirectoryName(Ruta)

        ' The file is located next to the executing assembly, not in the current working
        ' directory.
        Info = New FileInfo(PathAplicacion & "\" & "ElriVo.xml")
        objDoc = New XmlDocument()
        objDoc.Load(Info.FullName)
        With objDoc
            For Each oElement As XmlNode In objDoc.Item("configuration").Item("Usuario")


                If oElement.Name = "add" Then

                    'Configuraciones de ventana
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        'Si está en 1 se traba maximizada de lo contrario con el estado Normal
                        If oElement.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    End If
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                        TopLeftColor.Color = Color.FromName(oElement.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        BottomRightColor.Color = Color.FromName(oElement.Attributes.GetNamedItem("value").Value.ToString)
                    End If


                End If

            Next
        End With

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same add entries and writes "1" if maximized,
    ''' otherwise "0", plus color1 and color2, then saves the file. Only keys already in the file
    ''' are updated; no entry is created for a form that has none.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly
        Dim Ruta As String
        Dim PathAplicacion As String
        Dim Info As FileInfo
        Dim objDoc As XmlDocument

        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = Ensamblado.Location
        PathAplicacion = Ruta
        PathAplicacion = System.IO.Path.GetDirectoryName(Ruta)

        Info = New FileInfo(PathAplicacion & "\" & "ElriVo.xml")
        objDoc = New XmlDocument()
        objDoc.Load(Info.FullName)
        With objDoc
            For Each oElement As XmlNode In objDoc.Item("configuration").Item("Usuario")
                If oElement.Name = "add" Then

                    'Configuraciones de ventana
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        'Si está en MAXIMIZED se guarda el estado en 1
                        If Me.WindowState = FormWindowState.Maximized Then
                            oElement.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            oElement.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                        oElement.Attributes.GetNamedItem("value").Value = color1
                    End If
                    If oElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        oElement.Attributes.GetNamedItem("value").Value = color2
                    End If

                End If

            Next
        End With
        'Guarda el documento
        objDoc.Save(Info.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Asc of the Esc character is 27, the same value as Keys.Escape.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' Guards run in order: voucher type, then number, then state. ESTADO = 1 on the remission
    ''' found by the code in TextBox4.Tag means it was already voided.
    ''' </summary>
    Private Sub Anular()

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Nothing)
            TextBox4.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla("ESTADO", "REMISIONCLIENTE", "CODREMISIONCLIENTE", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta remisión ya fue anulada", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If

        Dim Frmld As New frmMensaje
        Frmld.lblMensaje.Text = "Desea anular el Comprobante"
        ' Only a Yes answer proceeds. The result is read before the dialog is disposed.
        Frmld.ShowDialog()
        Dim rta As DialogResult
        rta = Frmld.DialogResult
        Frmld.Dispose()

        If rta = Windows.Forms.DialogResult.Yes Then

            ' Besides the remission code, branch, detail rows, voucher type, company and number,
            ' this passes the currency code, COTIZACION1, COTIZACION2 and FECHADEVOLUCION as
            ' dd/mm/yyyy (style 103). These four are looked up by NUMREMISIONCLIENTE instead of by
            ' the internal code, followed by TxtMonedaBase and the user code.
            If sentDevolucion.anularREME(TextBox4.Tag, codSucursal, dtDetalle, TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHADEVOLUCION,103", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox4.Text, EmpCodigo), Me.TxtMoneda4.TxtMonedaBase, UsuCodigo) = True Then
                Mensaje("Comprobante anulado correctamente", Nothing)
                Limpiar()

            Else
                ' On failure the fields stay filled so the user can retry.
                Mensaje("El registro no se ha anulado", Nothing)

            End If

            TextBox3.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Public, and keyed on TextBox4.Tag, so it only loads the right rows after TextBox4_Validated
    ''' has set the remission code.
    ''' </summary>
    Public Sub CargarDetalle()

        dtDetalle = sentDevolucion.DsRecorrerDescripcionAnularReme(Val(TextBox4.Tag))
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Enter moves to the number field. The asterisk (42) opens the voucher-type lookup, and
        ' e.Handled keeps it from being typed. A key clause of "0" means nothing was picked, so
        ' the fields stay as they were.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = System.Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If

        If tecla = 42 Then 'Buscar=multiplicar = *= 42
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then '0=supr en pc notebook
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = System.Windows.Forms.Keys.Enter Then
            cmdAnular.Focus()
        End If

        If tecla = 42 Then 'Buscar=multiplicar = *= 42
            ' The lookup lists only remissions with state 0 for the chosen voucher type, with the
            ' branch description shown beside each. Unlike TextBox3, the Tag here is stored as a
            ' number through Val.
            Buscar_Tabla("REMISIONCLIENTE R INNER JOIN SUCURSAL S ON R.CODSUCURSAL = S.CODSUCURSAL", "CONVERT(VARCHAR(10),R.FECHADEVOLUCION,103)", "R.CODREMISIONCLIENTE", "R.NUMREMISIONCLIENTE", "Buscar Comprobante de Remisión", "R.ESTADO = 0 AND R.CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND R.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If tecla = 0 Then '0=supr en pc notebook
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' There are only two input fields, so Up and Down both jump to the other one.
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
        ' Checks the typed voucher-type number against TIPOCOMPROBANTE, filling Label20, and shows
        ' whatever message the check returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The number field has no description label, so a throwaway Label receives that output.
        ' States 0 and 1 both pass here; voided ones are rejected later in Anular.
        Dim lblAuxiliar As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, lblAuxiliar, "CODREMISIONCLIENTE", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", "ESTADO IN(0, 1) AND NUMREMISIONCLIENTE", EmpCodigo), Nothing)

        If TextBox4.Text <> "" Then

            ' Lookup chain: the number gives the internal code in Tag. That code gives the branch,
            ' customer and total, and the customer code gives the customer number and the "surname
            ' name" text built from trimmed APELLIDO and NOMBRE.
            TextBox4.Tag = funcion.Validar_Tabla("CODREMISIONCLIENTE", "REMISIONCLIENTE", "NUMREMISIONCLIENTE", TextBox4.Text, EmpCodigo)
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "REMISIONCLIENTE", "CODREMISIONCLIENTE", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "REMISIONCLIENTE", "CODREMISIONCLIENTE", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TxtMoneda4.Text = funcion.Validar_Tabla("TOTALDEVOLUCION", "REMISIONCLIENTE", "CODREMISIONCLIENTE", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            ' The detail rows are loaded last, after Tag holds the new code.
            CargarDetalle()

        Else
            ' Clearing the number resets the whole form, including codSucursal.
            Limpiar()

        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.TextChanged

    End Sub

End Class
End Namespace
