Option Compare Text
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Validated
        Dim I, J As Integer
        Dim separadores As String
        separadores = "-"
        Dim ruc_cliente, documento As String
        If cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = TextBox2.Text.ToUpper()
                Label19.Text = ""
                If TextBox2.Text = "" Or TextBox2.Text.Trim = "1" Then
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                Else
                    'CARGA EL CODIGO DEL CLIENTE
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                    If TextBox2.Tag = 0 Then
                        'Esto se ejecuta si el cliente no existe el codigo 0 (CERO)
                        CargarCliente(0)
                    Else
                        'aqui llega si existe el cliente
                        If (sentFuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 0) Then
                            Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+'  '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                            '/////// resguardo de iva
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                                Label35.Visible = True
                            Else
                                Label35.Visible = False
                            End If

                            LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                            iniciopromo = sentFuncion.Descripcion_Tabla("INICIOOFERTA", "VENTASCONFIG", "CODEMPRESA", EmpCodigo & "' --", EmpCodigo, True)
                            finpromo = sentFuncion.Descripcion_Tabla("FINOFERTA", "VENTASCONFIG", "CODEMPRESA", EmpCodigo & "' --", EmpCodigo, True)
                            codtipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True)
                            If ((CDate(TextBox5.Text) >= iniciopromo) And (CDate(TextBox5.Text) <= finpromo)) = False Then
                                If codtipocliente <> tipocliente Then
                                    MsgBox("Cliente no asociado a la facturación Distri-Tigre", 16, "ATENCIÓN!")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If


                            chequerechazado = sentFuncion.ChequeRechazado(TextBox2.Text, EmpCodigo)
                            If chequerechazado <> 0 Then
                                'mensaje 
                                mensajecheque()
                                If sino = "NO" Or sino = "" Then
                                    TextBox2.Text = ""
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If
                            chequenodepositado = sentFuncion.ChequeNodepositado(TextBox2.Text, EmpCodigo)
                            If chequenodepositado <> 0 Then
                                'mensaje 
                                mensajechequeND()
                                If sino = "NO" Or sino = "" Then
                                    TextBox2.Text = ""
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If
                            If TextBox2.Text.Trim <> "99999" Then

                                ruc = ""
                                cedula = ""
                                ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                If cedula.Trim <> "" Then
                                    If cedula.Length > 20 Then

                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TextBox2.Focus()
                                        Exit Sub
                                    Else
                                        If (IsNumeric(cedula) = False) Then
                                            MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                            TextBox2.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    I = cedula.Trim.Length
                                    For J = 0 To I - 1

                                        ruc_cliente = ""
                                        ruc_cliente = cedula.Substring(J, 1)

                                        documento = ""
                                        documento = cedula.Substring(J, 1)
                                        If InStr(separadores, ruc_cliente) <> 0 Then
                                            MsgBox("No debe ingresar guión(-)")
                                            TextBox2.Focus()
                                            Exit Sub
                                        End If
                                    Next J
                                End If


                                If (ruc = "" And cedula = "") Or ruc = "0" Or cedula = "0" Then
                                    Mensaje("No puede facturar con este Cliente")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                If ruc <> "" Then
                                    If (ruc.LastIndexOf("-") + 1) > 0 Then
                                        Dim rucSinDV As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                        If (ruc.LastIndexOf("-") + 1) < Len(ruc.Trim) Then
                                            Dim DigitoVerificador As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                            'Calculo del dv
                                            Dim Dv As String = sentFuncion.getDV(rucSinDV)
                                            If Dv <> DigitoVerificador Then
                                                MsgBox("El digito verificador ingresado en el Ruc  es incorrecto No se puede facturar")
                                                TextBox2.Focus()
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        MsgBox("El formato ingresado es incorrecto")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                    'calculo del digito verificador
                                    Dim Letra As String
                                    I = ruc.Trim.Length
                                    For J = 0 To I - 1
                                        Letra = ""
                                        Letra = ruc.Substring(J, 1)
                                    Next J
                                    If InStr(separadores, Letra) <> 0 Then
                                        MsgBox("Debe ingresar el digito verificador ")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If

                                End If
                            End If
                            TextBox7.Text = ""
                            Label29.Text = ""
                            'OBTENER EL CODIGO DEL VENDEDOR
                            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                            Dim estadovendedor As Integer = 0
                            estadovendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            If estadovendedor = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                'Muestra mensaje para avisar que se limpiaran los campos
                                'ya que requiere autorización
                                CargarCliente(1)
                                Exit Sub
                            End If
                            Dim estadoSegmento As Integer = 0
                            estadoSegmento = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True)
                            If estadoSegmento = 0 Then
                                MsgBox("Debe Asignar un Segmento para continuar con la venta")
                                'Muestra mensaje para avisar que se limpiaran los campos
                                'ya que requiere autorización
                                CargarCliente(1)
                                Exit Sub
                            Else
                                sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            End If
                            'PARA LOS CLIENTES CON CREDITO SOLO FACTURAR SI TIENE DIRECC Y TELEfONO
                            If TextBox3.Text = "CRE" Then
                                dirCliente = ""
                                telCliente = ""
                                dirCliente = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                telCliente = sentFuncion.Descripcion_Tabla("TELEFONO", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                If dirCliente = "" Or telCliente = "" Then
                                    If dirCliente = "" And telCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Dirección y Teléfono")
                                    Else
                                        If dirCliente = "" Then MsgBox("Solicite al Cliente los datos de Dirección")
                                        If telCliente = "" Then MsgBox("Solicite al Cliente los datos de Telefono")
                                    End If
                                    'Muestra mensaje para avisar que se limpiaran los campos
                                    'ya que requiere autorización
                                    CargarCliente(1)
                                End If
                            End If


                            TextBox7.Text = sentFuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            If TextBox7.Text = "70" And TextBox3.Text = "CRE" Then

                                Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                                Nuevo()
                                Exit Sub
                            Else

                                If TextBox7.Tag = 0 Then
                                    Mensaje("Codigo no existe...Verifique!!!")
                                    TextBox7.Focus()
                                Else
                                    'OBTIENE EL NUMERO DEL VENDEDOR
                                    TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                                End If
                            End If

                            minimafecha = ""

                            saldocliente()
                            If TextBox13.Text = 1 Then
                                If minimafecha <> "" Then
                                    Dim meses As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                                    If meses > VencimientoFactura Then
                                        'Solo muestra mensaje y no bloquea la facturacion
                                        Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                                    End If
                                End If
                            End If
                        Else
                            Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                            TextBox2.Focus()
                        End If
                    End If
                End If

            Else

            End If
        Else

        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.Validated
        'AQUI TOMA EL TIPO DE DOCUMENTO
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" Then
            If TextBox3.Text <> "CON" And TextBox3.Text <> "CRE" And
                    TextBox3.Text <> "CO01" And TextBox3.Text <> "CR01" And
               TextBox3.Text <> "CO1" And TextBox3.Text <> "BCO" And TextBox3.Text <> "CR1" And
               TextBox3.Text <> "BCON" And TextBox3.Text <> "BCRE" And TextBox3.Text <> "BCR" Then
                Mensaje("Solo puede ingresar los tipos de comprobante CON o CRE !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            If TextBox3.Text = "CON" Or TextBox3.Text = "CO1" Or TextBox3.Text = "BCO" Or TextBox3.Text = "CO01" Or TextBox3.Text = "BCON" Then
                TextBox13.Text = 0
                If TextBox3.Text = "CON" Or TextBox3.Text = "CO01" Or TextBox3.Text = "BCON" Then
                    If TextBox3.Text = "BCON" Then
                        numcompro = "BCON"
                        nombrereport = "impFacturasNvoFormato"
                    Else
                        numcompro = "CON"
                        nombrereport = "impFacturasNvoFormato"
                    End If

                Else
                    If TextBox3.Text = "CO1" Then
                        numcompro = "CO1"
                        nombrereport = "impFacturasNvoFormatoSINIVA"
                    Else
                        numcompro = "BCO"
                        nombrereport = "impFacturasNvoFormatoBoleta"
                    End If

                End If
            End If
            If TextBox3.Text = "CRE" Or TextBox3.Text = "CR1" Or TextBox3.Text = "BCR" Or TextBox3.Text = "CR01" Or TextBox3.Text = "BCRE" Then
                TextBox13.Text = 1
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CR01" Or TextBox3.Text = "BCRE" Then
                    If TextBox3.Text = "BCRE" Then
                        numcompro = "BCON"
                        nombrereport = "impFacturasNvoFormato"
                    Else
                        numcompro = "CON"
                        nombrereport = "impFacturasNvoFormato"
                    End If

                Else
                    If TextBox3.Text = "CR1" Then
                        numcompro = "CO1"
                        nombrereport = "impFacturasNvoFormatoSINIVA"
                    Else
                        numcompro = "BCO"
                        nombrereport = "impFacturasNvoFormatoBoleta"
                    End If

                End If
            End If

            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            'obtener el timbrado factura contra timbrado nc 
            TextBox24.Text = sentVentas.recuperarTimbrado(TextBox17.Tag, codcompro, IpMaquina2, EmpCodigo)
            'NUMEROS DE COMPROBANTE


            nomImpresora = ""
            TextBox4.Text = ""

            Try
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
                    IpMaquinafinal = IpMaquina2
                Else
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                    IpMaquinafinal = IpMaquina
                End If
                Try
                    Do While dr.Read
                        'Si se realiza una venta se crea un incremento de un número para no crear que se realiza la venta anterior
                        numero = (dr("ultimo") + 1)
                        nomImpresora = dr("impresora")
                        nomImpresora2 = dr("impresora2")
                        'PARA ampliar la serie a 7 digitos
                        rango1 = dr("rango1")
                        rango2 = dr("rango2")
                        ultimo_nro = dr("ULTIMO")
                        comparar = dr("compararfecha")

                        If cmdGrabar.Enabled = True Then
                            If 7 = numero.Length Then
                                TextBox4.Text = SucursalTimbrado & PuntoExpedicion & numero
                            Else
                                For j As Int32 = numero.Length + 1 To 7
                                    numero = "0" & numero
                                    TextBox4.Text = SucursalTimbrado & PuntoExpedicion & numero
                                Next
                            End If
                        End If

                    Loop
                Catch

                Finally
                    dr.Close()
                End Try
            Catch

            End Try
            If TextBox4.Text = "" Then
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                Else
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                End If
                TextBox3.Tag = 0

                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            If (numero >= Val(rango1) And numero <= Val(rango2)) = False Then
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                    Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                Else
                    Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                End If
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                numero = ""
                nomImpresora = ""
                TextBox4.Text = ""
                TextBox3.Focus()
            Else
                If comparar = 1 Then
                    If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                        Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                    Else
                        Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")

                    End If
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    numero = ""
                    nomImpresora = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                Else
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        Dim okActivo As Boolean = sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0)
                        If okActivo = False Then
                            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox3.Focus()
                        End If
                        okActivo = sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1)
                        If okActivo = False Then
                            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox3.Focus()
                        End If
                    End If

                End If

            End If

        Else
            Mensaje("No existe tipo de comprobante")
            TextBox3.Focus()
        End If
    End Sub

End Class
End Namespace
