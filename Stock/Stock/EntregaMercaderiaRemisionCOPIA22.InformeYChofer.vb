' Handles the lookup dialog, layout persistence, report filters and delivery-line editing for the
' delivery form, passing state through shared form fields rather than return values.
' Configuraciones restores window state and two gradient colours from add entries in ElriVo.xml,
' and _Closing writes the same keys back when the form closes. The report path runs validaciones,
' then ArmarConsulta, which refills condiciones, then InformeEntregas. The grid MouseUp handlers
' copy the first cell of the clicked row into Linea_1 or Linea_2. KeyPress handlers filter keys
' and move focus on Enter, and in TextBox2 the `*` key opens a client lookup whose pick comes back
' through Campo_clave_tablas.
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports Funcion.Funcion
Imports Funcion.Sistema
Imports Funcion.Fecha
Imports Windows.Forms.AxHost
Imports System.Reflection
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The lookup settings are copied into the shared fields CodigoBus, DescripcionBus,
    ''' NumCodigoBus and NombretablaBus before ShowDialog, so they are set by the time the modal
    ''' dialog opens. The selected key comes back through Campo_clave_tablas rather than as a return
    ''' value.
    ''' </summary>
    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim ofrmResultado As New BuscarCodigo
        Dim ofuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        ofrmResultado.Text = nombre_tabla
        ofrmResultado.ShowDialog()
        ' Only an OK result replaces the key reset above. A cancelled or closed dialog leaves
        ' Campo_clave_tablas at zero, so callers can test zero for no selection.
        If ofrmResultado.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim BusquedaResultadoF As parametros = ofrmResultado.ResultadoBusqueda
            Campo_clave_tablas = BusquedaResultadoF.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here,
        ' after its result has been read.
        ofrmResultado.Dispose()
    End Sub

    Public Sub Configuraciones()
        Dim objAssembly As System.Reflection.Assembly
        Dim strFullName As String

        objAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strFullName = objAssembly.Location
        Dim strPath = strFullName
        strPath = System.IO.Path.GetDirectoryName(strFullName)
        ' ElriVo.xml is read from the folder that holds the executing assembly. Load throws if
        ' the file is absent.
        Dim fi As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim node As XmlNode
        ' If the configuration or Usuario element is missing, Item returns Nothing and the loop
        ' throws. Every add child is expected to carry both a key and a value attribute.
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    ' Only the exact string "1" maximizes the form. Any other stored value opens
                    ' it Normal.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    ' The value is read as a colour name, so the file has to hold names that
                    ' Color.FromName recognises.
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the same file and updates the same three keys that Configuraciones reads, then saves
    ''' the whole document, so other entries are kept. Keys that are not already present as add
    ''' entries are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAssembly As System.Reflection.Assembly
        Dim strFullName As String
        objAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strFullName = objAssembly.Location
        Dim strPath = strFullName
        strPath = System.IO.Path.GetDirectoryName(strFullName)
        Dim fi As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    ' A minimized form is stored as "0", so the next Configuraciones call opens it
                    ' Normal.
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    ' Color1 and Color2 are set outside this file. Their text is stored unchanged
                    ' and is read back later by Color.FromName.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        doc.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' While a record is being edited, which the code detects by cmdGrabar being enabled, scrolling
    ''' the detail grid sends focus back to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            Me.TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The text of txtFocus works as a marker that picks the action to run when it receives focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            Me.TextBox9.Focus()
        End If
        ' The "linea" branch above rewrites the text to this value, so it falls through to here. A
        ' single GotFocus with "linea" therefore runs agregarDetalle and then agregarNuevoDetalle.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            Me.TextBox9.Focus()
        End If
    End Sub
    Public Sub InformeEntregas()
        Dim mRuta As String
        Dim oFunciones As New Funcion.Sistema
        Dim cReportes As New SentInformes.Informes
        Dim frpt As New VerInformes
        mRuta = oFunciones.AppPath(False)
        Try
            ' Trims a trailing "bin" folder, including its separator: "...\Stock\bin" loses four
            ' characters and becomes "...\Stock". A path shorter than three characters makes
            ' Substring throw. The Try has no Catch, so that exception reaches the caller, and
            ' Button2_Click shows it.
            Dim strLast As String = mRuta.Substring(mRuta.Length - 3, 3)
            If strLast = "bin" Then
                mRuta = mRuta.Substring(0, mRuta.Length - 4)
            End If
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds condiciones from scratch on each call, so filters do not pile up across runs. Each
    ''' fragment starts with "AND " so it can follow an existing WHERE clause. The bounds come from
    ''' each box's Tag, not from its Text.
    ''' </summary>
    Private Sub ArmarConsulta()
        condiciones = ""
        ' Only the exact text "0" leaves a bound open, and empty text still counts as set.
        ' Example: TextBox14 shows "5" with Tag 12 and TextBox15 shows "0", giving "AND P.CODLINEA
        ' >= '12' ". When both boxes show "0", nothing is added for the line filter.
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones &= "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        ElseIf TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones &= "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        ElseIf TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones &= "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones &= "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        ElseIf TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones &= "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        ElseIf TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones &= "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones &= "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        ElseIf TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones &= "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        ElseIf TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones &= "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
    End Sub

    ''' <summary>
    ''' Compares the line pair and the rubro pair, focusing the "from" box and returning False at
    ''' the first reversed range.
    ''' </summary>
    Public Function validaciones() As Boolean

        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            ' When either side is not numeric, the two texts are compared as strings. When both
            ' are numeric, Val is used, so "10" against "9" is caught as 10 > 9, while a string
            ' comparison would rank "10" below "9". In the numeric branch an upper bound of "0"
            ' means no limit, so it is never reported as reversed.
            If Not (IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text)) Then
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If Val(TextBox14.Text) > Val(TextBox15.Text) And TextBox15.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text)) Then
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox16.Text) > Val(TextBox18.Text) And TextBox18.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Exceptions from building the report are shown in a message box. limpiar_informe runs on
    ''' every click, whether validation failed, the report ran, or it threw.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If validaciones() = True Then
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
    ''' Shows the report filter group with cleared fields. cmdCerrar_Click hides the same group and
    ''' clears it too.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            Dim dg As DataGrid
            ' The grid where the user clicked.
            dg = CType(sender, DataGrid)

            ' Hit test.
            Dim hti As DataGrid.HitTestInfo
            ' A click that lands on no row yields Row -1. Reading the cell with that index then
            ' fails, and the Catch below shows the exception.
            hti = dg.HitTest(e.X, e.Y)
            ' The hit test is done on sender, but the cell is read from dgDetVentas, so the two
            ' agree only while this handler serves that grid.
            Linea_1 = dgDetVentas.Item(hti.Row, 0)
            dgDetVentas.Select(hti.Row)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the delete view: shows the delete controls, unbinds and clears the delivery-detail
    ''' grid, and hides GroupBox3. Button3_Click switches back to GroupBox3.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True

        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            Dim dg As DataGrid
            ' The grid where the user clicked.
            dg = CType(sender, DataGrid)

            ' Hit test.
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(hti.Row, 0)
            dgDetEntregas.Select(hti.Row)
            ' CargarLinea2 runs after Linea_2 is set and the row is selected, so it sees the
            ' clicked row.
            Me.CargarLinea2()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The delete prompt appears only when detEntregaDetVentas has rows and TextBox34 holds a
        ' selected line. The dialog is disposed right after it closes.
        If detEntregaDetVentas.Rows.Count = 0 Then

            Mensaje("No existe registro que eliminar")

        Else

            If TextBox34.Text = "" Then
                Mensaje("Seleccione una linea para eliminar")
            Else
                Dim ofrmMensaje As New frmMensaje
                ofrmMensaje.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"

                ofrmMensaje.ShowDialog()
                ofrmMensaje.Dispose()
            End If

        End If
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Fires on every change of the check state, unchecking included, so Eliminar also runs when
    ''' RadioButton1.Checked is reset to False.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    ''' <summary>
    ''' Checking marks every row of detEntrega as fully delivered, then disables the box so it
    ''' cannot be unchecked. An empty table leaves nothing changed. Unchecking only returns focus to
    ''' TextBox9.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim j As Integer
        If CheckBox1.Checked = True Then
            For j = 1 To detEntrega.Rows.Count
                ' This must come before the next line overwrites CantidadEntregada. Example: with
                ' 10 sold and 4 delivered, CantidadAEntregar becomes 6, CantidadEntregada becomes
                ' 10, and Pendientes becomes 0.
                detEntrega.Rows(j - 1).Item("CantidadAEntregar") = detEntrega.Rows(j - 1).Item("CantidadVentas") - detEntrega.Rows(j - 1).Item("CantidadEntregada")
                detEntrega.Rows(j - 1).Item("CantidadEntregada") = detEntrega.Rows(j - 1).Item("CantidadVentas")
                detEntrega.Rows(j - 1).Item("Pendientes") = 0
            Next
            CheckBox1.Enabled = False

        Else
            TextBox9.Focus()

        End If

    End Sub
    Private Sub Calculos()
        ' Looks up the sale quantity for the product whose key is in TextBox9.Tag. If more than
        ' one row comes back, the last CANTIDADVENTA read is kept.
        dr = Me.sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text, venta)

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            While dr.Read
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While

            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If

            cantVendida = CDec(TxtMoneda3.Text)
            cantEntregada = CDec(aux3.Text)
            cantEntrega = CDec(TxtMoneda13.Text)
            ' Pending is sold minus both the new quantity and the quantity already delivered.
            ' Linea is used as a 1-based row number into detEntrega.
            cantPendiente = cantVendida - (cantEntrega + cantEntregada)

            ' When pending is zero or more, the right side adds up to exactly the quantity sold,
            ' so the check fails only when delivered plus new quantity exceeds what was sold.
            ' Example: sold 10, delivered 4, new 3 gives pending 3, and 4+3+3=10 is accepted. New
            ' 8 gives pending -2, and 4+2+8=14 is rejected.
            If cantVendida < (cantEntregada + Math.Abs(cantPendiente) + cantEntrega) Then

                Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")
                ' On rejection the working values are reloaded from the current row, and focus
                ' goes back to the quantity box.
                cantPendiente = detEntrega.Rows(Me.Linea - 1).Item("Pendientes")
                cantEntrega = 0
                cantEntregada = detEntrega.Rows(Me.Linea - 1).Item("CantidadEntregada")

                TxtMoneda13.Focus()

            Else

                ' A quantity of zero leaves CantidadAEntregar in the row unchanged.
                If cantEntrega > 0 Then
                    detEntrega.Rows(Me.Linea - 1).Item("CantidadAEntregar") = cantEntrega
                End If
            End If
        End If
        dr.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub

    Private Sub AsignarChofer()
        ' The old bindings are cleared first, because binding the same control property twice
        ' throws.
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()

        ' The driver is looked up by the key in TextBox32.Tag within the company EmpCodigo. The
        ' binding paths expect the result to hold a table named "table".
        DsMover = sentEntregaMercaderia.BuscaChofer(TextBox32.Tag, EmpCodigo)

        TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODCHOFER"))
        TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMCHOFER"))
        Label54.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESCHOFER"))
        ' Adding a binding copies the current row's values into the controls, and those values
        ' stay after the bindings are cleared. The net effect is a one-time load of the first row.
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

    End Sub

    ''' <summary>
    ''' While editing, any non-blank text in TextBox38 disables the deliver-all checkbox, and
    ''' clearing the text enables it again.
    ''' </summary>
    Private Sub TextBox38_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox38.TextChanged
        If cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim <> "" Then
                CheckBox1.Enabled = False
            Else
                CheckBox1.Enabled = True
            End If
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged

    End Sub

    Private Sub TextBox41_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox41.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox41.Text = "" Then Exit Sub
            ' Whole numbers are divided by 11 and rounded to an integer, while values with
            ' decimals are rounded to two places. Example: 1100 gives 100, 1000 gives 91, and 10,5
            ' gives 0,95. CInt rounds half to even, so 10,5 becomes 10, differs from 10,5, and
            ' takes the two-decimal path.
            If CInt(CDec(TextBox41.Text)) = CDec(TextBox41.Text) Then
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11)
            Else
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 2)
            End If
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)

        ' On Enter, focus goes to Fecha2 when the form's Tag is 3, and to TextBox32 otherwise.
        ' TextBox40 uses the same Tag rule.
        If c = 13 Then
            If Me.Tag = 3 Then
                Me.Fecha2.Focus()
            Else
                Me.TextBox32.Focus()
            End If
        End If
        ' The `*` key opens the client lookup only while the box is editable. A key of zero clears
        ' the client number, its tag and the name label. Any other key loads the client number and
        ' full name for that key.
        If c = 42 And TextBox2.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo, True)
            End If

            ' Marking the key handled keeps the `*` out of the box's text.
            e.Handled = True
        End If

        If c = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            ' The string returned by validacion_codigo_tabla_dependiente is shown through Mensaje.
            ' If TextBox2 is blank afterwards, an extra "client does not exist" message follows.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, _
            "CODCLIENTE", "CLIENTES", "ISNULL(APELLIDO,'')+' '+ISNULL(NOMBRE,'')", "NUMCLIENTE", EmpCodigo))
            If TextBox2.Text.Trim = "" Then
                Mensaje("Cliente no Existe")
            End If
        End If

    End Sub

    Private Sub TextBox37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox37.TextChanged

    End Sub

    Private Sub Label59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label59.Click

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged

    End Sub

    Private Sub TextBox42_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        Dim Str1 As String
        ' Accepts digits, comma, backspace, Enter and space, and swallows every other key through
        ' e.Handled. Enter moves focus to CheckBox1.
        Str1 = "0123456789," & vbBack & vbCr & " "
        If InStr(Str1, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.CheckBox1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label59_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label59.DockChanged

    End Sub

    Private Sub TextBox39_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox39.TextChanged

    End Sub

    Private Sub TextBox39_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        Dim Str1 As String
        ' Unlike the boxes that accept amounts, this one leaves out the comma, so only whole
        ' numbers can be typed.
        Str1 = "0123456789" & vbBack & vbCr & " "
        If InStr(Str1, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox40.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox39_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        ' The Up and Down arrows jump between fields without waiting for Enter.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox40.Focus()
            Case Keys.Down
                Me.TextBox38.Focus()
        End Select
    End Sub

    Private Sub TextBox40_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox40.TextChanged

    End Sub

    Private Sub TextBox40_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        Dim Str1 As String
        Str1 = "0123456789," & vbBack & vbCr & " "
        If InStr(Str1, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' A form Tag of 3 sends Enter to txt_Obvatro instead of TextBox9, matching the Tag
                ' rule in TextBox2_KeyPress.
                If Me.Tag = 3 Then
                    Me.txt_Obvatro.Focus()
                Else
                    Me.TextBox9.Focus()
                End If
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox40_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox40.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox37.Focus()
            Case Keys.Down
                Me.CheckBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox41_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        Dim Str1 As String
        Str1 = "0123456789," & vbBack & vbCr & " "
        If InStr(Str1, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' When focus leaves TextBox41, its Validated handler fills TextBox42 with the
                ' value divided by 11 before TextBox42 takes focus.
                Me.TextBox42.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
End Namespace
