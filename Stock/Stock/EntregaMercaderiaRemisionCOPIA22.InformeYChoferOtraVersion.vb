' Runs the goods-delivery-by-remission form: lookup dialogs, saved window settings, a report
' filter panel and delivery quantity editing. Lookups write column and table expressions into
' shared Principal fields, open a modal dialog, and leave the chosen key in Campo_clave_tablas,
' which callers read after the dialog returns. Configuraciones reads the window state and gradient
' colors from ElriVo.xml beside the executing assembly, and _Closing writes them back. For
' reports, validaciones checks the ranges before ArmarConsulta builds the condiciones fragment.
' Mouse clicks on the grids store the first-column key of the clicked row, and CheckBox1 and
' Calculos update quantities in the detEntrega table.
Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Xml
Imports BD
Imports System.IO
Imports SentPagoTarjetas
Imports SentComprobante
Imports SentVentasPunto
Imports SentInformes
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports SentVentas
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO.Directory

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the BuscarCodigo product picker over products joined to their line. The dialog learns
    ''' what to search through the shared Principal fields set before ShowDialog, so they must be
    ''' assigned first. The picked key is left in Campo_clave_tablas, or 0 when the dialog ends
    ''' without OK.
    ''' </summary>
    Public Sub buscar_producto()
        Dim buscador As New BuscarCodigo
        Dim fun As New Funcion.Funcion
        ' Reset before showing the dialog so a cancelled search leaves 0 instead of the key from
        ' an earlier search.
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscador.sentencia_where = "P.CODEMPRESA = "
        buscador.Text = "Producto"
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim resultado As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Searches remissions that are not in state 5, have PROCESO equal to 1 (NULL counts as 0) and
    ''' belong to the company. A non-zero key is shown in TextBox1 and the remission is loaded
    ''' through AsignarDataBindsBuscar.
    ''' </summary>
    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("REMISION R INNER JOIN TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CONVERT(VARCHAR(10), R.FECHAENTREGA, 103)", "R.CODREMISION", "(RTRIM(R.NUMREMISION))", "Buscar Remision", "R.ESTADO <> 5 AND ISNULL(R.PROCESO,0) = 1 AND R.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub

    ''' <summary>
    ''' Grid-based lookup. It first zeroes all seven shared result fields, then passes every filter,
    ''' grouping and optional column to BuscadoresGrilla. On OK it copies code, number, description
    ''' and the four optional values back. After a cancel, callers see 0 in every field.
    ''' </summary>
    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")
        Dim buscador As New BuscadoresGrilla
        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0
        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = sentencia_where
        buscador.group_by = group_by
        buscador.having = having
        buscador.opCampo1 = opCampo1
        buscador.opCampo2 = opCampo2
        buscador.opCampo3 = opCampo3
        buscador.opCampo4 = opCampo4
        buscador.opCampo1Text = opCampo1Text
        buscador.opCampo2Text = opCampo2Text
        buscador.opCampo3Text = opCampo3Text
        buscador.opCampo4Text = opCampo4Text
        buscador.PrimerasPalabras = PrimerasPalabras
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim resultado As parametros = buscador.ResultadoBusqueda
            ' These shared fields are the only way the result reaches the caller, which reads them
            ' right after this method returns.
            Campo_clave_tablas = resultado.CodigoBuscar
            Campo_numero_tablas = resultado.NumeroBuscar
            Campo_descripcion_tablas = resultado.DescripcionBuscar
            Campo1_clave = resultado.Campo1
            Campo2_clave = resultado.Campo2
            Campo3_clave = resultado.Campo3
            Campo4_clave = resultado.Campo4
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Simpler overload that uses BuscarCodigo with the table name as its title. It returns only
    ''' the key in Campo_clave_tablas, which stays "0" on cancel.
    ''' </summary>
    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscador As New BuscarCodigo
        Dim fun As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim resultado As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the executing assembly and scans the children of
    ''' configuration/Usuario. An "add" node with key EntregaMercaderiaRemision maximizes the form
    ''' when its value is "1" and restores it otherwise. The two color keys become the gradient
    ''' colors through Color.FromName. Each "add" node needs both key and value attributes, because
    ''' a missing one makes GetNamedItem return Nothing and the .Value access throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim miDll As System.Reflection.Assembly
        Dim PathDLL As String
        miDll = System.Reflection.Assembly.GetExecutingAssembly()

        PathDLL = miDll.Location

        Dim ruta As String = PathDLL
        ruta = System.IO.Path.GetDirectoryName(PathDLL)

        Dim f3 As New IO.FileInfo(ruta + "\ElriVo.xml")

        Dim xml As New Xml.XmlDocument

        ' Carga del documento
        xml.Load(f3.FullName)

        Dim setting As Xml.XmlNode
        ' The XmlNode indexer returns the first child element with that name. If configuration or
        ' Usuario is absent it yields Nothing, and the loop fails.
        For Each setting In xml("configuration")("Usuario")
            If setting.Name = "add" Then
                If setting.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If setting.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If setting.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    TopLeftColor.Color = Color.FromName(setting.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If setting.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    BottomRightColor.Color = Color.FromName(setting.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones that runs when the form closes. Maximized is stored as "1" and any
    ''' other state, minimized included, as "0". The colors are taken from Color1 and Color2, and
    ''' the file is saved over itself. Only keys already in the file are updated; none are added.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim miDll As System.Reflection.Assembly
        Dim PathDLL As String
        miDll = System.Reflection.Assembly.GetExecutingAssembly()

        PathDLL = miDll.Location

        Dim ruta As String = PathDLL
        ruta = System.IO.Path.GetDirectoryName(PathDLL)

        Dim f3 As New IO.FileInfo(ruta + "\ElriVo.xml")

        Dim xml As New Xml.XmlDocument

        ' Carga del documento
        xml.Load(f3.FullName)

        Dim setting As Xml.XmlNode
        For Each setting In xml("configuration")("Usuario")
            If setting.Name = "add" Then
                Select Case setting.Attributes.GetNamedItem("key").Value
                    Case "EntregaMercaderiaRemision"
                        If Me.WindowState = FormWindowState.Maximized Then
                            setting.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            setting.Attributes.GetNamedItem("value").Value = "0"
                        End If

                    Case "EntregaMercaderiaRemisionColor1"
                        setting.Attributes.GetNamedItem("value").Value = Color1
                    Case "EntregaMercaderiaRemisionColor2"
                        setting.Attributes.GetNamedItem("value").Value = Color2

                End Select
            End If
        Next
        ' Grabamos
        xml.Save(f3.FullName)

    End Sub
    ''' <summary>
    ''' While cmdGrabar is enabled, which marks edit mode, scrolling sends focus back to TextBox9 so
    ''' entry continues in the product box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs)
        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' txtFocus.Text acts as a state marker. With "linea", the marker changes before the second
    ''' test, so agregarDetalle and then agregarNuevoDetalle both run in the same event. The marker
    ''' stays "agregarNuevoDetalle()" afterwards unless those calls change it. With "nolimpiar",
    ''' only focus moves.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs)
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()

            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()

        End If
    End Sub

#Region "Informes"
    ''' <summary>
    ''' Resolves the application path; the report objects created here are not used further in this
    ''' method.
    ''' </summary>
    Public Sub InformeEntregas()
        Dim stb As String
        Dim sistema As Funcion.Sistema
        sistema = New Funcion.Sistema
        Dim sentInf As SentInformes.Informes
        sentInf = New SentInformes.Informes
        Dim VerInfo As stock.VerInformes
        VerInfo = New VerInformes
        stb = sistema.AppPath(False)

        Try
            'si la aplicación se está ejecutando en Visual Studio
            If stb.Substring(stb.Length - 3, 3) = "bin" Then
                stb = stb.Substring(0, stb.Length - 4)
            End If
        Finally

        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Builds condiciones from three range pairs: line (TextBox14/15), rubro (TextBox16/18) and
    ''' venta (TextBox20/22). A box whose text is exactly "0" is an open bound and contributes
    ''' nothing; an empty box does not count as "0". The value placed in the SQL is the box's Tag,
    ''' not its text. Each fragment starts with AND, so it is meant to follow an existing WHERE.
    ''' Example: TextBox14 showing "3" with Tag 5 and TextBox15 "0" gives "AND P.CODLINEA &gt;= '5'
    ''' ".
    ''' </summary>
    Private Sub ArmarConsulta()
        condiciones = ""
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        'RUBRO
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks the line and rubro ranges, but only when both boxes of a pair are non-blank. A failed
    ''' range shows a message, focuses the "from" box and returns False. Non-numeric pairs are
    ''' compared as text, so "B" to "A" fails. Numeric pairs use Val, and a "to" of "0" means open,
    ''' so 7 to 0 passes while 7 to 3 fails.
    ''' </summary>
    Public Function validaciones() As Boolean

        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text)) Then
                If TextBox14.Text > TextBox15.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If Val(TextBox14.Text) > Val(TextBox15.Text) And TextBox15.Text <> "0" Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text)) Then
                If TextBox16.Text > TextBox18.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox16.Text) > Val(TextBox18.Text) And TextBox18.Text <> "0" Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The report is built only after validation passes, and any exception it raises is shown as
    ''' text. limpiar_informe runs either way, so the filter boxes are cleared even after a rejected
    ''' range.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        If validaciones() Then
            ArmarConsulta()

            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        limpiar_informe()
    End Sub

    ''' <summary>
    ''' Shows the filter group clean, with focus on the first "from" box.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()

    End Sub


    Private Sub cmdCerrar_Click(sender As Object, e As EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    ''' <summary>
    ''' HitTest maps the pointer position to a grid row, and the row's first column is kept in
    ''' Linea_1. A click outside any row gives row -1; the exception that follows is reported by the
    ''' Catch.
    ''' </summary>
    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetVentas.MouseUp
        Try
            Dim oDataGrid As DataGrid = sender
            Dim oHitTest As DataGrid.HitTestInfo

            oHitTest = oDataGrid.HitTest(e.X, e.Y)
            Linea_1 = dgDetVentas.Item(oHitTest.Row, 0)
            ' Permite seleccionar el grid con un clic
            dgDetVentas.Select(oHitTest.Row)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Switches to the delete view: shows the delete controls, empties the deliveries grid and
    ''' hides GroupBox3. Setting RadioButton1 to unchecked raises CheckedChanged, and so calls
    ''' Eliminar, only when it was checked before.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False

    End Sub

    ''' <summary>
    ''' Same row selection as the sales grid, but the key goes to Linea_2 and CargarLinea2 then
    ''' loads that delivery line.
    ''' </summary>
    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetEntregas.MouseUp
        Try
            Dim oDataGrid As DataGrid = sender
            Dim oHitTest As DataGrid.HitTestInfo

            oHitTest = oDataGrid.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(oHitTest.Row, 0)
            ' Permite seleccionar el grid con un clic
            dgDetEntregas.Select(oHitTest.Row)

            CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Two guards run before the confirmation dialog: the detEntregaDetVentas table must have rows,
    ''' and a line must be selected, which puts text in TextBox34.
    ''' </summary>
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        If (detEntregaDetVentas.Rows.Count = 0) Then
            Mensaje("No existe registro que eliminar")
        Else
            If TextBox34.Text = "" Then
                Mensaje("Seleccione una linea para eliminar")
            Else
                Dim limp As New frmMensaje
                limp.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
                limp.ShowDialog()
                limp.Dispose()
            End If
        End If
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click

    End Sub

    ''' <summary>
    ''' Runs Eliminar on every change of check state, whether the box is checked or unchecked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Eliminar()
    End Sub

    ''' <summary>
    ''' Marks every line as fully delivered. Rows are reached with a one-based counter, so index a -
    ''' 1 is used. After one use the box is disabled, so the change cannot be applied twice or
    ''' undone through it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim a As Integer
        If CheckBox1.Checked = True Then

            For a = 1 To detEntrega.Rows.Count
                ' Order matters: CantidadAEntregar must be computed before CantidadEntregada is
                ' overwritten. Sold 10 with 4 delivered gives 6 to deliver, 10 delivered and 0
                ' pending.
                detEntrega.Rows(a - 1)("CantidadAEntregar") = detEntrega.Rows(a - 1)("CantidadVentas") - detEntrega.Rows(a - 1)("CantidadEntregada")
                detEntrega.Rows(a - 1)("CantidadEntregada") = detEntrega.Rows(a - 1)("CantidadVentas")
                detEntrega.Rows(a - 1)("Pendientes") = 0
            Next
            CheckBox1.Enabled = False
            Exit Sub
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Reads the quantity sold of the product in TextBox9.Tag for this remission and sale. When the
    ''' reader returns several rows, the last one wins. An empty TxtMoneda3 is set to 0 and the
    ''' check is skipped. The reader is closed at the end on both branches.
    ''' </summary>
    Private Sub Calculos()
        dr = sentEntregaMercaderiaManualDE.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text, venta)
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            While (dr.Read = True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While
            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If

            cantVendida = TxtMoneda3.Text
            cantEntregada = aux3.Text
            cantEntrega = TxtMoneda13.Text
            ' Pending is what remains after the stored delivered amount plus the new amount.
            cantPendiente = cantVendida - (cantEntrega + cantEntregada)

            ' This fails exactly when delivered plus new exceeds sold. Sold 10, delivered 4, new 3
            ' gives pending 3 and a sum of 10, which is accepted. New 8 gives pending -2 and a sum
            ' of 4 + 2 + 8 = 14, which is rejected.
            If cantVendida < cantEntregada + Math.Abs(cantPendiente) + cantEntrega Then
                Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")

                ' Linea is one-based. On rejection the pending and delivered values are restored
                ' from the stored row, and the new amount is zeroed.
                cantPendiente = detEntrega.Rows(Linea - 1).Item("Pendientes")
                cantEntrega = 0.0
                cantEntregada = detEntrega.Rows(Linea - 1).Item("CantidadEntregada")

                TxtMoneda13.Focus()
            Else
                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1).Item("CantidadAEntregar") = cantEntrega

                End If
            End If
        End If
        dr.Close()

    End Sub
    ''' <summary>
    ''' Returns to the normal view and clears the selected line, so Borrar2 needs a fresh selection.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub


    ''' <summary>
    ''' Replaces DsMover with the driver found for TextBox32.Tag in the current company. Adding a
    ''' binding pushes the first row's values into the controls, and clearing the bindings right
    ''' after leaves those values shown without tying the controls to DsMover.
    ''' </summary>
    Private Sub AsignarChofer()
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentEntregaMercaderiaManualDE.BuscaChofer(TextBox32.Tag, Principal.EmpCodigo)

        TextBox33.DataBindings.Add(New Binding("Tag", DsMover, "table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", DsMover, "table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", DsMover, "table.DESCHOFER"))

        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()

    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' While editing, any non-blank text in TextBox38 disables the deliver-all checkbox, and a
    ''' blank box enables it again.
    ''' </summary>
    Private Sub TextBox38_TextChanged(sender As Object, e As EventArgs) Handles TextBox38.TextChanged
        If cmdGrabar.Enabled Then
            If TextBox38.Text.Trim <> "" Then
                CheckBox1.Enabled = False
            Else
                CheckBox1.Enabled = True
            End If
        End If
    End Sub


    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox41_TextChanged(sender As Object, e As EventArgs) Handles TextBox41.TextChanged

    End Sub

    ''' <summary>
    ''' Fills TextBox42 with the entered value divided by 11. Whole numbers give a result rounded to
    ''' 0 decimals, others to 2. So 110 gives 10, 100 gives 9, and 100.5 gives 9.14. Convert.ToInt32
    ''' rounds 100.5 to 100, which differs from 100.5, so that value takes the two-decimal branch.
    ''' </summary>
    Private Sub TextBox41_Validated(sender As Object, e As EventArgs) Handles TextBox41.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox41.Text = "" Then
                Exit Sub
            End If
            If Convert.ToInt32(CDec(TextBox41.Text)) = CDec(TextBox41.Text) Then

                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 0)

            Else
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 2)
            End If

        End If

    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox32. The asterisk opens a client search when the box is editable,
    ''' and it is marked handled so it is not typed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If

        If KeyAscii = 42 And TextBox2.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key clears the client code, number and name. Otherwise the number and the
            ' full name are read back for the chosen key in the current company.
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)

            End If
            e.Handled = True
        End If

        'Para que no suene cuando presiono una tecla que no genera caracteres
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
End Namespace
