' Lets the user change a product's last-inventory date at one branch and review a report of
' products with negative movement at that branch. The branch and product boxes keep display text
' in Text and the database code in Tag; Load, the `*` search on each box and the Validated
' handlers all write those Tags. The product handlers then read the current date into Label4.
' cmdModificar reads the Tags, the new date in Fecha1 and the old date in Label4, and passes them
' to the verification class. Search results come back through shared fields such as
' Campo_clave_tablas, so the search call must finish before its result is read.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Funcion.Funcion
Imports BD.BaseDatos
Imports System.Drawing.Printing
Imports Reportes
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports SentVerificacion.Verificacion

Namespace Stock
Partial Public Class Modificacion_Fecha_Inventario
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVerif As New SentVerificacion.Verificacion

    Private DesdeDiario As Long
    Private HastaDiario As Long
    Private Color1 As String
    Private Color2 As String
    Private Cont As Long = 0


    Dim detActualizaStock As New DataTable("PRODUCTOSUCURSAL")
    Dim dt As New DataTable()

    ''' <summary>
    ''' Shows a transient popup that fades in and out and hides itself, so messages never block the
    ''' user the way MsgBox does.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
     Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again so the gradient shows the new colours at
        ' once; the colour names are kept only as text.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            ' Fills the whole client area with a diagonal gradient from the top-left colour to the
            ' bottom-right colour. Any exception, such as a zero-size client area while minimized,
            ' is swallowed, so nothing is painted rather than the form failing.
            myBrush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so the GDI object is released even when painting
            ' throws.
            If myBrush IsNot Nothing Then myBrush.Dispose()
        End Try
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim miFuncion As New Funcion.Funcion
        ' Each size is the shared base size plus 0.25 points, so a base of 8 gives 8.25.
        Dim ctrl As Control, TamañoLetraCampos, TamañoLetraEtiquetas, TamañoLetraGroupBox, TamañoLetraBotones As Single

        TamañoLetraCampos = TAMANO1 + 0.25
        TamañoLetraEtiquetas = TAMANO2 + 0.25
        TamañoLetraGroupBox = TAMANO3 + 0.25
        TamañoLetraBotones = TAMANO4 + 0.25

        ' Walks only the direct children of elControl and does not recurse, so controls inside a
        ' GroupBox get neither the Escape handler nor the styling.
        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir

            ' Types are matched by their exact runtime name, so a subclass of TextBox with a
            ' different name is left unstyled, while the custom TxtConta and TxtMoneda types are
            ' styled.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Or ctrl.GetType.Name = "TxtMoneda" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamañoLetraCampos, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(miFuncion.ColorRed(Principal.CONCOLOR1), miFuncion.ColorGreen(Principal.CONCOLOR1), miFuncion.ColorBlue(Principal.CONCOLOR1))
            ElseIf ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamañoLetraEtiquetas, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(miFuncion.ColorRed(Principal.CONCOLOR2), miFuncion.ColorGreen(Principal.CONCOLOR2), miFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamañoLetraCampos, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(miFuncion.ColorRed(Principal.CONCOLOR4), miFuncion.ColorGreen(Principal.CONCOLOR4), miFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ' Buttons use the GroupBox font size and the third configured colour, not the
                ' button size.
                ctrl.Font = New Font("Microsoft Sans Serif", TamañoLetraGroupBox, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(miFuncion.ColorRed(Principal.CONCOLOR3), miFuncion.ColorGreen(Principal.CONCOLOR3), miFuncion.ColorBlue(Principal.CONCOLOR3))
            End If


        Next ctrl

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Character 27 is Escape, so pressing Escape in any hooked control closes the form.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then Me.Close()
    End Sub
    ''''''' Funcion que retorna la fecha del sistema en fomato dd/MM/yyyy '''''''''''''''''
    Private Function funFecha() As String
        Dim f1 As String
        ' Day and month are zero-padded to two digits and the year has four, giving a fixed
        ' 10-character string.
        f1 = Format(Now, "dd")
        f1 = f1 & "/" & Format(Now, "MM")
        f1 = f1 & "/" & Format(Now, "yyyy")
        funFecha = f1
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''' Procedimiento que limpia los campos '''''''''''''''''''''''''
    Private Sub Limpiar()
        ' Only texts are cleared and the Tags keep their codes; this is harmless because the
        ' modify handler also rejects empty Text.
        Me.TextBox2.Text = ""
        Me.Label1.Text = "SOLO REALICE ESTE PROCESO CON AUTORIZACION DEL ADMINISTRADOR"
        Me.Label5.Text = ""
        Me.TextBox3.Text = ""
        Me.Label10.Text = ""
        Me.Label4.Text = ""
        Me.Fecha1.ResetText()


    End Sub

    Private Sub Verificacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()

        ' Defaults the branch to the session's SucCodigo, filling its number, its description and
        ' the code in Tag, so the form is usable without a search.
        Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo, True)
        TextBox2.Tag = SucCodigo
        Me.Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo, True)
        Me.cmdSalir.Focus()


    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.cmdSalir.ForeColor = Color.Black

    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Me.cmdSalir.ForeColor = Color.LightSeaGreen

    End Sub


    Sub Verificar()


        Dim sql As String = " "
        Dim resultado As Long


        If Me.TextBox2.Text.Trim <> "" Then
            ' Single quotes are doubled before the text is placed inside the SQL literal.
            sql = "WHERE NUMSUCURSAL IN ('" & Me.TextBox2.Text.Trim.Replace("'", "''") & " ')"
            Dim CodSuc As Integer
            ' SQL Server ignores trailing spaces when comparing strings with =, so the extra space
            ' inside the literal does not stop a match.
            CodSuc = Principal.funcion.ExecuteScalar("SELECT ISNULL(CODSUCURSAL,0) FROM SUCURSAL WHERE numsucursal='" & TextBox2.Text.Trim.Replace("'", "''") & " ' ")

        End If

        ' Result codes map to messages as follows: 0 means success, 1 means failure and 2 means
        ' there were no records.
        Select Case resultado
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

    Private Sub cmdVerificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        If MsgBox("¿Desea modificar la fecha de Ultimo Inventario?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Modificacion Inventario") = MsgBoxResult.Yes Then

            ' The texts and the codes held in the Tags are checked here, since the save sends the codes.
            If TextBox2.Text = "" OrElse Val(CStr(TextBox2.Tag)) = 0 Then
                Mensaje("Debe definir una sucursal")
                TextBox2.Focus()
                Exit Sub
            End If

            If TextBox3.Text = "" OrElse Val(CStr(TextBox3.Tag)) = 0 Then
                Mensaje("Debe definir un producto")
                TextBox3.Focus()
                Exit Sub
            End If
            ' An empty Fecha1 text is rejected, and Label4 must hold a parseable date, because
            ' both are converted with CDate and CDate would throw on bad text.
            If Fecha1.Text = "" Then
                Mensaje("Debe definir una Fecha de Ultimo inventario")
                Fecha1.Focus()
                Exit Sub
            End If
            If Not IsDate(Label4.Text.Trim) Then
                Mensaje("El producto no tiene una fecha de Ultimo inventario")
                TextBox3.Focus()
                Exit Sub
            End If

            ' Arguments are passed in this order: product code, branch code, new date, previous
            ' date, user, company. Only a return of 0 shows the confirmation and clears the form;
            ' any other value leaves the fields unchanged and shows no message.
            If sentVerif.Modificar_Fecha_Ultimo_Inventario(CStr(TextBox3.Tag), CStr(TextBox2.Tag), CDate(Fecha1.Text), CDate(Label4.Text.Trim), UsuCodigo, EmpCodigo) = 0 Then
                Mensaje("Registro Modificado")
                Limpiar()

            End If
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter (13) moves on to the product box, and `*` (42) opens the branch search instead of
        ' typing the character.
        If tecla = 13 Then Me.TextBox3.Focus()
        '
        ' Procedimiento que muestra el buscador 
        '
        If tecla = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of zero means the search was cancelled or found nothing, so the previous
            ' branch is kept.
            If Not Campo_clave_tablas = 0.0R Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled stops the `*` from being inserted into the box.
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Fills Label5 with the branch description for the typed number; the Tag then receives the
        ' matching branch code for the same number.
        sentFuncion.descripcion_rango(TextBox2, Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)
    End Sub

    Private Sub MakeTable()


        ' Builds an in-memory detail schema. Columns are added with CODPRODUCTO before
        ' CODSUCURSAL, so positional access must follow the Add order, not the declaration order.
        detActualizaStock = New DataTable("detActualizaStock")
        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colSuc As New DataColumn("CODSUCURSAL", GetType(Long))
        Dim colCodProd As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim colProd As New DataColumn("CODIGOBARRA", GetType(String))
        Dim colDesProd As New DataColumn("DESCRIPCION", GetType(String))
        Dim colDisp As New DataColumn("CANTIDAD", GetType(String))
        Dim colReal As New DataColumn("TOTALSALDO", GetType(String))

        detActualizaStock.Columns.Add(colLin)
        detActualizaStock.Columns.Add(colCodProd)
        detActualizaStock.Columns.Add(colSuc)
        detActualizaStock.Columns.Add(colProd)
        detActualizaStock.Columns.Add(colDesProd)
        detActualizaStock.Columns.Add(colDisp)
        detActualizaStock.Columns.Add(colReal)
    End Sub


    Private Sub AlertaFechaInventario()

        ModuloCodigo = "Alerta Productos Negativos"
        ' Runs only if the current user may open the option named in ModuloCodigo for this company
        ' and system.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then

            Try

                ' Counts negative-movement rows for the branch code held in TextBox2.Tag, so the
                ' branch must be chosen before the report is requested.
                If Principal.funcion.ExecuteScalar("SELECT COUNT(CODPRODUCTO) FROM PRODUCTOSUCURSALNEGATIVO WHERE CODSUCURSAL= " & Me.TextBox2.Tag & "") > 0 Then

                    If (MsgBox("Hay productos con movimiento en negativos ¿Desea visualizar el informe?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atención") = MsgBoxResult.Yes) Then
                        Ver = New VerInformes
                        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                        ' The viewer shows whatever report object the shared `reporte` holds when
                        ' the viewer opens.
                        Ver.MyCrystalReportViewer1.ReportSource = reporte
                        Ver.WindowState = FormWindowState.Maximized
                        Ver.ShowDialog()
                    End If
                Else
                    Mensaje("No hay productos con movimientos en negativo")
                End If

            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo, True)
        ' The `PRODUCTOACTIVO = 1 AND` prefix is passed in the column argument, so only active
        ' products get a description.
        sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo, True)

        If TextBox3.Tag <> 0 Then
            ' SQL style 103 returns the date as dd/mm/yyyy text, which the modify handler later
            ' checks with IsDate and converts with CDate.
            Label4.Text = Principal.funcion.ExecuteScalar("SELECT MAX(CONVERT(VARCHAR,(ULTIMOINVENTARIO),(103))) FROM PRODUCTOSUCURSAL WHERE  CODPRODUCTO = " & TextBox3.Tag & " AND CODSUCURSAL= " & Me.TextBox2.Tag & " ")
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down arrows move between the branch box and the modify button, skipping the date
        ' field.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                cmdModificar.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Me.Fecha1.Focus()
        '
        ' Procedimiento que muestra el buscador 
        '
        If tecla = 42 Then
            Dim DTSaldo As New DataSet

            ' The search fills Tag, Text and Label10 only when a product is chosen, and the
            ' last-inventory date is then reloaded for that product and the current branch.
            BuscarProductos()

            If TextBox3.Tag <> "" Then
                Label4.Text = Principal.funcion.ExecuteScalar("SELECT MAX(CONVERT(VARCHAR,(ULTIMOINVENTARIO),(103))) FROM PRODUCTOSUCURSAL WHERE  CODPRODUCTO = " & TextBox3.Tag & " AND CODSUCURSAL= " & Me.TextBox2.Tag & " ")

            End If
            ' A description of "0" is treated as no product and blanked.
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub BuscarProductos()
        ' The extra search column sums CANTIDAD over all branches for each product. STR(...,18,0)
        ' turns the sum into right-aligned text with no decimals, and ISNULL shows 0 for products
        ' with no branch rows.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")

        If Not Campo_clave_tablas = 0.0R Then
            TextBox3.Tag = Campo_clave_tablas
            TextBox3.Text = Campo_numero_tablas
            Label10.Text = Campo_descripcion_tablas
        End If
    End Sub

    Sub buscar_producto()

        Dim miForma As New BuscarCodigo
        Dim miFuncion As New Funcion.Funcion

        ' Resetting the key to "0" first means a cancelled dialog reads as nothing selected.
        Campo_clave_tablas = CStr(0)

        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL wraps each joined part so a product with no colour or size still gets a
        ' description instead of a NULL for the whole concatenation.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' Products are inner-joined to RUBRO, so a product without a matching rubro never appears
        ' in this search.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"


        miForma.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        miForma.Text = "PRODUCTOS"
        miForma.ShowDialog()

        If miForma.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultadosbusqueda As parametros = miForma.ResultadoBusqueda
            ' Only the shared key is set; unlike BuscarProductos, the text boxes are not filled
            ' here.
            Campo_clave_tablas = resultadosbusqueda.CodBuscar
        End If
        miForma.Dispose()
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub cmdConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        AlertaFechaInventario()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is set to 0 and swallowed. Enter moves to the
        ' modify button only if Enter itself appears in StringCadena.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then Me.cmdModificar.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub


End Class
End Namespace
