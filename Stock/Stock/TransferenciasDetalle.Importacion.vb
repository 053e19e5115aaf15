Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports BD
Imports System.Math


Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits Form

    Private Sub ObtenerProduccion()
        'OBTENER DATOS DE PRODUCCION
        Dim codProduccion As Long

        If Val(TextBox6.Tag) = CODPOLLO And actualizarProduccionProducto = True Then

            'PARA TRANSFERENCIAS DE POLLOS PRODUCTOS (COMPLETOS YA PESADOS)
            If TextBox10.Text.Trim <> "" Then
                codProduccion = Principal.funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            Else
                codProduccion = Principal.funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            End If
            'COSTO
            Dim codmoneda As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, EmpCodigo)
            Dim costo_pollo As Decimal = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODSUCURSAL = " & TextBox1.Tag & " AND CODPRODUCCION", codProduccion, EmpCodigo)

            Dim cotizacion As Decimal
            If TextBox5.Tag <> codmoneda Then
                cotizacion = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, EmpCodigo)
                costo_pollo = costo_pollo * CDec(TxtMoneda1.Text) / cotizacion
            End If

            'cantidad
            Dim cantidad_pollo As Decimal = funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & CODPOLLO & " AND CANTIDAD > 0 AND CODSUCURSAL = " & TextBox1.Tag & If(TextBox10.Text.Trim <> "", " AND CODSUCLOTE = " & TextBox10.Tag, "") & " ---", TextBox1.Tag, EmpCodigo)
            TxtMoneda3.TextoSQL(cantidad_pollo)
            TxtMoneda8.TextoSQL(costo_pollo)

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs, Optional autoIniciar As Boolean = False) Handles LinkLabel1.LinkClicked
        'INICIAR 
        Dim cont As Integer = 0

        For j As Integer = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(j)("CodProducto") = CODPOLLITO Then
                cont += 1
            End If
        Next
        'cont es para validar si en transferencias se introdjo pollitos, asi validar si se excluyen los que no lo son
        If FlatCheckBox1.Text <> "Sin Producción" Then
            TextBox6.Focus()
        Else
            If Label23.Text.Length = 0 Then
                MsgBox("Esta intentando iniciar una producción. Se requiere Lote de destino.")
                TextBox9.Focus()
            Else
                If TextBox9.Text.Trim <> "" Then
                    fechaFin = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAFIN,103)", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                Else
                    fechaFin = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAFIN,103)", "PRODUCCIONPOLLO", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                    Dim hijo As WinPopup.WinPopup = Nothing
                    Mensaje("FALTA LOTE DE DESTINO.", hijo)
                End If
                If fechaFin <> "0" Then
                    If (CDate(Fecha1.Text) <= CDate(fechaFin)) Then
                        'VALIDAR SI YA SE INICIO PROCESO PRODUCTIVO
                        MsgBox("La sucursal destino pertenece a una Producción Finalizada, no se iniciara el proceso de Producción", MsgBoxStyle.Information, "Iniciar Producción")
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        Return
                    End If
                End If

                'IniciarProduccion 
                If cmdGrabar.Enabled Then
                    If autoIniciar Then
                        If FlatCheckBox1.Checked Then
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                        Else
                            For k As Integer = 0 To detTransferencias.Rows.Count - 1
                                If detTransferencias.Rows(k)("CodProducto") = CODPOLLITO Then
                                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                        MsgBox("Existe un proceso de Producción en curso", MsgBoxStyle.Information, "Iniciar Producción")
                                        FlatCheckBox1.Checked = False
                                        FlatCheckBox1.Text = "Sin Producción"
                                        iniciarProduccion = False
                                        actualizarProduccion = False
                                        iniciarProduccionPolloProductos = False
                                        ActualizarEntradaInicialPollito = False
                                        actualizarProduccionBalanceado = False
                                        actualizarProduccionProducto = False
                                        actualizarProduccionDevolucion = False
                                        Exit Sub
                                    Else
                                        FlatCheckBox1.Checked = True
                                        FlatCheckBox1.Text = "Iniciar Producción"
                                        iniciarProduccion = True
                                        actualizarProduccion = False
                                        iniciarProduccionPolloProductos = False
                                        ActualizarEntradaInicialPollito = False
                                        actualizarProduccionBalanceado = False
                                        actualizarProduccionProducto = False
                                        actualizarProduccionDevolucion = False
                                        MsgBox("Esta Transferencia iniciará un proceso de Producción", MsgBoxStyle.Information, "Iniciar Producción")
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    End If
                Else
                    'SI ES SIN PRODUCCION VALIDAR 
                    If FlatCheckBox1.Checked = False Then
                        For t As Integer = 0 To detTransferencias.Rows.Count - 1
                            If detTransferencias.Rows(t)("CodProducto") = CODPOLLITO Then
                                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                    MsgBox("Existe un proceso de Producción en curso", MsgBoxStyle.Information, "Iniciar Producción")
                                    FlatCheckBox1.Checked = False
                                    FlatCheckBox1.Text = "Sin Producción"
                                    iniciarProduccion = False
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionProducto = False
                                    actualizarProduccionDevolucion = False
                                    TextBox6.Focus()
                                    Exit For
                                Else
                                    MsgBox("Esta Transferencia iniciará un proceso de Producción", MsgBoxStyle.Information, "Iniciar Producción")
                                    FlatCheckBox1.Checked = True
                                    FlatCheckBox1.Text = "Iniciar Producción"
                                    iniciarProduccion = True
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionProducto = False
                                    actualizarProduccionDevolucion = False
                                    IniciarProduccionPollos("Producción iniciada")
                                    TextBox6.Focus()
                                    Exit For
                                End If
                            Else
                                If detTransferencias.Rows(t)("CodProducto") <> CODPOLLO Then
                                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                        MsgBox("Existe un proceso de Producción en curso", MsgBoxStyle.Information, "Iniciar Producción")
                                        FlatCheckBox1.Checked = False
                                        FlatCheckBox1.Text = "Sin Producción"
                                        iniciarProduccion = False
                                        actualizarProduccion = False
                                        iniciarProduccionPolloProductos = False
                                        ActualizarEntradaInicialPollito = False
                                        actualizarProduccionBalanceado = False
                                        actualizarProduccionProducto = False
                                        actualizarProduccionDevolucion = False
                                        TextBox6.Focus()
                                        Exit For
                                    Else
                                        MsgBox("Esta Transferencia iniciará un proceso de Producción", MsgBoxStyle.Exclamation, "Iniciar Producción")
                                        FlatCheckBox1.Checked = True
                                        FlatCheckBox1.Text = "Iniciar Producción"
                                        iniciarProduccionPolloProductos = True
                                        iniciarProduccion = False
                                        actualizarProduccion = False
                                        ActualizarEntradaInicialPollito = False
                                        actualizarProduccionBalanceado = False
                                        actualizarProduccionProducto = False
                                        actualizarProduccionDevolucion = False
                                        IniciarProduccionPollosProductos("Producción iniciada")
                                        Exit For
                                    End If
                                End If
                            End If

                        Next
                    End If
                End If

            End If

        End If
    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles FlatCheckBox1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If FlatCheckBox1.Checked = True Then
            Else
                dgDetalle.Enabled = True
            End If

        End If
    End Sub

    Private Sub cmdImportar_Click(sender As Object, e As EventArgs) Handles cmdImportar.Click
        If Label23.Text.Length = 0 Then
            Mensaje("Esta transferencia podría afectar una producción. Se necesita Lote de destino", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        RecorrerDir(DirBascula)
        Dim numTicketBal As String = ""

        Try
            MdBuscador.Buscar_Tabla("TRANSFERENCIABALANCEADO TB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = TB.NUMPRODUCTO)", "CODTICKETBAL", "CAST(NUMTICKETBAL AS INT)", "Buscar Pesajes de Bascula", "TB.NUMPRODUCTO <> '' AND TB.ESTADO = 0 AND YEAR(FECHA) = " & Now.Year & "  AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "NUMBASCULA", "Nro Bascula", "NUMREMISION", "Remisión", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                CodTicketBal = MdBuscador.Campo_clave_tablas
                Label16.Text = "Bascula: " & MdBuscador.Campo2_clave & "   Ticket Nro: " & CInt(MdBuscador.Campo_numero_tablas)


                datosBalanza = SentTransferencias.DsRecorrerBasculaDetalle(CodTicketBal, EmpCodigo)
                mostrarDatosBalanza()
                Label16.Visible = True
                numTicketBal = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
                CargarDetalle2(numTicketBal, MdBuscador.Campo1_clave, MdBuscador.Campo2_clave)
                TextBox6.Focus()
            Else
                TextBox1.Focus()
            End If

        Catch ex As Exception
            CodTicketBal = 0
            Label16.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try

    End Sub
    Sub RecorrerDir(ByVal dirDestino As String)
        Dim dirfile As String = dirDestino
        Dim i As Integer

        Dim ArrFile() As String = {}
        Try
            ArrFile = Directory.GetFiles(dirfile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            Exit Sub
        End Try

        For i = 0 To ArrFile.Length - 1
            Try
                Dim archivo As String = ArrFile(i)
                Try

                    Dim DatoNumBascula As String
                    Dim DatoNumTicketBal As String
                    Dim DatoFecha As String
                    Dim DatoPesoBruto As String
                    Dim DatoPesoEnvase As String
                    Dim DatoPesoNeto As String
                    Dim DatoPesoStandard As String
                    Dim DatoNumRemision As String
                    Dim DatoNumProducto As String
                    Dim DatoNumOrigen As String
                    Dim DatoNumDestino As String
                    'DATOS PRODUCTOS PERMANENTES INICIO

                    Dim Dato1 As String = ""
                    Dim Dato2 As String = ""
                    Dim Dato3 As String = ""
                    Dim Dato4 As String = ""
                    Dim Dato5 As String = ""
                    Dim Dato6 As String = ""
                    Dim Dato7 As String = ""
                    Dim Dato8 As String = ""
                    Dim Dato9 As String = ""
                    Dim Dato10 As String = ""
                    Dim Dato11 As String = ""
                    Dim Dato12 As String = ""
                    Dim Dato13 As String = ""
                    Dim Dato14 As String = ""
                    Dim Dato15 As String = ""
                    Dim Dato16 As String = ""
                    'DATOS PRODUCTOS PERMANENTES FIN

                    Using sFileString As StreamReader = New StreamReader(archivo, System.Text.Encoding.GetEncoding(1252))
                    Dim strOraciones As String = ""
                    Dim strOracion As New ArrayList
                    Dim z As Integer = 0
                    Dim ticketProcesado As String = ""

                    Do
                        'Lee cada renglon
                        strOraciones = sFileString.ReadLine()

                        If Not strOraciones Is Nothing Then

                            'Agrega cada renglon a un arrayList para luego leerlo con z
                            strOracion.Add(strOraciones)
                            Dim reg As String = ""
                            reg = Convert.ToString(strOracion(z))

                            z = z + 1
                            DatoNumBascula = Mid(reg, 1, 2)
                            DatoNumTicketBal = Mid(reg, 3, 10) 'SOLO si ES la primera iteracion valida que no exista, las otras iteraciones de ese ticket siguen ese resultado

                            If z = 1 Then
                                Dim CodTicketBalDet = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "NUMBASCULA = '" & DatoNumBascula.Replace("'", "''") & "' AND ESTADO = 1 AND NUMTICKETBAL ", DatoNumTicketBal, EmpCodigo)
                                If CodTicketBalDet = 0.0 Then
                                    DatoFecha = Mid(reg, 13, 2) + "/" + Mid(reg, 15, 2) + "/" + Mid(reg, 17, 4)
                                    DatoNumProducto = Mid(reg, 21, 10)
                                    DatoNumOrigen = Mid(reg, 31, 10)
                                    DatoPesoBruto = Mid(reg, 41, 10)
                                    DatoPesoEnvase = Mid(reg, 51, 10)
                                    DatoPesoNeto = Mid(reg, 61, 13)
                                    Dato1 = Mid(reg, 74, 8)
                                    Dato2 = Mid(reg, 82, 8)
                                    Dato3 = Mid(reg, 90, 8)
                                    Dato4 = Mid(reg, 98, 8)
                                    Dato5 = Mid(reg, 106, 8)
                                    Dato6 = Mid(reg, 114, 8)
                                    Dato7 = Mid(reg, 122, 8)
                                    Dato8 = Mid(reg, 130, 8)
                                    Dato9 = Mid(reg, 138, 8)
                                    Dato10 = Mid(reg, 146, 8)
                                    Dato11 = Mid(reg, 154, 8)
                                    Dato12 = Mid(reg, 162, 8)
                                    Dato13 = Mid(reg, 170, 8)
                                    Dato14 = Mid(reg, 178, 8)
                                    Dato15 = Mid(reg, 186, 8)
                                    Dato16 = Mid(reg, 194, 8)
                                    DatoPesoStandard = Mid(reg, 202, 50)
                                    DatoNumRemision = Mid(reg, 252, 10)
                                    DatoNumDestino = Mid(reg, 262, 10)

                                    If funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODFAMILIA = (SELECT CODFAMILIA FROM FAMILIA WHERE CODFAMILIA = PRODUCTOS.CODFAMILIA AND NUMFAMILIA = '3') AND CODIGOBARRA", DatoNumProducto.Trim, EmpCodigo) <> "0" Then

                                        SentTransferencias.InsertarBasculaDetalle(DatoNumBascula, DatoNumTicketBal, DatoFecha, DatoPesoBruto, DatoPesoEnvase, DatoPesoNeto,
                                                                                       DatoPesoStandard, DatoNumRemision, DatoNumDestino, DatoNumProducto, DatoNumOrigen, Dato1, Dato2, Dato3,
                                                                                       Dato4, Dato5, Dato6, Dato7, Dato8, Dato9, Dato10, Dato11, Dato12, Dato13, Dato14, Dato15, Dato16,
                                                                                       UsuCodigo, EmpCodigo)
                                    End If
                                Else
                                    ticketProcesado = DatoNumBascula & DatoNumTicketBal
                                End If
                                'VALIDA SI NO EXISTE TICKET POR EMPRESA
                            ElseIf DatoNumBascula & DatoNumTicketBal <> ticketProcesado Then
                                'CARGA LAS DEMAS ITERACIONES
                                DatoFecha = Mid(reg, 13, 2) + "/" + Mid(reg, 15, 2) + "/" + Mid(reg, 17, 4)
                                DatoNumProducto = Mid(reg, 21, 10)
                                DatoNumOrigen = Mid(reg, 31, 10)
                                DatoPesoBruto = Mid(reg, 41, 10)
                                DatoPesoEnvase = Mid(reg, 51, 10)
                                DatoPesoNeto = Mid(reg, 61, 13)
                                Dato1 = Mid(reg, 74, 8)
                                Dato2 = Mid(reg, 82, 8)
                                Dato3 = Mid(reg, 90, 8)
                                Dato4 = Mid(reg, 98, 8)
                                Dato5 = Mid(reg, 106, 8)
                                Dato6 = Mid(reg, 114, 8)
                                Dato7 = Mid(reg, 122, 8)
                                Dato8 = Mid(reg, 130, 8)
                                Dato9 = Mid(reg, 138, 8)
                                Dato10 = Mid(reg, 146, 8)
                                Dato11 = Mid(reg, 154, 8)
                                Dato12 = Mid(reg, 162, 8)
                                Dato13 = Mid(reg, 170, 8)
                                Dato14 = Mid(reg, 178, 8)
                                Dato15 = Mid(reg, 186, 8)
                                Dato16 = Mid(reg, 194, 8)
                                DatoPesoStandard = Mid(reg, 202, 50)
                                DatoNumRemision = Mid(reg, 252, 10)
                                DatoNumDestino = Mid(reg, 262, 10)

                                If funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODFAMILIA = (SELECT CODFAMILIA FROM FAMILIA WHERE CODFAMILIA = PRODUCTOS.CODFAMILIA AND NUMFAMILIA = '3') AND CODIGOBARRA", DatoNumProducto.Trim, EmpCodigo) <> "0" Then
                                    SentTransferencias.InsertarBasculaDetalle(DatoNumBascula, DatoNumTicketBal, DatoFecha, DatoPesoBruto, DatoPesoEnvase, DatoPesoNeto,
                                                                                  DatoPesoStandard, DatoNumRemision, DatoNumDestino, DatoNumProducto, DatoNumOrigen, Dato1, Dato2, Dato3,
                                                                                  Dato4, Dato5, Dato6, Dato7, Dato8, Dato9, Dato10, Dato11, Dato12, Dato13, Dato14, Dato15, Dato16,
                                                                                  UsuCodigo, EmpCodigo)
                                End If
                            End If
                        End If
                    Loop Until strOraciones Is Nothing
                    sFileString.Close()
                    End Using

                    File.Delete(archivo)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
                End Try
            Catch xe As Exception
                MsgBox(xe.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next
    End Sub

End Class

End Namespace
