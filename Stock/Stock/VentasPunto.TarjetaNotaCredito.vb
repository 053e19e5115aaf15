Imports System.Data
Imports System.Data.SqlClient
Imports WinPopup
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.ComboBox
Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    'FUNCION PARA SELECCIONAR LOS CHEQUES  '25

    Private Sub SeleccionaCheque()

        Dim dr As DataRow = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))

        TextBox30.Tag = dr.Item("CodBanco")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label55.Text = dr.Item("Banco")
        TextBox27.Text = dr.Item("Numero")
        TextBox29.Tag = dr.Item("CodEstado")
        TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        TextBox26.Text = dr.Item("Librador")
        TextBox28.Text = dr.Item("Vencimiento")

    End Sub

    'FUNCION PARA CARGAR LAS TARJETAS

    Private Sub CargarTarjeta()

        dtTarjeta.Rows.Clear()
        Dim dr As SqlClient.SqlDataReader
        dr = sentVentasPunto.DsRecorrerTarjeta(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))


        Try

            While dr.Read

                lineaCobro = dr.Item("CODFORMACOBRO")
                codTarjeta = dr.Item("CODTARJETA")
                TipoTarjeta = dr.Item("DESTARJETA")
                Tarjeta = dr.Item("NUMTARJETA")
                cantidadcuotasTar = 0
                vencimientotar = ""
                MakeDatasetTarjeta()
            End While
            dgTarjeta.CaptionText = "Tarjetas"

        Catch ex As Exception 'Mensaje de error
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try
    End Sub

    'MANEJADOR DE TARJETA '11

    'FUNCION PARA CREAR LA TABLA 

    Private Sub MakeTableTarjeta()
        dtTarjeta = TarjetasVentaPunto()
    End Sub

    'FUNCION PARA INGRESAR EN LA TABLA

    Private Sub MakeDatasetTarjeta()

        If modificarTarjeta Then

            Dim i As Integer

            For i = 0 To dtTarjeta.Rows.Count - 1


                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then

                    dtTarjeta.Rows(i).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    dtTarjeta.Rows(i).Item("cuotas") = cantidadcuotasTar
                    dtTarjeta.Rows(i).Item("vencimiento") = vencimientotar
                    Exit Sub

                End If

            Next

        Else

            Dim cantidad As Integer
            Dim dr As DataRow

            cantidad = dtTarjeta.Rows.Count + 1

            dr = dtTarjeta.NewRow()

            dr.Item("Linea") = lineaCobro

            dtTarjeta.Rows.Add(dr)

            dtTarjeta.Rows(cantidad - 1).Item("Linea") = lineaCobro
            dtTarjeta.Rows(cantidad - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(cantidad - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(cantidad - 1).Item("Numero") = Tarjeta
            dtTarjeta.Rows(cantidad - 1).Item("cuotas") = cantidadcuotasTar
            dtTarjeta.Rows(cantidad - 1).Item("vencimiento") = vencimientotar

        End If

    End Sub

    'FUNCION PARA CREAR EL BINDING 

    Private Sub MakeStyleTarjeta()

        Dim TS As New DataGridTableStyle
        TS.MappingName = "dtTarjeta"
        TS.AlternatingBackColor = Color.LightGray

        Dim TextCol As DataGridTextBoxColumn
        'Ocultamos la columna de la línea
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        TS.GridColumnStyles.Add(TextCol)
        'Creamos la columna del tipo de tarjeta
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "TipoTarjeta"
        TextCol.HeaderText = "Tipo"
        TextCol.Width = 150
        TS.GridColumnStyles.Add(TextCol)
        'Creamos la columna del numero
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 150
        TS.GridColumnStyles.Add(TextCol)
        'Creamos la columna de las cuotas
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cuotas"
        TextCol.HeaderText = "Cuotas"
        TextCol.Width = 50
        TS.GridColumnStyles.Add(TextCol)
        'Creamos la columna del vencimiento
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 100
        TS.GridColumnStyles.Add(TextCol)

        TS.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(TS)

    End Sub

    'FUNCION PARA AGREGAR LAS TARJETAS AL GRID

    Private Sub AgregarTarjeta()

        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta")
            aceptar = False
            TextBox32.Focus()
            Exit Sub
        End If

        If TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox31.Focus()
            Exit Sub
        End If

        codTarjeta = TextBox32.Tag
        TipoTarjeta = Label56.Text.Trim
        Tarjeta = TextBox31.Text.Trim
        cantidadcuotasTar = NumericUpDown2.Value
        vencimientotar = TextBox20.Text.Trim
        Dim i As Integer

        For i = 0 To dtTarjeta.Rows.Count - 1


            If codTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") AndAlso Not (modificarTarjeta AndAlso dtTarjeta.Rows(i).Item("Linea") = dtFormaCobro.Rows(lineaCobro).Item("Linea")) Then

                If Tarjeta = dtTarjeta.Rows(i).Item("Numero") Then

                    TabControl1.SelectedTab = TabPage4
                    Mensaje("Ya ha ingresado esta Tarjeta")
                    aceptar = False
                    TextBox31.Focus()

                    Exit Sub
                End If

            End If

        Next

        LimpiarTarjeta()

        MakeDatasetTarjeta()
        MakeStyleTarjeta()

        MostrarDataGridCaja()

    End Sub

    'ELIMINAR TARJETA

    Private Sub EliminaTarjeta()
        Dim linea As Integer
        linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim x As Integer
        For x = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(x).Item("Linea") = linea Then
                dtTarjeta.Rows(x).Delete()
                Exit For
            End If
        Next
    End Sub

    'FUNCION PARA SELECCIONAR LAS TARJETAS

    Private Sub SeleccionaTarjeta()
        Dim dr As DataRow = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox32.Tag = dr.Item("CodTarjeta")
        TextBox32.Text = dr.Item("TipoTarjeta")
        Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = dr.Item("Numero")

    End Sub

    'FIN MANEJADOR DE TARJETA

    'MANEJADOR DE NOTA DE CREDITO '12

    'FUNCION PARA CARGAR LAS NOTAS DE CREDITO

    Private Sub CargarNotaCredito()

        dtNotaCredito.Rows.Clear()
        Dim dr As SqlClient.SqlDataReader
        dr = sentVentasPunto.DsRecorrerNotaCredito(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))

        Try

            While dr.Read

                lineaCobro = dr.Item("CODFORMACOBRO")
                NumNotaCredito = dr.Item("NUMNOTACREDITO")
                MakeDatasetNotaCredito()
            End While
            dgNotaCredito.CaptionText = "Notas de Crédito"

        Catch ex As Exception 'Mensaje de error
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try
    End Sub

    'FUNCION PARA CREAR LA TABLA 

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = NotasCreditoVentaPunto()
    End Sub

    'FUNCION PARA INGRESAR EN LA TABLA

    Private Sub MakeDatasetNotaCredito()
        auxtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & TextBox23.Text.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)
        If modificarNotaCredito Then

            Dim i As Integer

            For i = 0 To dtNotaCredito.Rows.Count - 1


                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtNotaCredito.Rows(i).Item("Linea") Then


                    dtNotaCredito.Rows(i).Item("Numero") = NumNotaCredito
                    dtNotaCredito.Rows(i).Item("CodComprobante") = auxtipocomprobante
                    Exit Sub

                End If

            Next

        Else

            Dim cantidad As Integer
            Dim dr As DataRow

            cantidad = dtNotaCredito.Rows.Count + 1

            dr = dtNotaCredito.NewRow()

            dr.Item("Linea") = lineaCobro

            dtNotaCredito.Rows.Add(dr)

            dtNotaCredito.Rows(cantidad - 1).Item("Linea") = lineaCobro
            dtNotaCredito.Rows(cantidad - 1).Item("Numero") = NumNotaCredito
            dtNotaCredito.Rows(cantidad - 1).Item("CodComprobante") = auxtipocomprobante

        End If

    End Sub

    'FUNCION PARA CREAR EL BINDING 

    Private Sub MakeStyleNotaCredito()

        Dim TS As New DataGridTableStyle
        TS.MappingName = "dtNotaCredito"
        TS.AlternatingBackColor = Color.LightGray

        Dim TextCol As DataGridTextBoxColumn
        'Ocultamos la columna de la línea
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        TS.GridColumnStyles.Add(TextCol)
        'Creamos la columna del numero
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 150
        TS.GridColumnStyles.Add(TextCol)


        TS.SelectionBackColor = Color.PaleGreen

        dgNotaCredito.ReadOnly = True
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(TS)

    End Sub

    'FUNCION PARA AGREGAR LAS NOTAS DE CREDITO AL GRID

    Private Sub AgregarNotaCredito()
        Dim nroDevolucion As Long = 0
        Dim codCaja As Long = 0

        Dim importeCaja As String
        Dim importe As String

        Dim diferencia As Decimal

        Dim manejaNotaCredito As Long = 0

        Dim dtAux As New DataTable

        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
            Exit Sub
        Else
            NumNotaCredito = TextBox33.Text
        End If


        manejaNotaCredito = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & TextBox23.Text.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)

        Dim numtimbre = ""
        Dim numerotimbre = ""
        Dim cod = ""
        dtAux = sentVentasPunto.dtNROTIMBRADONOTADECREDITO(TextBox33.Text, SucCodigo, EmpCodigo)
        If dtAux.Rows.Count > 0 Then

            Dim j As Integer
            For j = 0 To dtAux.Rows.Count - 1
                numtimbre = dtAux.Rows(j).Item("nrotimbrado")
                cod = dtAux.Rows(j).Item("numdevolucion")
                j = dtAux.Rows.Count - 1
            Next
        End If

        numerotimbre = sentFuncion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & manejaNotaCredito & "  AND CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)

        '<----------------OBTIENE CODIGO DE DEVOLUCION DE LA NOTA >

        nroDevolucion = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo & " AND CODCOMPROBANTE = " & manejaNotaCredito & " ----------", "", EmpCodigo)

        '<----------------VERIFICAR SI LA NOTA AL MOMENTO DE QUE FUE DEVUELTA FUE PAGADA EN EFECTIVO CASH------>

        codCaja = sentFuncion.Validar_Tabla("CODFORMACOBRO", "CAJANOTACREDITO", "NUMNOTACREDITO = " & Val(TextBox33.Text) & " AND CODCOMPROBANTE = " & manejaNotaCredito & " ---------- ", "", EmpCodigo)


        If nroDevolucion = 0 Then
            Mensaje("Esta Devolución no fue ingresada al sistema")
            aceptar = False
            Exit Sub
        End If

        importe = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(TOTALDEVOLUCION,0", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "'  AND CODCOMPROBANTE = " & manejaNotaCredito & " AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)

        If codCaja <> 0 Then
            importeCaja = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(IMPORTE, 0", "CAJANOTACREDITO", "NUMNOTACREDITO = " & Val(TextBox33.Text) & " AND CODCOMPROBANTE = " & manejaNotaCredito & " -----", "", EmpCodigo)
            diferencia = CDec(importe) - CDec(importeCaja)
            If numerotimbre = numtimbre Then
                Mensaje("La nota de crédito ya fue cancelada O Nro de timbrado No esta actualizado")
                aceptar = False
                Exit Sub
            End If

            TxtMoneda28.Text = ""
            TxtMoneda28.Text = diferencia
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        Else
            TxtMoneda28.Text = ""
            TxtMoneda28.Text = importe
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        End If

        Dim i As Integer

        For i = 0 To dtNotaCredito.Rows.Count - 1


            If NumNotaCredito = dtNotaCredito.Rows(i).Item("Numero") AndAlso Not (modificarNotaCredito AndAlso dtNotaCredito.Rows(i).Item("Linea") = dtFormaCobro.Rows(lineaCobro).Item("Linea")) Then

                TabControl1.SelectedTab = TabPage5
                Mensaje("Ya ha ingresado este Número")
                aceptar = False
                TextBox33.Focus()

                Exit Sub
            End If

        Next

        LimpiarNotaCredito()


        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()

        MostrarDataGridCaja()

    End Sub

    'ELIMINAR NOTA CREDITO

    Private Sub EliminaNotaCredito()
        Dim linea As Integer
        linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim x As Integer
        For x = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(x).Item("Linea") = linea Then
                dtNotaCredito.Rows(x).Delete()
                Exit For
            End If
        Next
    End Sub

    'FUNCION PARA SELECCIONAR LAS NOTAS DE CREDITO

    Private Sub SeleccionaNotaCredito()
        Dim dr As DataRow = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))

        TextBox33.Text = dr.Item("Numero")

    End Sub

    'FIN MANEJADOR DE NOTA DE CREDITO



    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = TxtMoneda12.Text
        Else
            importeTotal = 0
        End If
    End Sub

    Private Sub MonedaPredeterminadaCobro()

        Dim dsD As New DataSet

        Try
            dsD = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", dsD, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", dsD, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", dsD, "Table.CODMONEDA"))

            codmoneda = TextBox24.Tag
            Me.Moneda = TextBox24.Text

            DecimalMonedaCobro()
            MonedaCotizacionCobro()


        Catch ex As Exception
        Finally
            'mensaje si no hay moneda
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionCobro()

        Dim ds As New DataSet
        Try
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, TextBox5.Text)

            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()

            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Catch ex As Exception
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            'mensaje si no hay cotizacion
            If TxtMoneda30.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    '******************** Validated ********************
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))

        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim
    End Sub
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        If TextBox23.Text.Trim <> "" Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
            If cmdSalirFormaCobro.Enabled Then
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    TxtMoneda30.Focus()
                Else
                    MonedaCotizacionCobro()
                    codmoneda = TextBox24.Tag
                    Me.Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If
            End If

            If Me.Moneda = TextBox6.Text Then
                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                aux = TxtMoneda30.Text
                TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
            End If

            TxtMoneda28.TextoSQL(TxtMoneda28.Text)

        End If

    End Sub
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub
End Class
End Namespace
