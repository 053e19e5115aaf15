Imports Funcion
Imports SentVentas
Imports SentInformes

Namespace Stock
    Partial Public Class Ventas
        Inherits System.Windows.Forms.Form

#Region "DECLARACIONES"
#End Region

#Region "TEXTOS"

#End Region

#Region "GROUPBOX"
#End Region

#Region "CAMPO DESCUENTOS"
#End Region

#Region "FECHAS"
#End Region

#Region "DESCUENTO"
#End Region

#Region "COTIZACION DE MONEDA"
#End Region

#Region "CANTIDAD"

#End Region


#Region "COMPROBANTE"

        Private Sub ImprimirComprobante(ByVal codcomprobante As Integer)
            Dim ticket As Boolean = Principal.funcion.ExecuteScalar("SELECT CASE WHEN (SELECT COUNT(*) FROM VENTASCONFIG WHERE RANGOTICKET = " & CStr(codcomprobante) & ") > 0 THEN 1 ELSE 0 END AS ESTICKET")

            Dim valor As String = "1"

            If ticket = True Or valor = "1" Then

                nomImpresora = Principal.funcion.ExecuteScalar("SELECT RTRIM(LTRIM(IMPRESORA)) AS IMPRESORA FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND [IP] = '" & IpMaquina & "' AND CODCOMPROBANTE = " & CStr(codcomprobante))

                Dim desCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, Principal.EmpCodigo)
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo) 'Luego de insertar la Ultima Factura se traer el codigo

                Dim puertolocal As String = puertoTicket
                Dim timbradoDetpc As String = Principal.funcion.ExecuteScalar("SELECT NROTIMBRADO FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODCOMPROBANTE = " & TextBox3.Tag)
                Dim validez As String = Principal.funcion.ExecuteScalar("SELECT VALIDEZ FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODCOMPROBANTE = " & TextBox3.Tag)

                Principal.informe.ImprimirTicket_NUEVO(nomImpresora, TextBox1.Text, SucCodigo, desCobrador, canDecimales, EmpCodigo, vuelto, "", puertolocal, NroTimbrado, "", timbradoDetpc, validez, "")
            Else
                'unMantis#0000019
                Dim imprimir As New frmMensaje
                imprimir.lblMensaje.Text = "Desea imprimir este Comprobante"
                imprimir.ShowDialog()

                If imprimir.DialogResult = Windows.Forms.DialogResult.Yes Then
                    sino = ""
                    If nomImpresora = "" Then

                        Try 'otra impresora
                            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                            Try
                                While dr.Read
                                    nomImpresora = dr("impresora")
                                End While
                            Catch ex As Exception
                            Finally
                                dr.Close()
                            End Try
                        Catch
                        End Try
                    End If

                    If nomImpresora = "" Then
                        Mensaje("No ha seleccionado una impresora")
                    Else
                        Impfactura(nomImpresora)
                    End If

                End If
                imprimir.Dispose()

            End If
        End Sub

        Public Sub Impfactura(nomImpresora As String)

            Dim aux As String
            Dim mPath As String
            Dim Sistema As New Funcion.Sistema
            Dim informe As New SentInformes.Informes

            aux = Sistema.AppPath(False)
            Try
                Dim carpeta As String = aux.Substring(aux.Length - 3, 3)
                If carpeta = "bin" Then
                    aux = aux.Substring(0, aux.Length - 4)

                End If
            Finally

            End Try


            mPath = aux
            mPath = mPath + "\" + nombrereport + ".rpt"


            Dim rp As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            rp.Load(mPath)

            aux = aux + "\DsInforme.xsd"


            If Me.Tag = 1 Then 'si esta guardar
                rp.SetDataSource(informe.impFacturaNuevoFormato(aux, EmpCodigo, Principal.EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
            Else
                rp.SetDataSource(informe.impFacturaNuevoFormatoContinuo(aux, EmpCodigo, Principal.EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))

            End If

            rp.PrintOptions.PrinterName = nomImpresora
            rp.PrintToPrinter(1, False, 0, 0)
            rp.Close()
            rp.Dispose()



        End Sub
#End Region

#Region "BUSQUEDA"

#End Region

#Region "BUSCAR"

#End Region

#Region "TRAER PRODUCTOS"
        Private Sub BuscarProductos()
            Dim vcantidad As String = TxtMoneda1.Text

            vcantidad = vcantidad.Replace(".", "")
            vcantidad = vcantidad.Replace(",", ".")

            If vcantidad = "0" Then
                vcantidad = "1"
            End If

            Dim vIva As String
            If CALCIVA = 0 Then
                vIva = TxtMoneda19.Text
            Else
                vIva = CDec(TxtMoneda22.Text)
            End If


            vIva = vIva.Replace(".", "")
            vIva = vIva.Replace(",", ".")

            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If


        End Sub

        Private Sub BuscarProductosUltimo()
            Dim vcantidad As String = TxtMoneda1.Text

            vcantidad = vcantidad.Replace(".", "")
            vcantidad = vcantidad.Replace(",", ".")

            If vcantidad = "0" Then
                vcantidad = "1"
            End If

            Dim vIva As String
            If CALCIVA = 0 Then
                vIva = TxtMoneda19.Text
            Else
                vIva = CDec(TxtMoneda22.Text)
            End If


            vIva = vIva.Replace(".", "")
            vIva = vIva.Replace(",", ".")

            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & vcantidad & ") + (MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & vcantidad & " * " & vIva & " /100)," & canDecimales & "),18," & canDecimales & ")) ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & vIva & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If
        End Sub

#End Region

#Region "BUSCAR XNUMERO"
#End Region

#Region "Buscar tablas"

#End Region


    End Class
End Namespace
