' Handles a replenishment order form: balance calculation, saving and changing orders, deleting,
' printing and record navigation. The caption of cmdGrabar selects the save path. Nuevo sets it to
' "&Grabar", which confirms a new order. Modificar sets it to "&Grabar Mod.", which updates the
' current one. HabilitarBotones and DeshabilitarBotones switch the buttons between browsing and
' editing. VerificarDatos reloads ds only while CargarDatos is True, and AsignarDataBinds then
' binds the controls to the current record through a second dataset, DsMover. The form fields
' tipoproveedor, acumulado, ds, DsMover and CargarDatos carry state between these methods.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills thirteen result boxes from the boxes they are compared against, sums the results into
    ''' TxtMoneda16, then calls TextoSQL on each result and on the total.
    ''' </summary>
    Private Sub CargarLineaSaldo()
        ' Each pair follows one rule. If the first value is at least the second, the result is
        ' first minus second plus the third. For example, TxtMoneda29=10, TxtMoneda42=4 and
        ' TxtMoneda57=2 give TxtMoneda4=8. Val reads only a leading number, so empty or
        ' non-numeric text counts as 0.
        If Val(Me.TxtMoneda29.Text) >= Val(Me.TxtMoneda42.Text) Then
            TxtMoneda4.Text = Val(Me.TxtMoneda29.Text) - Val(Me.TxtMoneda42.Text) + Val(Me.TxtMoneda57.Text)
        Else
            ' Otherwise the result keeps its current value and the third is added. With
            ' TxtMoneda29=3, TxtMoneda42=4, TxtMoneda4 already 5 and TxtMoneda57=2, the result is
            ' 7. Each further call adds TxtMoneda57 again.
            TxtMoneda4.Text = Val(Me.TxtMoneda4.Text) + Val(Me.TxtMoneda57.Text)
        End If
        If Val(Me.TxtMoneda28.Text) >= Val(Me.TxtMoneda41.Text) Then
            TxtMoneda5.Text = Val(Me.TxtMoneda28.Text) - Val(Me.TxtMoneda41.Text) + Val(Me.TxtMoneda56.Text)
        Else
            TxtMoneda5.Text = Val(Me.TxtMoneda5.Text) + Val(Me.TxtMoneda56.Text)
        End If
        If Val(Me.TxtMoneda27.Text) >= Val(Me.TxtMoneda40.Text) Then
            TxtMoneda6.Text = Val(Me.TxtMoneda27.Text) - Val(Me.TxtMoneda40.Text) + Val(Me.TxtMoneda55.Text)
        Else
            TxtMoneda6.Text = Val(Me.TxtMoneda6.Text) + Val(Me.TxtMoneda55.Text)
        End If
        If Val(Me.TxtMoneda26.Text) >= Val(Me.TxtMoneda39.Text) Then
            TxtMoneda7.Text = Val(Me.TxtMoneda26.Text) - Val(Me.TxtMoneda39.Text) + Val(Me.TxtMoneda54.Text)
        Else
            TxtMoneda7.Text = Val(Me.TxtMoneda7.Text) + Val(Me.TxtMoneda54.Text)
        End If
        If Val(Me.TxtMoneda25.Text) >= Val(Me.TxtMoneda38.Text) Then
            TxtMoneda8.Text = Val(Me.TxtMoneda25.Text) - Val(Me.TxtMoneda38.Text) + Val(Me.TxtMoneda53.Text)
        Else
            TxtMoneda8.Text = Val(Me.TxtMoneda8.Text) + Val(Me.TxtMoneda53.Text)
        End If
        If Val(Me.TxtMoneda24.Text) >= Val(Me.TxtMoneda37.Text) Then
            TxtMoneda9.Text = Val(Me.TxtMoneda24.Text) - Val(Me.TxtMoneda37.Text) + Val(Me.TxtMoneda52.Text)
        Else
            TxtMoneda9.Text = CStr(Val(TxtMoneda9.Text) + Val(Me.TxtMoneda52.Text))
        End If
        If Val(Me.TxtMoneda23.Text) >= Val(Me.TxtMoneda36.Text) Then
            TxtMoneda10.Text = Val(Me.TxtMoneda23.Text) - Val(Me.TxtMoneda36.Text) + Val(Me.TxtMoneda51.Text)
        Else
            TxtMoneda10.Text = CStr(Val(TxtMoneda10.Text) + Val(Me.TxtMoneda51.Text))
        End If
        If Val(Me.TxtMoneda22.Text) >= Val(Me.TxtMoneda35.Text) Then
            TxtMoneda11.Text = Val(Me.TxtMoneda22.Text) - Val(Me.TxtMoneda35.Text) + Val(Me.TxtMoneda50.Text)
        Else
            TxtMoneda11.Text = CStr(Val(TxtMoneda11.Text) + Val(Me.TxtMoneda50.Text))
        End If
        If Val(Me.TxtMoneda21.Text) >= Val(Me.TxtMoneda34.Text) Then
            TxtMoneda12.Text = Val(Me.TxtMoneda21.Text) - Val(Me.TxtMoneda34.Text) + Val(Me.TxtMoneda49.Text)
        Else
            TxtMoneda12.Text = CStr(Val(TxtMoneda12.Text) + Val(Me.TxtMoneda49.Text))
        End If
        If Val(Me.TxtMoneda20.Text) >= Val(Me.TxtMoneda33.Text) Then
            TxtMoneda13.Text = Val(Me.TxtMoneda20.Text) - Val(Me.TxtMoneda33.Text) + Val(Me.TxtMoneda48.Text)
        Else
            TxtMoneda13.Text = CStr(Val(TxtMoneda13.Text) + Val(Me.TxtMoneda48.Text))
        End If
        If Val(Me.TxtMoneda19.Text) >= Val(Me.TxtMoneda32.Text) Then
            TxtMoneda14.Text = Val(Me.TxtMoneda19.Text) - Val(Me.TxtMoneda32.Text) + Val(Me.TxtMoneda47.Text)
        Else
            TxtMoneda14.Text = CStr(Val(TxtMoneda14.Text) + Val(Me.TxtMoneda47.Text))
        End If
        If Val(Me.TxtMoneda18.Text) >= Val(Me.TxtMoneda31.Text) Then
            TxtMoneda15.Text = Val(Me.TxtMoneda18.Text) - Val(Me.TxtMoneda31.Text) + Val(Me.TxtMoneda46.Text)
        Else
            TxtMoneda15.Text = CStr(Val(TxtMoneda15.Text) + Val(Me.TxtMoneda46.Text))
        End If

        ' The TxtMoneda60/59/58 group feeds TxtMoneda61 by the same rule and is part of the total.
        If Val(Me.TxtMoneda60.Text) >= Val(Me.TxtMoneda59.Text) Then
            TxtMoneda61.Text = Val(Me.TxtMoneda60.Text) - Val(Me.TxtMoneda59.Text) + Val(Me.TxtMoneda58.Text)
        Else
            TxtMoneda61.Text = CStr(Val(Me.TxtMoneda61.Text) + Val(Me.TxtMoneda58.Text))
        End If
        acumulado = 0
    
        ' Adds TxtMoneda4 through TxtMoneda15 and TxtMoneda61, thirteen values in all, after every
        ' branch above has set them.
        acumulado = Val(TxtMoneda4.Text) + _
                    Val(TxtMoneda5.Text) + _
                    Val(TxtMoneda6.Text) + _
                    Val(TxtMoneda7.Text) + _
                    Val(TxtMoneda8.Text) + _
                    Val(TxtMoneda9.Text) + _
                    Val(TxtMoneda10.Text) + _
                    Val(TxtMoneda11.Text) + _
                    Val(TxtMoneda12.Text) + _
                    Val(TxtMoneda13.Text) + _
                    Val(TxtMoneda14.Text) + _
                    Val(TxtMoneda15.Text) + _
                    Val(TxtMoneda61.Text)


        TxtMoneda16.Text = acumulado
        ' TextoSQL runs only after all values, including the total, are final, so each box passes
        ' its computed text.
        TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(Me.TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
        TxtMoneda14.TextoSQL(Me.TxtMoneda14.Text)
        TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
        TxtMoneda61.TextoSQL(Me.TxtMoneda61.Text)
        TxtMoneda16.TextoSQL(Me.TxtMoneda16.Text)
    End Sub

    Private Sub CargarLineaProducto()

    End Sub


    ''' <summary>
    ''' Saves the order. It refuses an empty detail, or one with no row marked CONFIRMAR, before any
    ''' database call.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        cantidad = 0

        If detConci.Rows.Count = 0 Then
            Mensaje("No Existen Productos a Solicitar")
            Exit Sub
        End If

        ' Counts the detail rows whose CONFIRMAR column is True. Only this count is used, to
        ' detect that nothing was selected.
        For i = 0 To detConci.Rows.Count - 1
            If detConci.Rows(i).Item("CONFIRMAR") = True Then
                cantidad += 1
            End If
        Next
        If cantidad = 0 Then
            Mensaje("No ha seleccionado ningun producto")
            Exit Sub
        End If
        ' The checkbox becomes 1 or 0 and goes to whichever database call below runs.
        If CheckBox1.Checked = True Then
            tipoproveedor = 1
        Else
            tipoproveedor = 0
        End If

        
        ' Any caption other than "&Grabar" takes the modify branch, which has no confirmation
        ' dialog.
        If Me.cmdGrabar.Text = "&Grabar" Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Está seguro de realizar este proceso?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' Confirms with the trimmed TextBox7 text, the detail table, the order code in
                ' TextBox1.Tag, the session codes, the provider code in TextBox6.Tag, the provider
                ' type and incluirsaldo. On failure the dialog is disposed and the form keeps its
                ' data.
                If SentEstadistico.ConfirmarPedido(RTrim(Me.TextBox7.Text), Me.detConci, Me.TextBox1.Tag, UsuCodigo, EmpCodigo, SucCodigo, Me.TextBox6.Tag, tipoproveedor, incluirsaldo) = True Then
                    Mensaje("Confirmacion realizada correctamente")
                    Imprimir()
                Else
                    Mensaje("La confirmacion no se ha realizado")
                    msg.Dispose()
                    Exit Sub
                End If
                ' Clearing comes after Imprimir because the report reads TextBox1, TextBox7,
                ' TextBox6 and Label22.
                Limpiar()
            Else
                Me.cmdGrabar.Focus()
            End If
            msg.Dispose()
        Else 'Modificar Pedido
            ' Passes the literal "si" where the confirm call passes incluirsaldo. On success it
            ' returns to browse mode without clearing, then offers to print the same record.
            If SentEstadistico.ModificarPedido(RTrim(Me.TextBox7.Text), Me.detConci, Me.TextBox1.Tag, UsuCodigo, EmpCodigo, SucCodigo, Me.TextBox6.Tag, tipoproveedor, "si") = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente")
                HabilitarBotones()
                Me.cmdNuevo.Focus()
                Imprimir()
            End If

        End If
    End Sub
    Private Sub Imprimir()
        ' Builds the report from the order code and number, the TextBox7 text, and the provider
        ' number and name joined with "-". It then shows the viewer maximized and non-modal.
        If MsgBox("¿Desea imprimir este comprobante?", vbYesNo Or vbQuestion, "Pedido de Reposicion") = vbYes Then
            Dim f As New VerInformes
            reporte = New Reportes.infPedidoReposicion
            reporte.SetDataSource(informe.infPedidoReposicion(Me.TextBox1.Tag, Me.TextBox1.Text, Me.TextBox7.Text, Me.TextBox6.Text & "-" & Me.Label22.Text))
            f.MyCrystalReportViewer1.DisplayGroupTree = False
            f.MyCrystalReportViewer1.ReportSource = reporte
            f.WindowState = FormWindowState.Maximized
            f.Show()
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label10_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' Starts a new order. It removes the bindings of TextBox1, TextBox2, TextBox3 and TextBox5
    ''' before Limpiar, so the cleared boxes no longer follow the current record.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Me.TextBox1.DataBindings.Clear()
            Me.TextBox2.DataBindings.Clear()
            Me.TextBox3.DataBindings.Clear()
            Me.TextBox5.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            Me.TextBox6.Focus()
            ' This caption makes cmdGrabar_Click take the confirm branch instead of the modify
            ' branch.
            Me.estado = 0
            Me.cmdGrabar.Text = "&Grabar"

        Catch
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Browse mode: navigation, modify and delete are on, save and cancel are off, and the Volcar
    ''' and Borrar controls are hidden. DeshabilitarBotones sets the exact opposite for editing.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscarCodigo.Enabled = True
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscarCodigo.Enabled = False
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    ''' <summary>
    ''' Reloads the data only if CargarDatos is set, moves ds to its first row and rebinds the
    ''' controls to that row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' After a Yes, switches to edit mode with the modify caption and locks TextBox2.
    ''' </summary>
    Public Sub Modificar()
        If MsgBox("¿Desea modificar esta Confirmacion?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirmacion Cheques") = vbYes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.ReadOnly = True
            Me.TextBox3.Focus()
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    ''' <summary>
    ''' Reads the dialog result before disposing the dialog, so the result can be tested afterwards.
    ''' </summary>
    Public Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        Dim resultado As Windows.Forms.DialogResult = msg.ShowDialog()
        msg.Dispose()

        If resultado = Windows.Forms.DialogResult.Yes Then
            ' ISNULL turns a missing purchase link into 0. CLng(Val(...)) makes the tag numeric
            ' before it is placed in the query text.
            Dim comprobar As String = funcion.ExecuteScalar("SELECT ISNULL(CODCOMPRA,0) AS CODCOMPRA FROM ESTADISTICO WHERE CODESTADISTICO = " & CLng(Val(Me.TextBox1.Tag)) & " ")

            ' A nonzero CODCOMPRA, for example 15, means the order is already part of a purchase,
            ' so deletion stops here.
            If CDbl(comprobar) > 0 Then
                Mensaje("No se puede eliminar, el Registro ya forma parte de una compra ")
                Exit Sub
            End If

            If SentEstadistico.EliminarPedido(RTrim(Me.TextBox7.Text), Me.detConci, Me.TextBox1.Tag, UsuCodigo, EmpCodigo, SucCodigo, Me.TextBox6.Tag, tipoproveedor, "si") = True Then
                Limpiar()
                ' Setting the flag makes the following VerificarDatos reload ds and rebind to the
                ' new first record.
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag gates the reload and is reset afterwards, so later calls reuse the loaded ds until
    ''' something sets CargarDatos again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Me.ds.Clear()
            ds = SentEstadistico.DsRecorrerCodigoConfirmacion(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the form to the current row of ds through a second query. The order of steps matters
    ''' because that query needs the record code read from ds first.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        Me.cant = 0
        Me.acumulado = 0
        LimpiarDatabinds()
        ' This temporary binding puts the CODESTADISTICO of the current ds row into TextBox1.Tag.
        ' Val(TextBox1.Tag) then reads it for the detail query.
        Me.TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODESTADISTICO"))
        ' The previous DsMover is disposed and cleared before being replaced by the data for the
        ' selected record.
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = SentEstadistico.DsRecorrerDescripcionConfirmacion(Val(TextBox1.Tag), EmpCodigo, tipoproveedor)
        Me.TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROVEEDOR"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPROVEEDOR"))
        Me.Label22.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPROVEEDOR"))
        ' Drops the binding to ds so that TextBox1 follows only DsMover from here on.
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODESTADISTICO"))
        Me.TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMESTADISTICO"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAPEDIDO"))
        Me.Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAESTADISTICO"))
        ' Trims the bound texts once. TextBox7 is also trimmed again when it is sent to the save
        ' calls.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox7.Text = TextBox7.Text.Trim

        ' The checkbox mirrors the tipoproveedor value that was just used to load DsMover.
        If tipoproveedor = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
        ' The detail grid is bound last, after the header controls point at the new record.
        AsignarDataBindsDetalle()
    End Sub
End Class
End Namespace
