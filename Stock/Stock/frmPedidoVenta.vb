' Lets the user pick an open sales order by typing a voucher type and order number, or by pressing
' '*' in either box to open a lookup grid, and then shows the order's seller, client, date and
' currency. Typed codes are resolved into internal keys kept in each TextBox's Tag, and a Tag of 0
' means nothing has been resolved. A nonzero TextBox2.Tag is the signal Aceptar checks before
' closing. Lookups go through Buscar_Tabla, which reports the chosen row through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. The maximized state
' is read from and saved to ElriVo.xml, found in the assembly's folder, under the key "Ventas".
Imports SentVentas
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Reflection
Imports System.Drawing.Color

Namespace Stock
Partial Public Class frmPedidoVenta

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared helpers: sentFuncion resolves codes typed in the boxes and sentVentas loads an
    ''' order's details.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas

    ''' <summary>
    ''' Styles only the direct children of elControl and does not walk nested containers, so
    ''' controls inside a GroupBox or Panel keep their own font. Matching is by exact runtime type
    ''' name, so a type with any other name gets no style, but every child still gets the Salir
    ''' KeyPress handler. Sizes are the configured TAMANO values plus 0.25 points; for example, a
    ''' TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Objeto As Control
        Dim D As New Funcion.Funcion

        Dim TAM1, TAM2, TAM3, TAM4 As Single
        TAM1 = TAMANO1 + 0.25
        TAM2 = TAMANO2 + 0.25
        TAM3 = TAMANO3 + 0.25
        TAM4 = TAMANO4 + 0.25
        For Each Objeto In elControl.Controls
            'Asigna los eventos
            AddHandler Objeto.KeyPress, AddressOf Salir
            If Objeto.GetType.Name = "TextBox" Or Objeto.GetType.Name = "RadioButton" Or Objeto.GetType.Name = "TxtConta" Or Objeto.GetType.Name = "ComboBox" Or Objeto.GetType.Name = "TxtMoneda" Or Objeto.GetType.Name = "GroupBox" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR setting is split by the Funcion helpers into red, green and blue
                ' parts to build the colour.
                Objeto.ForeColor = FromArgb(D.ColorRed(CONCOLOR1), D.ColorGreen(CONCOLOR1), D.ColorBlue(CONCOLOR1))
            End If
            If Objeto.GetType.Name = "Label" Or Objeto.GetType.Name = "Panel" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TAM2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = FromArgb(D.ColorRed(CONCOLOR2), D.ColorGreen(CONCOLOR2), D.ColorBlue(CONCOLOR2))
            End If
            If Objeto.GetType.Name = "CheckBox" Or Objeto.GetType.Name = "FlatCheckBox" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = FromArgb(D.ColorRed(CONCOLOR4), D.ColorGreen(CONCOLOR4), D.ColorBlue(CONCOLOR4))
            End If
            If Objeto.GetType.Name = "Button" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TAM3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = FromArgb(D.ColorRed(CONCOLOR3), D.ColorGreen(CONCOLOR3), D.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Scans the "add" entries under configuration/Usuario in ElriVo.xml. A "Ventas" entry whose
    ''' value is "1" maximizes the form, and any other value gives the normal state. Each "add" node
    ''' there must carry a "key" attribute, and the "Ventas" node must carry a "value" attribute, or
    ''' reading it fails.
    ''' </summary>
    Public Sub Configuraciones()
        Dim M As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim catalog As String = M.Location
        Dim strCatalog As String = catalog
        strCatalog = Path.GetDirectoryName(catalog)

        Dim configXML As New FileInfo(strCatalog + "\ElriVo.xml")
        Dim confiXMLDocument As XmlDocument = New XmlDocument()
        confiXMLDocument.Load(configXML.FullName)

        For Each nodo As XmlNode In confiXMLDocument("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the "Ventas" value to "1" when the form is maximized
    ''' and to "0" otherwise, so a minimized form is stored as "0".
    ''' </summary>
    Private Sub frmPedidoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Salvaguardar la posicion y estado del formulario
        Dim M As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim catalog As String = M.Location
        Dim strCatalog As String = catalog
        strCatalog = Path.GetDirectoryName(catalog)

        Dim configXML As New FileInfo(strCatalog + "\ElriVo.xml")
        Dim confiXMLDocument As XmlDocument = New XmlDocument()
        confiXMLDocument.Load(configXML.FullName)

        For Each nodo As XmlNode In confiXMLDocument("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then

                    'salvaguardo su estado
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else : nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
            End If
        Next

        ' Saves the whole loaded document back to the same path, so the other settings in the file
        ' are kept.
        confiXMLDocument.Save(configXML.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    ''' <summary>
    ''' The order matters: styling runs first so that Texto's bold 14-point font on Label15
    ''' overrides the size AsignarEventos gave it, and Limpiar then sets both Tags to 0 before the
    ''' user types anything.
    ''' </summary>
    Private Sub frmPedidoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Call Texto()
        Limpiar()
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Resets both keys to 0, the value that Aceptar, Buscar and the Validated handlers read as
    ''' "nothing loaded".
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

        Label15.Text = "Seleccionar Pedido a Facturar"
        Label15.Font = New Font("Microsoft Sans Serif", 14.0!, FontStyle.Bold)
        Label15.TextAlign = ContentAlignment.MiddleCenter

        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdCancelar.Text = "&Cancelar"
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Aceptar()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' TextBox2.Tag is set only by CargarDatosPedido or by a successful TextBox2 validation, so the
    ''' form cannot be accepted until an order has been resolved.
    ''' </summary>
    Sub Aceptar()
        If TextBox2.Tag = 0 Then
            Mensaje("No ha cargado ningún Pedido.", WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Lists orders with ESTADO = 1 that are not yet referenced in VENTAS and that belong to the
    ''' current company. Unlike the '*' lookup in TextBox2, it ignores the voucher type already
    ''' entered.
    ''' </summary>
    Sub Buscar()
        Call Buscar_Tabla("PEDIDO P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", _
                "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", _
                "P.ESTADO = 1 and P.CODPEDIDO not in(select VE.CODPEDIDO from VENTAS VE where VE.CODPEDIDO = P.CODPEDIDO) and P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                " order by P.NUMPEDIDO, P.FECHAPEDIDO --", _
                "", "", "rtrim(V.NUMVENDEDOR) +   ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "M.DESMONEDA", "Moneda", "")
        ' A key of 0 means no row was chosen, so the form is cleared instead of keeping a partly
        ' filled order.
        If Campo_clave_tablas = 0 Then
            Limpiar()
            TextBox1.Focus()
            Exit Sub
        End If

        CargarDatosPedido(CLng(Campo_clave_tablas))

        cmdAceptar.Focus()

    End Sub

    Private Sub Cancelar()
        Dim msgCancelar As New frmMensaje
        Dim Resultado As Integer

        msgCancelar.lblMensaje.Text = "Realmente desea Cancelar la carga de Pedido?"
        ' Preselects No, so pressing Enter on the dialog does not discard the order.
        msgCancelar.cmdNo.Select()
        msgCancelar.ShowDialog()

        Resultado = msgCancelar.DialogResult
        If Resultado = DialogResult.Yes Then
            Limpiar()
            Me.Dispose()
        End If
        msgCancelar.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the order's description row. If no row comes back, the controls are left as they were.
    ''' Only the first row is used: the Tags get the internal keys (CODCOMPROBANTE and CODPEDIDO)
    ''' and the visible fields get the numbers and descriptions. Setting TextBox2.Tag here is what
    ''' lets Aceptar proceed.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim DtPedido As New DataTable("PEDIDOS")

        DtPedido = sentVentas.RecorrerDescripcionPedido(codPedido)

        If DtPedido.Rows.Count = 0 Then
            Exit Sub
        End If

        TextBox1.Tag = DtPedido.Rows(0)("CODCOMPROBANTE")
        TextBox1.Text = DtPedido.Rows(0)("NUMTIPOCOMPRO")
        Label7.Text = DtPedido.Rows(0)("DESCOMPROBANTE")

        TextBox2.Tag = DtPedido.Rows(0)("CODPEDIDO")
        TextBox2.Text = DtPedido.Rows(0)("NUMPEDIDO")
        Label8.Text = DtPedido.Rows(0)("NUMVENDEDOR")
        Label9.Text = DtPedido.Rows(0)("DESVENDEDOR")
        Label10.Text = DtPedido.Rows(0)("NUMCLIENTE")
        Label11.Text = DtPedido.Rows(0)("NOMBRECLIENTE")
        Label12.Text = DtPedido.Rows(0)("FECHAPEDIDO")
        Label13.Text = DtPedido.Rows(0)("NUMMONEDA")
        Label14.Text = DtPedido.Rows(0)("DESMONEDA")
    End Sub

    ''' <summary>
    ''' Any key not found in StringCadena is turned into 0 and thrown away, so Enter (13) and '*'
    ''' (42) reach their cases only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        Select Case KeyAscii
            Case 13
                TextBox2.Focus()

            ' '*' opens the voucher-type lookup. A nonzero key fills the Tag, the number and the
            ' description together.
            Case 42
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                e.Handled = True

            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        Select Case KeyAscii
            Case 13
                cmdAceptar.Focus()

            ' With no voucher type typed in, the lookup covers every open order of the company.
            ' Otherwise it is limited to orders of the type whose key is in TextBox1.Tag.
            Case 42
                If TextBox1.Text.Trim.Length = 0 Then
                    Call Buscar_Tabla("PEDIDO P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", _
                            "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", _
                            "P.ESTADO = 1 and P.CODPEDIDO not in(select VE.CODPEDIDO from VENTAS VE where VE.CODPEDIDO = P.CODPEDIDO) and P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                            " order by P.NUMPEDIDO, P.FECHAPEDIDO --", _
                            "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "M.DESMONEDA", "Moneda", "")
                Else
                    Call Buscar_Tabla("PEDIDO P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE inner join MONEDA M on P.CODMONEDA = M.CODMONEDA ", _
                            "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", _
                            "P.CODCOMPROBANTE = " & TextBox1.Tag & " and P.ESTADO = 1 " & _
                            "and P.CODPEDIDO not in(select VE.CODPEDIDO from VENTAS VE where VE.CODPEDIDO = P.CODPEDIDO) " & _
                            "and P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                            " order by P.NUMPEDIDO, P.FECHAPEDIDO --", _
                            "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "M.DESMONEDA", "Moneda", "")
                End If
                ' Unlike TextBox1's lookup, the chosen order is loaded in full, and the loading
                ' also overwrites the voucher type with the order's own type.
                If Campo_clave_tablas <> 0 Then
                    CargarDatosPedido(CLng(Campo_clave_tablas))
                End If
                e.Handled = True

            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' With only two entry boxes, both Up and Down move to the other box. Handled stops the TextBox
    ''' from acting on the key as well.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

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
    ''' Runs each time the box loses focus after a change. Validar_Tabla returns the matching
    ''' CODCOMPROBANTE for the current company, or 0 when nothing matches. A blank box also resets
    ''' the Tag to 0, so a stale key never stays behind when the text is cleared.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text.Trim, EmpCodigo, True)
            If TextBox1.Tag > 0 Then
                Label7.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo, True)
            Else
                TextBox1.Text = ""
                Label7.Text = ""
                Mensaje("No existe el código ingresado.", WinPopup1)
            End If
        Else
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label7.Text = ""
            Mensaje("Debe ingresar el Tipo de Comprobante.", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' A blank number keeps the focus in TextBox2. A blank voucher type clears TextBox1 and its key
    ''' and stops there, because the order lookup needs that key.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length = 0 Then
            Mensaje("No ha ingresado el Número de Pedido.", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("No ha ingresado el Tipo de Comprobante.", WinPopup1)
            TextBox1.Text = ""
            TextBox1.Tag = 0
            Exit Sub
        End If

        ' The third argument, which in TextBox1's call is the column matched against the text,
        ' here carries the same open-order conditions and the chosen voucher type ahead of
        ' NUMPEDIDO. The result is the matching CODPEDIDO, or 0 when no order matches.
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODPEDIDO", "PEDIDO", "ESTADO = 1 and CODPEDIDO not in(select V.CODPEDIDO from VENTAS V where V.CODPEDIDO = CODPEDIDO) and CODCOMPROBANTE = " & TextBox1.Tag & " and NUMPEDIDO", TextBox2.Text.Trim, EmpCodigo, True)
        ' When no order matches, both boxes and all the labels are cleared, so the user starts
        ' again from the voucher type.
        If TextBox2.Tag = 0 Then
            Mensaje("No existe el Número ingresado.", WinPopup1)
            Limpiar()
            TextBox1.Focus()
            Exit Sub
        End If

        CargarDatosPedido(CLng(TextBox2.Tag))

        cmdAceptar.Focus()

    End Sub

End Class
End Namespace
