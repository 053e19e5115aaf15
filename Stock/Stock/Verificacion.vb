' Form for checking stock. The user picks a branch, and optionally a product barcode, then
' previews stock differences and applies the stock verification. The branch is filled in from
' SucCodigo on load and can be searched with '*'. cmdVerificar asks for confirmation, loads the
' differences from VerificacionPrevia into the shared dt, and shows them in
' frmConfirmaIntegracion. Only after that confirmation, and with a branch set, does Verificar call
' VerificacionGeneral and report its result code in a popup. The form background is a diagonal
' gradient taken from the two colour controls.
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class Verificacion
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVerificacion As New SentVerificacion.Verificacion
    Dim DesdeDiario As Long
    Dim HastaDiario As Long
    Dim Color1 As String
    Dim Color2 As String
    Dim Cont As Long = 0
    ''' <summary>
    ''' Starts as "PRODUCTOSUCURSAL", but MakeTable replaces it with a new table named
    ''' "detActualizaStock".
    ''' </summary>
    Dim detActualizaStock As New DataTable("PRODUCTOSUCURSAL")
    ''' <summary>
    ''' Holds the rows from the last VerificacionPrevia. cmdVerificar and cmdConsulta share it, so
    ''' what cmdConsulta can show depends on where the last verification run stopped.
    ''' </summary>
    Dim dt As New DataTable


    ' *** Fm Debe Pasarle un titulo o un Mensaje de Texto a la Caja de Mensaje para Desplegar
    '"Mensaje_a_desplegar" Es  una variable de tipo string

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Shows the text through WinPopup1 with a fixed title. It sets WinPopupGosth at speed 25 and
    ''' turns on auto-hide, so the user never has to close the popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True

    End Sub


    ''' <summary>
    ''' Refresh redraws the background at once, so OnPaintBackground builds the gradient from the
    ''' new colours. Color1 and Color2 keep the names of the colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' FORCE REPAINT ON COLOR CHANGE
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area from TopLeftColor to BottomRightColor along the forward diagonal.
    ''' LinearGradientBrush throws on an empty rectangle, such as a zero-size client area; the empty
    ''' Catch absorbs this, leaving that paint unfilled. lgBrush stays Nothing if construction
    ''' fails, which is why Finally checks it before Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush
        Try


            lgBrush = New _
                Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)

        Catch
        Finally
            If Not lgBrush Is Nothing Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones. Each child gets Salir on
    ''' KeyPress, so Escape closes the form. Styling matches the exact runtime type name, so a
    ''' derived control with another name is skipped. Sizes are the TAMANO values plus 0.25 points.
    ''' Colours come from a CONCOLOR value split with ColorRed/Green/Blue; CByte throws if a part
    ''' exceeds 255.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim GenFunciones As New Funcion.Funcion
        Dim Tam1 As Single = TAMANO1 + 0.25
        Dim Tam2 As Single = TAMANO2 + 0.25
        Dim Tam3 As Single = TAMANO3 + 0.25
        Dim Tam4 As Single = TAMANO4 + 0.25

        Dim elContr As Control
        For Each elContr In elControl.Controls
            AddHandler elContr.KeyPress, AddressOf Me.Salir
            If (elContr.GetType.Name = "TextBox") Or (elContr.GetType.Name = "RadioButton") Or (elContr.GetType.Name = "TxtConta") Or (elContr.GetType.Name = "ComboBox") Or (elContr.GetType.Name = "TxtMoneda") Then
                elContr.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elContr.ForeColor = System.Drawing.Color.FromArgb(CByte(GenFunciones.ColorRed(CONCOLOR1)), CByte(GenFunciones.ColorGreen(CONCOLOR1)), CByte(GenFunciones.ColorBlue(CONCOLOR1)))
            End If

            If (elContr.GetType.Name = "Label") Or (elContr.GetType.Name = "GroupBox") Then
                elContr.Font = New Font("Microsoft Sans Serif", Tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elContr.ForeColor = System.Drawing.Color.FromArgb(CByte(GenFunciones.ColorRed(CONCOLOR2)), CByte(GenFunciones.ColorGreen(CONCOLOR2)), CByte(GenFunciones.ColorBlue(CONCOLOR2)))
            End If

            If elContr.GetType.Name = "CheckBox" Then
                elContr.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elContr.ForeColor = System.Drawing.Color.FromArgb(CByte(GenFunciones.ColorRed(CONCOLOR4)), CByte(GenFunciones.ColorGreen(CONCOLOR4)), CByte(GenFunciones.ColorBlue(CONCOLOR4)))
            End If

            If elContr.GetType.Name = "Button" Then
                elContr.Font = New Font("Microsoft Sans Serif", Tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elContr.ForeColor = System.Drawing.Color.FromArgb(CByte(GenFunciones.ColorRed(CONCOLOR3)), CByte(GenFunciones.ColorGreen(CONCOLOR3)), _
                                    CByte(GenFunciones.ColorBlue(CONCOLOR3)))
            End If
        Next elContr
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the ASCII code for Escape.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the current date as zero-padded day, month and four-digit year joined by slashes.
    ''' Each part reads Now separately.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function


    Private Sub Limpiar()

        TextBox2.Text = ""

        ' Besides clearing the inputs, this resets the warning that the process needs
        ' administrator authorization.
        Label1.Text = "SOLO REALICE ESTE PROCESO CON AUTORIZACION DEL ADMINISTRADOR"

        Label5.Text = ""

        TextBox3.Text = ""
        Label10.Text = ""

    End Sub

    Private Sub Verificacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()

        ' Fills the branch number and its description from the session's SucCodigo and EmpCodigo.
        ' The internal code goes to Tag, while Text shows the number.
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        cmdSalir.Focus()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub


    Sub Verificar()
        Dim Where As String
        Dim Valor As Long
        ' A single space means no branch filter, so VerificacionGeneral gets an unfiltered
        ' condition.
        Where = " "


        If TextBox2.Text.Trim() <> "" Then
            ' Single quotes in the input are doubled to keep the SQL literal intact. A space is
            ' placed before the closing quote, so branch 12 gives WHERE NUMSUCURSAL IN ('12 ').
            Where = "WHERE NUMSUCURSAL IN ('" & TextBox2.Text.Trim().Replace("'", "''") & " ')"
        End If

        Valor = sentVerificacion.VerificacionGeneral(EmpCodigo, Where, TextBox3.Text.Trim)

        ' Any code other than 0, 1 or 2 shows no message.
        Select Case Valor
            Case 0
                Mensaje("La verificación se ha realizado correctamente")

            Case 1
                Mensaje("La verificación no se ha realizado, vuelva a intentarlo")

            Case 2
                Mensaje("No existen registros de disponibles para la verificación")

        End Select

    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdVerificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVerificar.Click
        Dim r As MsgBoxResult
        r = MsgBox("¿Desea Procesar los movimientos de stock?", _
             MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Verificación de Stock")
        If r = MsgBoxResult.Yes Then
            ' Previous preview rows are dropped before the new result replaces dt.
            dt.Rows.Clear()
            Dim sentFrm As New frmConfirmaIntegracion
            dt = sentVerificacion.VerificacionPrevia(EmpCodigo, TextBox2.Text.Trim, TextBox3.Text.Trim)
            ' The confirmation grid opens only when differences exist; Cancel there leaves dt
            ' filled and ends the run before anything is applied.
            If dt.Rows.Count > 0 Then
                sentFrm.Text = "Productos"
                sentFrm.lblAtencion.Text = "Estos productos tienen diferencias que seran ajustadas..."
                sentFrm.lblMensaje.Text = "Desea continuar?"
                sentFrm.dgSaldo.CaptionText = "Productos"
                sentFrm.MakeStyleSaldo()
                sentFrm.dgSaldo.DataSource = dt
                sentFrm.ShowDialog()
                If sentFrm.DialogResult = DialogResult.Cancel Then
                    sentFrm.Dispose()
                    Exit Sub
                End If
            End If
            sentFrm.Dispose()

            ' A branch is required only when there are differences to apply. This stops Verificar
            ' from being reached here with the unfiltered " " condition.
            If dt.Rows.Count > 0 Then
                If TextBox2.Text.Trim.Length = 0 Then
                    TextBox2.Focus()
                    Mensaje("Ingrese la Sucursal")
                    Exit Sub
                End If
                Verificar()
                ' Clearing after a verification means cmdConsulta then reports that no processed
                ' differences exist.
                dt.Rows.Clear()
            Else
                MsgBox("NO EXISTEN DIFERENCIAS A AJUSTAR", MsgBoxStyle.Critical, "Proceso de Verificación")
            End If

        End If


    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) moves to the product box.
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        ' The asterisk (42) opens the branch search. A Campo_clave_tablas of 0 means nothing was
        ' chosen, so the current branch is kept. Handled stops the '*' from being typed.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Runs when focus leaves the box. It passes a typed branch number to descripcion_rango
        ' with Label5 and the SUCURSAL columns, so typed numbers are handled as well as search
        ' picks.
        sentFuncion.descripcion_rango(TextBox2, Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)

    End Sub

    ''' <summary>
    ''' Builds an in-memory detail table. The columns are added with CODPRODUCTO before CODSUCURSAL,
    ''' not in declaration order, and the quantity and total columns are strings.
    ''' </summary>
    Private Sub MakeTable()
        'Tabla de detalle de Movimientos Pendientes
        detActualizaStock = New DataTable("detActualizaStock")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodSucursal As New DataColumn("CODSUCURSAL", GetType(Long))
        Dim CodProducto As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim CodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim Descripcion As New DataColumn("DESCRIPCION", GetType(String))
        Dim Cantidad As New DataColumn("CANTIDAD", GetType(String))
        Dim TotalSaldo As New DataColumn("TOTALSALDO", GetType(String))


        detActualizaStock.Columns.Add(Lin)
        detActualizaStock.Columns.Add(CodProducto)
        detActualizaStock.Columns.Add(CodSucursal)
        detActualizaStock.Columns.Add(CodigoBarra)
        detActualizaStock.Columns.Add(Descripcion)
        detActualizaStock.Columns.Add(Cantidad)
        detActualizaStock.Columns.Add(TotalSaldo)

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The column argument puts a PRODUCTOACTIVO = 1 condition in front of the barcode column
        ' name.
        sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down arrows move focus between the branch box and the verify button.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                cmdVerificar.Focus()

        End Select
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdVerificar.Focus()
        End If

        ' The asterisk opens the product search. The old Text binding is removed before the new
        ' one is added, because a second binding to Text would throw. The barcode then comes from
        ' NUMCODIGO in the returned set.
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            Me.TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)

            ' A "0" description is blanked, so the label never shows a bare zero.
            If Me.Label10.Text = "0" Then
                Me.Label10.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Sub buscar_producto()
        Dim sentFrm As New BuscarCodigo
        Dim gfunciones As New Funcion.Funcion

        ' Reset first so that a cancelled search leaves 0, which TextBox3_KeyPress uses as the
        ' key.
        MdBuscador.Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL keeps a missing category, colour or size from nulling the whole SQL
        ' concatenation. With the LEFT joins below, products without colour or size still appear;
        ' the INNER JOIN on RUBRO leaves out products with no matching category.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        sentFrm.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        sentFrm.Text = "PRODUCTOS"
        sentFrm.ShowDialog()

        If sentFrm.DialogResult = DialogResult.OK Then
            Dim resultado As parametros
            resultado = sentFrm.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = resultado.CodBuscar
        End If
        sentFrm.Dispose()
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the differences of the last preview in the confirmation grid, only to be read.
    ''' </summary>
    Private Sub VerConsulta()
        frmConfirmaIntegracion.Consultar("Productos", "Productos con diferencias de stock", dt)
    End Sub

    Private Sub cmdConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        ' dt has rows here only when the last run stopped before Verificar: the user cancelled the
        ' confirmation, or no branch was set.
        If dt.Rows.Count > 0 Then
            VerConsulta()
        Else
            MsgBox("NO EXISTEN DIFERENCIAS PROCESADAS", MsgBoxStyle.Critical, "Proceso de Verificación")
        End If
    End Sub
End Class
End Namespace
