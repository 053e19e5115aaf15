' Partial form logic for a return document: saving, modifying and deleting it, and moving between
' stored returns. Grabar validates the header, then uses the caption of cmdGrabar as its mode
' flag: "&Grabar" inserts and "&GrabarMod." (set by Modificar) updates. The navigation methods
' call VerificarDatos to reload the list of return codes in dsRecorrer when CargarDatos is set.
' They then move the binding position and call AsignarDataBinds, which loads the current return
' into dsMoverDevolucion and rebinds the header controls. Eliminar sets CargarDatos so that the
' next navigation reloads the list.
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Switches the form into modify mode after two checks. The return must not be referenced by a
    ''' collection, and the user must confirm in frmMensaje.
    ''' </summary>
    Private Sub Modificar()
        Dim Num As Long
        ' TextBox1 must hold a numeric return code here, or CLng throws.
        Num = CLng(TextBox1.Text)
        ' The table argument carries its own WHERE clause. It filters NOTACREDITO by the document
        ' type code in TextBox3.Tag and the number in TextBox4. Any CODCOBRANZA above 0 means a
        ' collection already uses this return.
        If sentFuncion.Maximo("CODCOBRANZA", "NOTACREDITO WHERE CODCOMPROBANTE = " & TextBox3.Tag & _
        " AND NUMNOTACREDITO = " & Val(TextBox4.Text) & " ") > 0 Then
            Mensaje("Esta devolución no se puede modificar porque ya afectó a la cuenta del Cliente!!!")
            Exit Sub
        End If
        Dim creso As New frmMensaje
        creso.lblMensaje.Text = "Desea modificar el Comprobante"
        creso.ShowDialog()
        If creso.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            ' This caption is what Grabar checks to choose the update path instead of the insert
            ' path.
            cmdGrabar.Text = "&GrabarMod."
        End If
        creso.Dispose()
    End Sub
    ''' <summary>
    ''' Each guard shows a message and returns before anything is written. Some guards also move
    ''' focus to the offending box. Tag values of 0 mean nothing was picked in the lookup.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Tag = 0 Then
            Mensaje("No ha seleccionado un Proveedor")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("No ha cargado una Cotización1")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("No ha cargado una Cotización2")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        Dim totalfilas As Integer
        totalfilas = detDevolucion.Rows.Count
        ' A return with no rows in detDevolucion is rejected, because the detail table is sent
        ' along with the header.
        If totalfilas = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If TextBox18.Text.Trim = "" Then
            Mensaje("Debe Cargar un Motivo de Emision")
            Exit Sub
        End If

        ' Each amount box is passed its own text through TextoText before its TxtMonedaBase value
        ' is read below.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda5.TextoText(TxtMoneda5.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda7.TextoText(TxtMoneda7.Text)
        TxtMoneda8.TextoText(TxtMoneda8.Text)
        TxtMoneda9.TextoText(TxtMoneda9.Text)
        TxtMoneda10.TextoText(TxtMoneda10.Text)
        TxtMoneda11.TextoText(TxtMoneda11.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text)
        aplicacion()

        Dim EnvioVerificado As String
        EnvioVerificado = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, "")

        If cmdGrabar.Text = "&Grabar" Then
            ' The insert returns the new CODDEVOLUCION as text, which goes into TextBox1. A result
            ' of 0 is treated as a failed save.
            TextBox1.Text = sentDevolucion.insertar_TELVEZA(1, TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                    TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, _
                                    TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, _
                                    existeVenta, TxtMoneda17.TxtMonedaBase, detDevolucion, Principal.IpMaquina, valideztimbrado, serie, nrotimbrado, TextBox18.Tag)

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
            Else
                ' The stored number can differ from the one typed. For example, if 15 was typed
                ' but the row was saved as 16, the message reports 16.
                numero = sentFuncion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", TextBox1.Text, Principal.EmpCodigo)
                If numero = TextBox4.Text Then
                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                End If

                Dim tipoComprobanteFactura As String
                Dim EstadoVerificado As String


                ' Reads the saved document type back from the database, then its ELECTRONICO flag.
                ' Only the value "1" triggers EnviarDEElectronica for the new code.
                tipoComprobanteFactura = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "DEVOLUCION", "CODDEVOLUCION", TextBox1.Text, Principal.EmpCodigo)
                EstadoVerificado = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipoComprobanteFactura, Principal.EmpCodigo)
                If EstadoVerificado = "1" Then
                    EnviarDEElectronica(CLng(TextBox1.Text))
                End If

            End If


        End If
        ' This is a separate If, not an ElseIf. After an insert the caption is still "&Grabar", so
        ' this block is skipped.
        If cmdGrabar.Text = "&GrabarMod." Then

            If sentDevolucion.Modificar(CLng(TextBox1.Text), TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                        TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, _
                                        TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, _
                                        existeVenta, TxtMoneda17.TxtMonedaBase, detDevolucion) = False _
             Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
            Else
                Mensaje("Registro modificado correctamente")
                ' Only a successful update refreshes the printer and then prints, keeping the saved number.
                Dim numActual As String = TextBox4.Text
                ' This call overwrites TextBox4 with the next free number, which is why the value
                ' is stashed above and restored below.
                TraerUltimoNumeroEImpresora()
                TextBox4.Text = numActual
                ImprimirComprobante()
            End If
            ' Clearing the caption leaves neither mode active, so a later Grabar call writes
            ' nothing until a caption is set again. The insert path does not clear it.
            cmdGrabar.Text = ""
        End If
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Looks up the last used number for this document type, machine, company and branch. It puts
    ''' that number plus 1 in numero and TextBox4, and stores the printer path in
    ''' Principal.nomImpresora.
    ''' </summary>
    Private Sub TraerUltimoNumeroEImpresora()

        ' The printer name is reset first, so it stays empty when no row comes back or the query
        ' fails.
        Principal.nomImpresora = "" ' PARA GUARDAR EN LA RUTA COMPLETA DE LA IMPRESORA EL CADA PC
        Try
            dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                ' If several rows are returned, the last one read wins for both the number and the
                ' printer.
                While dr.Read
                    numero = dr("ultimo") + 1
                    Principal.nomImpresora = dr("impresora")
                    TextBox4.Text = numero
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Adds up the saldocliente column over every returned row into the shared totalsaldo field. It
    ''' is reset to 0 first, so an empty result gives 0 rather than a stale total.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        dr = sentDevolucion.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        Do While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
        Loop
        dr.Close()
    End Sub

    ''' <summary>
    ''' Same pattern as saldocliente. It adds SALDOMONEDAPRINCIPAL for the sale in existeVenta into
    ''' totalsaldofactura, which starts at 0.
    ''' </summary>
    Private Sub saldofactura()
        totalsaldofactura = 0
        dr = ZalroRex.Debitos_ClienteFactura(existeVenta, Principal.EmpCodigo)
        Do While dr.Read
            totalsaldofactura = totalsaldofactura + dr.Item("SALDOMONEDAPRINCIPAL")
        Loop
        dr.Close()
    End Sub


    ''' <summary>
    ''' Empties the detail rows and both field groups, then restores the normal button state without
    ''' touching the database.
    ''' </summary>
    Private Sub Cancelar()
        detDevolucion.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Runs three guards in order: the electronic status must not be APROBADO, no collection may
    ''' reference the return, and the user must confirm. Only then are the header and detail
    ''' deleted.
    ''' </summary>
    Private Sub Eliminar()
        Dim numero As Long
        numero = CLng(TextBox1.Text)

        Dim comprobante_elec As String

        comprobante_elec = sentFuncion.Descripcion_Tabla("UPPER(ESTADOSET)", "DEVOLUCIONDE", "CODDEVOLUCION = " & Val(TextBox1.Text) & " ---", Val(TextBox1.Text), Principal.EmpCodigo)


        ' UPPER in the query plus Trim here make the comparison ignore case and padding.
        If comprobante_elec.Trim = "APROBADO" Then
            Mensaje("LA DEVOLUCION NO PUEDE SER ELIMINADA YA QUE CUENTA CON ESTADO APROBADO EN LA SET")
            Exit Sub
        End If

        If sentFuncion.Maximo("CODCOBRANZA", "NOTACREDITO WHERE CODCOMPROBANTE = " & TextBox3.Tag & _
        " AND NUMNOTACREDITO = " & Val(TextBox4.Text) & " ") > 0 Then
            Mensaje("Esta devolución no se puede eliminar porque ya afectó a la cuenta del Cliente!!!")
            Exit Sub
        End If
        Dim creso As New frmMensaje
        creso.lblMensaje.Text = "Desea eliminar el Comprobante"
        creso.ShowDialog()
        ' 6 is the numeric value of DialogResult.Yes.
        If creso.DialogResult = 6 Then
            If sentDevolucion.eliminar_TELVEZA(TextBox1.Text, Principal.SucCodigo, detDevolucion) Then
                Mensaje("Registro eliminado correctamente")
                ' Setting CargarDatos makes the next navigation call reload dsRecorrer, so the
                ' deleted code no longer appears.
                CargarDatos = True
                limpiar()
                limpiarDetalle()
                cmdNuevo.Select()
                ' Rebuilds the detail table and grid style, then points the grid at a fresh
                ' DataSet so no rows from the deleted return remain shown.
                MakeTable()
                MakeDataStyle()
                myDataSet = New DataSet("detDevolucion")
                dgDetalle.DataSource = myDataSet.tables("detDevolucion")
            Else
                Mensaje("El registro no se ha eliminado")
            End If

        End If
        creso.Dispose()
    End Sub
    ''' <summary>
    ''' EstadoDetalle is reset before moving, the list is reloaded if needed, and the header is
    ''' rebound to the new position. The detail is loaded only when a code is bound.
    ''' </summary>
    Public Sub Primero()

        EstadoDetalle = 0
        VerificarDatos()
        ' Position 0 is the first row of the list of return codes.
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
        ' TextBox1 is empty when the list has no rows, so CargarDetalle is skipped in that case.
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The currency manager clamps Position to the valid range, so moving past the last row
        ' stays on the last row.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' At the first row, subtracting 1 is clamped back to 0.
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub
    Public Sub Ultimo()

        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last index. For example, with 10 codes the position becomes 9.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is True, then clears the flag so later moves
    ''' reuse the loaded DataSet.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentDevolucion.Conjunto(sentDevolucion.DsRecorrerCodigo(Principal.EmpCodigo))
            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to CODDEVOLUCION in the code list. For the current code, it loads the full
    ''' record and binds every header field to it.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Old bindings must be removed first, because adding a second binding to the same control
        ' property throws.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        ' TxtMoneda9 and TxtMoneda26 are cleared here but not bound again below.
        TxtMoneda26.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODDEVOLUCION"))

        ' The detail query needs a code, so with an empty list the other controls stay unbound.
        If TextBox1.Text.Length > 0 Then
            dsMoverDevolucion.Dispose()
            dsMoverDevolucion.Clear()
            dsMoverDevolucion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)
            ' For each lookup, Text shows the user-facing number and Tag holds the internal code.
            ' Grabar and Eliminar read the Tag values.
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NOMBRECLIENTE"))


            TextBox11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMSUCURSAL"))
            TextBox11.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODSUCURSAL"))
            Label30.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESSUCURSAL"))

            TextBox3.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMDEVOLUCION"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.FECHADEVOLUCION"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODMONEDA"))
            Label21.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESMONEDA"))
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION2"))
            TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALEXENTA"))
            TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALGRAVADA"))
            TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDESCUENTO"))
            TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALIVA"))
            TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDEVOLUCION"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCOMPROBANTEVENTA"))
            TextBox8.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTEVENTA"))
            Label23.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTEVENTA"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENTA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENTA"))
            ' Called after the amount boxes are bound.
            decimalmoneda()
        End If
    End Sub

    ''' <summary>
    ''' Same binding as AsignarDataBinds, but the record is chosen by the code passed in rather than
    ''' by the list position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' TextBox1 is cleared here and not rebound, so it keeps whatever text it already holds.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        dsMoverDevolucion.Dispose()
        dsMoverDevolucion.Clear()
        ' Loads the record for the given code. The header controls below bind to its Table.
        dsMoverDevolucion = sentDevolucion.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NOMBRECLIENTE"))


        TextBox11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMDEVOLUCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENTA"))
        ' Runs after all header controls are bound, as in AsignarDataBinds.
        decimalmoneda()
    End Sub

End Class
End Namespace
