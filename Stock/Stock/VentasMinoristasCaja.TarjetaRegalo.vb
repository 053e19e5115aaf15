Imports JalreNix 'Libreria de FacturacionElectronica
Imports System.Xml 'para manipular archivos XML
Imports SentVentas
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region "funciones"

    Private Sub validarruc17102022()

        If TextBox2.Text.Trim <> sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", 22, EmpCodigo) Then
            Dim rucvalid As String = funcion.Descripcion_Tabla("RUC", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            Dim cedulavalid As String = funcion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            Dim lenguelongruc As Integer
            If cedulavalid <> "" And rucvalid = "" Then
                lenguelongruc = cedulavalid.LastIndexOf("-")
                If lenguelongruc > 0 Then
                    cedulavalid = cedulavalid.Substring(0, lenguelongruc)
                    URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                    RucConsulta = New JalreNix.RucConsulta(URL)
                    rucestado = RucConsulta.EstadoRuc(cedulavalid, EmpCodigo)
                ElseIf lenguelongruc < 0 Then
                    URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                    RucConsulta = New JalreNix.RucConsulta(URL)
                    rucestado = RucConsulta.EstadoRuc(cedulavalid, EmpCodigo)
                End If

                If rucestado = "ACTIVO" And (rucvalid = "0" Or rucvalid = "") Then
                    MsgBox("EL CLIENTE OPERA CON RUC Y ESTA ACTIVO. FAVOR MODIFIQUE EN CLIENTE MAESTRO")
                    TextBox2.Focus()
                    Exit Sub
                ElseIf rucestado = "NO_EXISTE" Then

                End If

            ElseIf rucvalid <> "0" Then
                'valido ruc nuevamente para ver si no sea cedularucria

                lenguelongruc = rucvalid.LastIndexOf("-")
                If lenguelongruc > 0 Then rucvalid = rucvalid.Substring(0, lenguelongruc)

                URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                RucConsulta = New JalreNix.RucConsulta(URL)
                rucestado = RucConsulta.EstadoRuc(rucvalid, EmpCodigo)
                'nueva veriicaion
                If rucestado = "ACTIVO" Then

                ElseIf rucestado <> "ACTIVO" Then
                    rucvalid = funcion.Descripcion_Tabla("RUC", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    Dim rucciserosi As String = funcion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "RUC", rucvalid, EmpCodigo)
                    If rucciserosi = "0" Or rucciserosi = "" Then
                        MsgBox("CLIENTE NO POSEE REGISTRO DE CI")
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "RUC", rucvalid, EmpCodigo)
                    MsgBox("LA FACTURACION CONTINUARIA, SE UTILIZARA EL CI DEL CLIENTE COMO REFERENCIA")
                    CIUsa_chk = True
                End If

                If rucestado = "" Then
                    MsgBox("No existe retorno con la SET para verificar el estado del CLIENTE")
                Else
                End If


            Else
                Dim para As ClienteRapido
                Dim vendaux As String = TextBox2.Text
                If rucvalid = "0" Then
                    para = New ClienteRapido
                    rucvalid = vendaux
                    lenguelongruc = rucvalid.LastIndexOf("-")
                    If lenguelongruc > 0 Then rucvalid = rucvalid.Substring(0, lenguelongruc)


                    URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                    RucConsulta = New JalreNix.RucConsulta(URL)
                    rucrequest = RucConsulta.ConsultarRuc(rucvalid, EmpCodigo)
                    razonsocial = RucConsulta.ConsultarRazonSocial(rucvalid, EmpCodigo)

                    If rucrequest = True Then
                        para.Tag = 5
                        para.TextBox1.Text = Me.TextBox2.Text
                        para.TextBox3.Text = razonsocial
                        para.ShowDialog()
                        Me.TextBox2.Text = para.TextBox1.Text
                    Else
                        Me.TextBox2.Focus()
                    End If

                Else

                End If
            End If
        Else

        End If
    End Sub
#End Region
    Private Sub ExistenciaTarjetadeRegalo(ByVal numtarjetaTDJ As Long, ByVal codigotarjeta As String)
        Dim ModTarjetaTDj As Long
        Dim MontoTarjeta As Decimal 'MontoTarjeta
        Dim CantidadDias As String

        ModTarjetaTDj = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & codSucursalPertenece)
        If ModTarjetaTDj = 0 Then
            ModTarjetaTDj = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & TextBox17.Tag)
        End If

        If ModTarjetaTDj <> 0 Then
            CantidadDias = sentFuncion.ExecuteScalar("SELECT CANTIDADDIAS FROM TARJETAREGALO TR INNER JOIN LOTESTARJETAS LT ON TR.CODLOTETARJETA = LT.CODLOTETARJETA WHERE TR.NUMTARJETA = " & numtarjetaTDJ)
            If sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ) = 0 Then

                MontoTarjeta = 1
                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), EmpCodigo)
                TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), EmpCodigo)
                vueltaregalo = 1 'prenden una bandera para control del "TEXTBOX9.VALIDATED"
                Me.TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = MontoTarjeta
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                If EstadoDetalle = 2 Then
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                Else
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                End If
                TxtMoneda3_Validated(Nothing, Nothing)
                vueltaregalo = 0

                If Val(TxtMoneda4.Text) > 0 Then
                    AgregarTDJ(ModTarjetaTDj, numtarjetaTDJ, TxtMoneda4.Text, CantidadDias)
                    TextBox9.Focus()
                Else
                    limpiarDetalle()
                    ModTarjetaTDj = 0 : numtarjetaTDJ = 0 : CantidadDias = 0
                    Mensaje("El producto no tiene asignado precio para la venta", WinPopup1)
                    TextBox9.Focus()
                End If

            Else
                Mensaje("Esta Tarjeta ya fue vendida, Favor Verificar", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            Mensaje("Esta Tarjeta no se encuentra disponible para el uso en esta sucursal", WinPopup1)
            limpiarDetalle()
            TextBox9.Focus()
        End If

    End Sub
#Region "TDJ-Regalo"

    Private Sub MakeTableTDJ()
        dtTDJRegalo = New DataTable("dtTDJRegalo")

        Dim ColumnLin As New DataColumn("Lin", GetType(Long))
        Dim ColumnCodTarjeta As New DataColumn("CodTarjeta", GetType(Long))
        Dim ColumnNumTarjeta As New DataColumn("NumTarjeta", GetType(Long))
        Dim ColumnMontoTarjeta As New DataColumn("Monto", GetType(String))
        Dim ColumnCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim ColumnCantDiasven As New DataColumn("CantDiaVen", GetType(Long))
        Dim ColumnCodDebito As New DataColumn("CodDebito", GetType(Long))
        Dim ColumnCodTipoDebito As New DataColumn("CodTipoDebito", GetType(Long))
        Dim ColumnNumcuenta As New DataColumn("Numcuenta", GetType(String))
        Dim ColumnNombreBene As New DataColumn("NombreBene", GetType(String))
        Dim ColumnCodTipoCheque As New DataColumn("CodTipoCheque", GetType(Long))
        Dim ColumnCodBanco As New DataColumn("CodBanco", GetType(Long))
        Dim ColumnCodUbicacion As New DataColumn("CodUbicacion", GetType(Long))
        dtTDJRegalo.Columns.Add(ColumnLin)
        dtTDJRegalo.Columns.Add(ColumnCodTarjeta)
        dtTDJRegalo.Columns.Add(ColumnNumTarjeta)
        dtTDJRegalo.Columns.Add(ColumnMontoTarjeta)
        dtTDJRegalo.Columns.Add(ColumnCodProducto)
        dtTDJRegalo.Columns.Add(ColumnCantDiasven)
        dtTDJRegalo.Columns.Add(ColumnCodDebito)
        dtTDJRegalo.Columns.Add(ColumnCodTipoDebito)
        dtTDJRegalo.Columns.Add(ColumnNumcuenta)
        dtTDJRegalo.Columns.Add(ColumnNombreBene)
        dtTDJRegalo.Columns.Add(ColumnCodTipoCheque)
        dtTDJRegalo.Columns.Add(ColumnCodBanco)
        dtTDJRegalo.Columns.Add(ColumnCodUbicacion)

    End Sub

    Private Sub MakeDataSetTDJ(ByVal codtarjeta As Long, ByVal numtarjeta As Long, ByVal montotarjeta As String, ByVal cantdiasven As Integer)
        dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow())
        If EstadoDetalle = 2 Then
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = Linea
        Else
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
        End If

        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = montotarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = TextBox9.Tag
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = cantdiasven
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoDebito") = Principal.CODTIPODEBITO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Numcuenta") = Principal.NUMCUENTA
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NombreBene") = Principal.NOMBREBENE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoCheque") = Principal.CODTIPOCHEQUE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodBanco") = Principal.CODBANCO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodUbicacion") = Principal.CODUBICACION
    End Sub

    Private Sub AgregarTDJ(ByVal codtarjeta As Long, ByVal numtarjeta As Long, ByVal montotarjeta As String, ByVal cantdiasven As Long)
        Dim i As Integer
        For i = 0 To dtTDJRegalo.Rows.Count - 1
            If dtTDJRegalo.Rows.Count > 0 Then
                If dtTDJRegalo.Rows(i)("NumTarjeta") = numtarjeta Then
                    Mensaje("La tarjeta ya existe en la linea del detalle", WinPopup1)
                    codtarjeta = 0 : numtarjeta = 0 : montotarjeta = 0 : cantdiasven = 0
                    limpiarDetalle()
                    Exit Sub
                End If
            End If
        Next
        Call MakeDataSetTDJ(codtarjeta, numtarjeta, montotarjeta, cantdiasven)
        Call agregarDetalle()
        codtarjeta = 0 : numtarjeta = 0 : montotarjeta = 0 : cantdiasven = 0

    End Sub
#End Region

    Private Sub VentasMinoristasCaja_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim supervisor As New AccesoSupervisor
        If cmdGrabar.Enabled Then
            If detVentas.Rows.Count > 0 Then
                Principal.Texto = ""
                Principal.Texto = "Cancelar Venta"
                supervisor.ShowDialog()
                If supervisor.Tag = False Then
                    e.Cancel = True
                End If
            End If
        Else
            VentasMinoristas.Close()
        End If
        supervisor.Dispose()
    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click

    End Sub
    Private Sub RecuperarTarjetaRegalo(ByVal codventa As Long)
        dtDescripcion = sentVentas.DsRecorrerTDJ(codventa)
        Dim x As Integer = 0

        dtTDJRegalo.Rows.Clear()

        If dtDescripcion.Rows.Count > 0 Then
            For x = 0 To dtDescripcion.Rows.Count - 1
                Dim codtarejta, numtarjeta, debito As Long, vuelto As Decimal, diasven, CodProducto As Integer
                codtarejta = Nothing : numtarjeta = Nothing : debito = Nothing : vuelto = Nothing : diasven = Nothing : CodProducto = Nothing
                codtarejta = dtDescripcion.Rows(x)("CODTARJETA") : numtarjeta = dtDescripcion.Rows(x)("NUMTARJETA")
                vuelto = dtDescripcion.Rows(x)("MONTO") : diasven = dtDescripcion.Rows(x)("DIASVEN") : debito = dtDescripcion.Rows(x)("DEBITO")
                CodProducto = dtDescripcion.Rows(x)("CODPRODUCTO")
                dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow())
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = dtDescripcion.Rows(x)("LINEANUMERO")
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarejta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = vuelto
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = diasven
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodDebito") = debito
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = CodProducto

            Next
        End If
    End Sub

End Class
End Namespace
