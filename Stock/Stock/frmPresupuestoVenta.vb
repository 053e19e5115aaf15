' Lets the user choose one sales budget of the current company that has no sale linked yet, either
' by typing a voucher type and a budget number or by picking from lookup lists. On load it styles
' the direct child controls, sets the captions and clears the fields. A chosen budget is shown
' through CargarDatosPresupuesto, whether it came from the Buscar button, the asterisk key in
' either box, or validation of the typed number. The Tag values of TextBox1 and TextBox2 hold the
' database codes, with 0 meaning nothing chosen, and Aceptar closes the form only once
' TextBox2.Tag is non-zero. On closing, the window's maximized state is written to ElriVo.xml, in
' the node that Configuraciones reads.
Option Strict Off
Option Explicit On

Namespace Stock
Partial Public Class frmPresupuestoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper for the table lookups in the two Validated handlers.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Data source queried by CargarDatosPresupuesto.
    ''' </summary>
    Dim sentVentas As New sentVentasDistribuidora.VentasDistribuidora

    ''' <summary>
    ''' Runs once from Load and visits only the form's direct children. Controls nested inside a
    ''' GroupBox or Panel are not visited, so they keep their designer font and color. Matching uses
    ''' the exact runtime class name, so a subclass with another name gets no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        ' This local shadows the form-level field and is used only for the color lookups below.
        Dim sentFuncion As New Funcion.Funcion
        ' Each size is the configured base plus a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25.
        Dim fuente1 As Single = TAMANO1 + 0.25!
        Dim fuente2 As Single = TAMANO2 + 0.25!
        Dim fuente3 As Single = TAMANO3 + 0.25!
        Dim fuente4 As Single = TAMANO4 + 0.25!

        For Each C As Control In elControl.Controls
            AddHandler C.KeyPress, AddressOf Salir

            ' The four type groups below don't overlap, so each control receives at most one font
            ' and color pair.
            If C.GetType.Name = "TextBox" Or C.GetType.Name = "RadioButton" Or C.GetType.Name = "TxtConta" Or C.GetType.Name = "ComboBox" Or C.GetType.Name = "TxtMoneda" Or C.GetType.Name = "GroupBox" Then
                C.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                C.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If C.GetType.Name = "Label" Or C.GetType.Name = "Panel" Then
                C.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                C.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If C.GetType.Name = "CheckBox" Or C.GetType.Name = "FlatCheckBox" Then
                C.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                C.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If C.GetType.Name = "Button" Then
                C.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                C.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

        Next

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the add node
    ''' keyed "Ventas" maximizes the window when its value is "1"; any other value gives a normal
    ''' window. A missing file or node makes Load or the indexing throw.
    ''' </summary>
    Public Sub Configuraciones()

        Dim Ensamblado As System.Reflection.Assembly
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String
        ubicacion = Ensamblado.Location
        Dim carpeta As String
        carpeta = ubicacion
        carpeta = System.IO.Path.GetDirectoryName(ubicacion)
        Dim Archivo As System.IO.FileInfo
        Archivo = New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim otroDocXML As New System.Xml.XmlDocument()
        otroDocXML.Load(Archivo.FullName)
        Dim objNodo As System.Xml.XmlNode
        ' Indexing by name returns the first matching child element. The loop then walks all of
        ' its child nodes, and the Name test skips anything that is not an add element.
        For Each objNodo In otroDocXML("configuration")("Usuario")
            If (objNodo.Name = "add") Then
                ' Every add node needs a key attribute; without one, GetNamedItem returns Nothing
                ' and this line throws.
                If objNodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If objNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the same file Configuraciones reads and sets the Ventas value to "1" when the form
    ''' closes maximized and "0" otherwise. The next Configuraciones call therefore restores that
    ''' state. If several add nodes share the key, each of them is updated.
    ''' </summary>
    Private Sub frmPedidoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Ensamblado As System.Reflection.Assembly
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String
        ubicacion = Ensamblado.Location
        Dim carpeta As String
        carpeta = ubicacion
        carpeta = System.IO.Path.GetDirectoryName(ubicacion)
        Dim Archivo As System.IO.FileInfo
        Archivo = New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim otroDocXML As New System.Xml.XmlDocument()
        otroDocXML.Load(Archivo.FullName)
        Dim objNodo As System.Xml.XmlNode
        For Each objNodo In otroDocXML("configuration")("Usuario")
            If (objNodo.Name = "add") Then
                If objNodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        objNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

            End If
        Next
        ' The file is saved even when no Ventas node was found, in which case its content is
        ' unchanged.
        otroDocXML.Save(Archivo.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    ''' <summary>
    ''' The order matters: AsignarEventos first gives Label15 the general label font, and Texto then
    ''' overrides it with the 14-point bold title font.
    ''' </summary>
    Private Sub frmPedidoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call AsignarEventos(Me)

        Call Texto()
        Call Limpiar()
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' A Tag of 0 on both boxes is the nothing-selected state that Aceptar checks. Label7 to
    ''' Label14 hold the voucher, seller, client, date and currency details filled by
    ''' CargarDatosPresupuesto.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""

        TextBox1.Tag = 0
        TextBox2.Tag = 0

        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""

    End Sub

    Private Sub Texto()

        Label1.Text = "Tipo de Comprobante"
        Label2.Text = "Número"
        Label3.Text = "Vendedor"
        Label4.Text = "Cliente"
        Label5.Text = "Fecha"
        Label6.Text = "Moneda"

        Label15.Text = "Seleccionar Presupuesto a Facturar"
        Label15.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label15.TextAlign = ContentAlignment.MiddleCenter

        cmdAceptar.Text = "&Aceptar"
        cmdBuscar.Text = "&Buscar"
        cmdCancelar.Text = "&Cancelar"

    End Sub

    Private Sub cmdAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAceptar.Click
        Call Aceptar()

    End Sub

    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()

    End Sub

    ''' <summary>
    ''' TextBox2.Tag becomes non-zero only after CargarDatosPresupuesto or TextBox2_Validated has
    ''' found a budget.
    ''' </summary>
    Sub Aceptar()

        If TextBox2.Tag = 0 Then
            Call Mensaje("No ha cargado ningún Presupuesto.", WinPopup1)
            TextBox1.Focus()
        Else
            ' Closes the form without resetting the fields.
            Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Lists the budgets of the company in EmpCodigo whose CODVENTA is null. Seller, client, date
    ''' (SQL Server style 103, dd/mm/yyyy) and currency are shown as extra columns. The trailing --
    ''' turns the rest of that SQL line into a comment.
    ''' </summary>
    Sub Buscar()

        'buscar
        Call Buscar_Tabla("PRESUPUESTOVENTAS P" & " inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE" & " inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR" & " inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE" & " inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "" & "P.CODVENTA is null and P.CODEMPRESA = " & EmpCodigo & vbCrLf & " order by P.NUMPRESUPUESTO, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "M.DESMONEDA", "MONEDA", "")

        ' Buscar_Tabla reports the picked key through Campo_clave_tablas. A value of 0 means the
        ' list was closed without a choice, and the form is cleared.
        If Campo_clave_tablas = 0 Then
            Call Limpiar()
            TextBox1.Focus()
        Else
            Call CargarDatosPresupuesto(Campo_clave_tablas)
            cmdAceptar.Focus()
        End If

    End Sub

    Private Sub Cancelar()

        Dim opcion As New frmMensaje
        opcion.lblMensaje.Text = "Realmente desea Cancelar la carga de Presupuesto?"
        ' Selecting No first makes it the focused choice, so pressing Enter right away does not
        ' cancel the load.
        opcion.cmdNo.Select()
        opcion.ShowDialog()
        If opcion.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Call Limpiar()
            Me.Dispose()
        End If
        ' The dialog is disposed on both paths, including after the form itself has been disposed.
        opcion.Dispose()

    End Sub

    ''' <summary>
    ''' Fills both boxes and all detail labels from the first returned row. An empty result leaves
    ''' the form as it was, so TextBox2.Tag keeps its earlier value. The row must carry every column
    ''' read below.
    ''' </summary>
    Private Sub CargarDatosPresupuesto(ByVal codPresupuesto As Long)

        ' This new table is immediately replaced by the one returned from the query.
        Dim dtPresupuesto As New DataTable("PRESUPUESTO")

        dtPresupuesto = sentVentas.RecorrerDescripcionPresupuesto(codPresupuesto)

        If dtPresupuesto.Rows.Count = 0 Then Exit Sub

        TextBox1.Tag = dtPresupuesto.Rows(0).Item("CODCOMPROBANTE")
        TextBox1.Text = dtPresupuesto.Rows(0).Item("NUMTIPOCOMPRO")
        Label7.Text = dtPresupuesto.Rows(0).Item("DESCOMPROBANTE")

        TextBox2.Tag = dtPresupuesto.Rows(0).Item("CODPRESUPUESTO")
        TextBox2.Text = dtPresupuesto.Rows(0).Item("NUMPRESUPUESTO")

        Label8.Text = dtPresupuesto.Rows(0).Item("NUMVENDEDOR")
        Label9.Text = dtPresupuesto.Rows(0).Item("DESVENDEDOR")

        Label10.Text = dtPresupuesto.Rows(0).Item("NUMCLIENTE")
        Label11.Text = dtPresupuesto.Rows(0).Item("NOMBRECLIENTE")

        Label12.Text = dtPresupuesto.Rows(0).Item("FECHAPRESUPUESTO")

        Label13.Text = dtPresupuesto.Rows(0).Item("NUMMONEDA")
        Label14.Text = dtPresupuesto.Rows(0).Item("DESMONEDA")

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Any character missing from StringCadena becomes 0 and is swallowed by Case 0, so Enter
        ' (13) and asterisk (42) act only if StringCadena contains them. For example, typing *
        ' gives 42 and opens the voucher-type list.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        Select Case KeyAscii

            Case 13
                TextBox2.Focus()
            Case 42
                ' On a pick, the code, number and description come back through the Campo_*_tablas
                ' globals. Closing the list without a choice leaves the box untouched.
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                ' Marking the key handled keeps the asterisk from being typed into the box.
                e.Handled = True
            Case 0
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Applies the same character filter as TextBox1: Enter moves focus to Aceptar and asterisk
    ''' opens the budget list.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        Select Case KeyAscii

            Case 13
                cmdAceptar.Focus()
            Case 42

                ' With no voucher type typed, all budgets of the company that have no sale are
                ' listed. Otherwise only those whose CODCOMPROBANTE equals TextBox1.Tag are
                ' listed.
                If TextBox1.Text.Trim.Length = 0 Then
                    Call Buscar_Tabla("PRESUPUESTOVENTAS P" & " inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE" & " inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR" & " inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE" & " inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "" & "P.CODVENTA is null and P.CODEMPRESA = " & EmpCodigo & vbCrLf & " order by P.NUMPRESUPUESTO, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "M.DESMONEDA", "MONEDA", "")
                Else
                    Call Buscar_Tabla("PRESUPUESTOVENTAS P" & " inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE" & " inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR" & " inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE" & " inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "" & "P.CODCOMPROBANTE = " & CLng(TextBox1.Tag) & " and P.CODVENTA is null and P.CODEMPRESA = " & EmpCodigo & vbCrLf & "order by P.NUMPRESUPUESTO, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "M.DESMONEDA", "MONEDA", "")
                End If
                ' Unlike Buscar, closing the list without a choice keeps whatever was already
                ' loaded.
                If Campo_clave_tablas <> 0 Then
                    Call CargarDatosPresupuesto(Campo_clave_tablas)
                End If
                e.Handled = True
            Case 0
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other box, so with two fields the arrows cycle between them.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box. Validar_Tabla returns the CODCOMPROBANTE matching the typed
    ''' number, and any value above 0 counts as found.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Trim.Length > 0 Then

            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text.Trim, EmpCodigo, True)
            If TextBox1.Tag > 0 Then
                Label7.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo, True)
            Else
                TextBox1.Text = ""
                Label7.Text = ""
                Call Mensaje("No existe el código ingresado.", WinPopup1)
            End If

        Else

            ' An empty box resets the Tag to 0, so later lookups and Aceptar see no voucher type.
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label7.Text = ""
            Call Mensaje("Debe ingresar el Tipo de Comprobante.", WinPopup1)

        End If

    End Sub

    ''' <summary>
    ''' An empty number only shows a message and returns focus. A missing voucher type clears
    ''' TextBox1, and a found budget is loaded in full.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If TextBox2.Text.Trim.Length = 0 Then
            Call Mensaje("No ha ingresado el Número de Presupuesto.", WinPopup1)
            TextBox2.Focus()

        Else

            If TextBox1.Text.Trim.Length = 0 Then
                Call Mensaje("No ha ingresado el Tipo de Comprobante.", WinPopup1)
                TextBox1.Text = ""
                TextBox1.Tag = 0
            Else
                ' The third argument places extra conditions ahead of NUMPRESUPUESTO. As a result,
                ' a number matches only a budget with no sale that belongs to the type in
                ' TextBox1.Tag.
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "CODVENTA is null and CODCOMPROBANTE = " & TextBox1.Tag & " and NUMPRESUPUESTO", TextBox2.Text.Trim, EmpCodigo, True)
                If TextBox2.Tag = 0 Then
                    Call Mensaje("No existe el Número ingresado.", WinPopup1)
                    ' A miss clears both boxes and all detail labels, not only the number.
                    Call Limpiar()
                    TextBox1.Focus()

                Else

                    Call CargarDatosPresupuesto(TextBox2.Tag)
                    cmdAceptar.Focus()

                End If
            End If
        End If
    End Sub

End Class
End Namespace
