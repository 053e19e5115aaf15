' Loads stock transfers into the form and shows one at a time. VerificarDatos fetches the list of
' transfer codes once, binds it to the grid and passes it to AsignarDataBinds. AsignarDataBinds
' takes the code bound into TextBox1, fetches that transfer's header into dsMovertransferencia and
' binds each header column to a control. AsignarDataBindsBuscar does the same for a code passed in
' directly. CargarDetalle rebuilds the dettransferencia table from the stored detail lines and
' shows it in dgDetalle. The remaining handlers forward toolbar clicks to methods such as Nuevo,
' Grabar and the record navigation, or swap image pairs on hover; Option Compare Text makes every
' string comparison here ignore case.
Option Compare Text
Imports Funcion.sentFuncion
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports Funcion.CrystalReportPrincipal
Imports Funcion.CrystalReporterEngine
Imports Funcion.ReportPrincipal
Imports Funcion.Impresora
Imports FacturacionElectronica
Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while CargarDatos is True and resets it to False at the end, so the list query
    ''' runs once until something sets the flag again; a caller that needs a fresh list must set
    ''' CargarDatos = True before calling.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            Dim AuxSucursal As String = "" 'para ordenar los registros por sucursales
            ' Users whose UsuNivel is not 1 get a filter on their own branch, while level 1 sees
            ' all branches. For example, SucCodigo 3 yields "AND CODSUCURSAL = 3".
            If Principal.UsuNivel <> 1 Then 'CUANDO PERTENECE A UNA SUCURSAL
                AuxSucursal = "AND CODSUCURSAL = " & Principal.SucCodigo 'sólo se recorren las ordenes de ventas de la sucursal
            End If
            ' The filter is passed as a raw SQL fragment, so it must keep its leading AND to fit
            ' after the query's own conditions.
            dsRecorrer = senttransferencia.DsRecorrerCodigo(Principal.EmpCodigo, AuxSucursal)
            dgDetalle.DataSource = dsRecorrer 'cargamos el grid con todos los datos del recorrer
            ' AsignarDataBinds reads the transfer code from the current row of this dataset
            ' through TextBox1, so the dataset must be assigned before the call.
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Every binding is cleared before any is added, because WinForms throws when a second binding
    ''' targets a property that is already bound. Clearing first lets this method run again each
    ''' time the current transfer changes.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label20.DataBindings.Clear()
        lblUsuario.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox39.DataBindings.Clear()
        TextBox40.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
        Label53.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODTRANSFERENCIA"))
        ' The header is loaded only when the list's current row gives TextBox1 a code, so an empty
        ' list leaves all other controls unbound.
        If TextBox1.Text.Length > 0 Then
            dsMovertransferencia.Dispose()
            dsMovertransferencia.Clear()
            ' Val turns the trimmed code text into a number, and non-numeric text becomes 0.
            dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
            Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))
            TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.SUCURSALDESTINO"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSALDES"))
            Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))
            TextBox18.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.OBSERVACION"))


            ' ISNULL over MAX returns an empty string when no remision row points at this
            ' transfer. The create button therefore shows only while the transfer has no remision,
            ' and the number label shows only once one exists.
            Dim remision As String = sentFuncion.ExecuteScalar("SELECT RTRIM(ISNULL(MAX(NUMREMISION),'')) FROM REMISION WHERE CODTRANSFERENCIA =" & CLng(Val(TextBox1.Text)))
            btnRemision.Visible = (remision = "")
            If Not btnRemision.Visible Then
                lblRemision.Text = "Remision Nº:" & remision
                lblRemision.Visible = True
                lblDatoComprobanteDE.Visible = True

                ' If the electronic status lookup fails, the label shows no status, and the
                ' transfer still loads.
                Try
                    ' The status is looked up with the highest codremision of this transfer,
                    ' converted through Val, and appended to the label text.
                    lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(sentFuncion.ExecuteScalar("SELECT RTRIM(ISNULL(MAX(codremision),'')) FROM REMISION WHERE CODTRANSFERENCIA =" & CLng(Val(TextBox1.Text)))), NotaRemisionDE.getDatosTabla(False))
                Catch
                    lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: "
                End Try

                btnEliminarRemision.Visible = True
            Else
                lblRemision.Visible = False
                lblDatoComprobanteDE.Visible = False
                btnEliminarRemision.Visible = False
                ' With no remision yet, creating one is allowed only while the transfer date
                ' equals FECHASERVER from the same header row. This reads Rows(0), so the header
                ' query must return at least one row.
                If dsMovertransferencia.Tables(0).Rows(0).Item("FECHASERVER") <> dsMovertransferencia.Tables(0).Rows(0).Item("FECHAtransferencia") Then
                    btnRemision.Visible = False
                End If
            End If
            TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODORDENTRANSFER"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMORDEN"))
            lblUsuario.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODUSUARIO"))
            lblUsuario.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESUSUARIO"))
            ' Applied after the binding pushed the user name. For example, " admin " is shown as
            ' "Usuario: ADMIN".
            lblUsuario.Text = "Usuario: " + lblUsuario.Text.Trim.ToUpper
            ' The rate bindings are dropped after they filled the controls, so the text that
            ' TextoSQL is then given stays detached from dsMovertransferencia.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TextBox12.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHATERMINO"))
            TextBox39.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NROFACTFLETE"))
            TextBox40.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.KMSRECORRIDOS"))
            TextBox41.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.PRECIOFLETE"))
            TextBox42.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.IVAFLETE"))
            TextBox32.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
            TextBox32.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
            Label53.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))
            ' The freight kilometres, price and IVA each pass through one scratch TxtMoneda in
            ' turn: the text is converted to Decimal, assigned, run through TextoSQL and copied
            ' back. The bound columns must give numeric text, because CType to Decimal throws
            ' otherwise.
            Dim CxtMoneda As New TxtMoneda.TxtMoneda
            Dim a As Decimal = CType(TextBox40.Text, Decimal)
            CxtMoneda.Text = a
            CxtMoneda.TextoSQL(CxtMoneda.Text)
            TextBox40.Text = CxtMoneda.Text
            Dim b As Decimal = CType(TextBox41.Text, Decimal)
            CxtMoneda.Text = b
            CxtMoneda.TextoSQL(CxtMoneda.Text)
            TextBox41.Text = CxtMoneda.Text
            Dim c As Decimal = CType(TextBox42.Text, Decimal)
            CxtMoneda.Text = c
            CxtMoneda.TextoSQL(CxtMoneda.Text)
            TextBox42.Text = CxtMoneda.Text

            ' TextBox8.Tag holds CODORDENTRANSFER. A non-zero value walks order to sale to client
            ' and shows the client as "APELLIDO, NOMBRE", and 0 blanks both the order number and
            ' the client.
            If TextBox8.Tag <> 0 Then
                Dim CODVentaOrden As Long = Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
                Dim CODCliente As Long = Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CODVentaOrden, Principal.EmpCodigo, True)
                Label14.Text = Descripcion_Tabla("(RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", CODCliente, Principal.EmpCodigo, True)
            Else
                TextBox8.Text = ""
                Label14.Text = ""
            End If

            ' TextBox11 and Label16 bind the same driver columns as TextBox32 and Label53, so the
            ' driver shows in both places.
            TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
            TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
            Label16.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))
            ' The trailing " --" makes any text that the helper places after this condition in the
            ' built SQL a comment. A result above 0 is the linked sale's CODVENTA, which is read
            ' again to look up its NUMVENTA.
            If Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True) > 0 Then
                Dim ventaEntrega As Long = Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True)
                Label19.Text = "Venta Nº: " & Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", ventaEntrega.ToString.Trim, Principal.EmpCodigo, True)
            Else
                Label19.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the header for parametro_busqueda instead of the list's current row, and TextBox1 is
    ''' never rebound here. The remision and sale lookups read the code from TextBox1, so TextBox1
    ''' must already hold the searched transfer.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label20.DataBindings.Clear()
        lblUsuario.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox39.DataBindings.Clear()
        TextBox40.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
        Label53.DataBindings.Clear()


        dsMovertransferencia.Dispose()
        dsMovertransferencia.Clear()

        ' Unlike AsignarDataBinds, this load does not depend on TextBox1 having text; the passed
        ' code is always queried.
        dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.SUCURSALDESTINO"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSALDES"))
        Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.OBSERVACION"))
        lblUsuario.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODUSUARIO"))
        lblUsuario.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESUSUARIO"))
        lblUsuario.Text = "Usuario: " + lblUsuario.Text.Trim.ToUpper

        TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODORDENTRANSFER"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMORDEN"))
        TextBox12.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHATERMINO"))
        TextBox39.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NROFACTFLETE"))
        TextBox40.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.KMSRECORRIDOS"))
        TextBox41.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.PRECIOFLETE"))
        TextBox42.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.IVAFLETE"))
        Dim CxtMoneda As New TxtMoneda.TxtMoneda
        Dim a As Decimal = CType(TextBox40.Text, Decimal)
        CxtMoneda.Text = a
        CxtMoneda.TextoSQL(CxtMoneda.Text)
        TextBox40.Text = CxtMoneda.Text
        Dim b As Decimal = CType(TextBox41.Text, Decimal)
        CxtMoneda.Text = b
        CxtMoneda.TextoSQL(CxtMoneda.Text)
        TextBox41.Text = CxtMoneda.Text
        Dim c As Decimal = CType(TextBox42.Text, Decimal)
        CxtMoneda.Text = c
        CxtMoneda.TextoSQL(CxtMoneda.Text)
        TextBox42.Text = CxtMoneda.Text

        TextBox32.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
        Label53.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))

        Dim remision As String = sentFuncion.ExecuteScalar("SELECT RTRIM(ISNULL(MAX(NUMREMISION),'')) FROM REMISION WHERE CODTRANSFERENCIA =" & CLng(Val(TextBox1.Text)))
        btnRemision.Visible = (remision = "")
        If Not btnRemision.Visible Then
            lblRemision.Text = "Remision Nº:" & remision
            lblRemision.Visible = True
            ' Here the electronic status label is shown only when the comprobante type in
            ' TextBox3.Tag has ELECTRONICO equal to "1", and is otherwise hidden even when a
            ' remision exists.
            lblDatoComprobanteDE.Visible = (sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True) = "1")
            Try
                lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(sentFuncion.ExecuteScalar("SELECT RTRIM(ISNULL(MAX(codremision),'')) FROM REMISION WHERE CODTRANSFERENCIA =" & CLng(Val(TextBox1.Text)))), NotaRemisionDE.getDatosTabla(False))
            Catch
                lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: "
            End Try
            btnEliminarRemision.Visible = True
        Else
            lblRemision.Visible = False
            lblDatoComprobanteDE.Visible = False
            btnEliminarRemision.Visible = False
            ' This is the same rule as when browsing: a remision can only be created on the day of
            ' the transfer, checked on the first header row.
            If dsMovertransferencia.Tables(0).Rows(0).Item("FECHASERVER") <> dsMovertransferencia.Tables(0).Rows(0).Item("FECHAtransferencia") Then
                btnRemision.Visible = False
            End If
        End If

        ' This is the same order-to-client chain as in AsignarDataBinds. It runs after the
        ' remision check, but both use only values already bound.
        If TextBox8.Tag <> 0 Then
            Dim CODVentaOrden As Long = Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
            Dim CODCliente As Long = Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CODVentaOrden, Principal.EmpCodigo, True)
            Label14.Text = Descripcion_Tabla("(RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", CODCliente, Principal.EmpCodigo, True)
        Else
            TextBox8.Text = ""
            Label14.Text = ""
        End If
        TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
        Label16.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))

        ' The rate bindings are dropped before TextoSQL here too, after all other header fields
        ' are bound.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        If Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True) > 0 Then
            Dim ventaEntrega As Long = Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True)
            Label19.Text = "Venta Nº: "
            Label19.Text = Label19.Text + Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", ventaEntrega.ToString.Trim, Principal.EmpCodigo, True)
        Else
            Label19.Text = ""
        End If
        If Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True) > 0 Then
            Dim ventaEntrega As Long = Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim())) & " --", "", "", True)
            Label19.Text = "Venta Nº: "
            Label19.Text = Label19.Text + Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", ventaEntrega.ToString.Trim, Principal.EmpCodigo, True)
        Else
            Label19.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Builds a new myDataSet and its table through MakeTable, then loads each stored detail line
    ''' into the line-entry controls. MakeDataSet copies those controls into a table row, and
    ''' limpiarDetalle clears them for the next line. TextBox1 must hold a numeric transfer code,
    ''' since CType to Long throws otherwise.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet
        MakeTable() 'CREAMOS LA TABLA CON SUS COMPONENTES
        limpiarDetalle()
        dr = senttransferencia.drDetalle(CType(TextBox1.Text, Long))
        Try
            Do While dr.Read 'CARGAMOS LA TABLA CON DATOS
                TextBox9.Text = dr.Item("codigobarra")
                TextBox10.Text = dr.Item("desproducto")
                TxtMoneda3.Text = dr.Item("cantidadtranferencia")
                TxtMoneda4.Text = dr.Item("costoultimo")
                ' The line total is the base values multiplied together. For example, a last cost
                ' of 2.5 with quantity 40 gives 100.
                TxtMoneda6.Text = TxtMoneda4.TxtMonedaBase * TxtMoneda3.TxtMonedaBase
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.Text = dr.Item("costoultimo")
                ' These three fields are reset to 0 for every loaded line rather than read from
                ' the reader.
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0
                TxtMoneda30.Text = dr.Item("costopromedio")
                ' The bindings are cleared so that TextoSQL works on plain text that is not tied
                ' to any data source.
                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                ' Runs after TextBox10.Tag has the line's currency and before MakeDataSet copies
                ' the controls into the row.
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        End Try
        senttransferencia.drDetalle(CType(TextBox1.Text, Long)).Close()
    End Sub

    ''' <summary>
    ''' The toolbar buttons only forward to methods of the same name, where the actual work is done.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Puts the marker text "linea" into txtFocus and moves focus there; whatever handles txtFocus
    ''' sees that value.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
    End Sub

    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click
    End Sub

    ''' <summary>
    ''' Linea is the 1-based number of the selected line, and 0 means none is selected, so the
    ''' method does nothing. After the user confirms, row Linea - 1 is deleted, for example Linea 3
    ''' deletes index 2.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then Exit Sub
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        msg.ShowDialog()
        ' The dialog result is read after ShowDialog returns, and msg is disposed whichever button
        ' was chosen.
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim ds As New DataSet
            Dim i As Integer
            i = Linea - 1
            dettransferencia.Rows(i).Delete()
            ' Rewrites the Lin column so it counts from 1 in table row order after the deletion.
            For i = 0 To dettransferencia.Rows.Count - 1
                dettransferencia.Rows(i).Item("Lin") = i + 1
            Next
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
            limpiarDetalle()
            ' EstadoDetalle returns to 0 and MakeTotales recomputes the totals from the remaining
            ' lines.
            EstadoDetalle = 0
            MakeTotales()
        End If
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Each button is a pair of images. Moving onto the first one hides it and shows the second,
    ''' and leaving the second restores the first, so clicks land on the second control, which is
    ''' why the click handlers above handle Volcar2 and Zoom2.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub


    ''' <summary>
    ''' This is the same hover swap, for the zoom pair, whose click runs buscar.
    ''' </summary>
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    ''' <summary>
    ''' This is the same hover swap, for the volcar pair, whose click sets the txtFocus marker.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

End Class
End Namespace
