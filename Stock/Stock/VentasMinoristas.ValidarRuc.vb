' Validates the customer tax number typed into TextBox2 of the retail sales form against a remote
' RUC status service reached through JalreNix.RucConsulta, whose endpoint each routine first reads
' from VENTASCONFIG into Principal.URL. validarruc and validarrucnuevo talk to the user through
' messages and a ClienteRapido dialog, then copy that dialog's TextBox1 back into TextBox2.
' validarRucAntiguo runs from the ConsultaRUC_DoWork handler, shows nothing, and leaves its
' outcome in form fields such as mensajeBw, lbl_estado, estado, foco and CIUsa_chk. Known clients
' are resolved through CLIENTES to a client code and their stored identity rows, and several paths
' fall back to the local LISTARUC table when the remote answer is missing.
Imports Funcion.Funcion
Imports Funcion.ValidarExRuc
Imports SentVentas.Ventas
Imports SentFormula.Formula
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports JalreNix

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "Validaciones"

    ''' <summary>
    ''' Checks the typed number's tax status and, for numbers not yet in CLIENTES, opens
    ''' ClienteRapido pre-filled from the remote service. Nothing it does stops the caller: a
    ''' blocked case only shows a message and moves focus back to TextBox2.
    ''' </summary>
    Private Sub validarruc()
        ' When the trimmed input equals the NUMCLIENTE stored for client code 22, the whole
        ' validation is skipped.
        If TextBox2.Text.Trim = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", 22, Principal.EmpCodigo) Then


        Else


            ' The *Ver variables collect the client's stored identity (IDENTIFICACION, CEDULA,
            ' RUC, NATURALEZA, RUC_SDV), or values derived from the input when the client is new.
            Dim i As Integer = 0
            Dim CIVer As String = ""
            Dim CedulaVer As String = ""
            Dim RucVer As String = ""
            Dim NATVer As String = ""
            Dim RucSDV As String = ""
            dtDatosCliente.Rows.Clear()
            Dim NroRUC1 As String = TextBox2.Text.Trim
            ' LastIndexOf returns -1 when there is no hyphen. Because the later tests use > 0, a
            ' hyphen in the first position is also treated as "no check-digit suffix".
            Dim Numrucdv As Integer = NroRUC1.LastIndexOf("-")
            Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
            ' The returned client code is stored in an Integer, and 0 is taken to mean the number
            ' is not registered in CLIENTES. That value picks the known-client branch or the
            ' new-client branch.
            i = Principal.funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
            If (i <> 0) Then
                dtDatosCliente = sentVentas.DtDatosClientes(i)
                If (dtDatosCliente.Rows.Count > 0) Then
                    Dim x As Integer = 0
                    ' Each row overwrites the same variables, so when several rows come back only
                    ' the last one's values are used.
                    For x = 0 To dtDatosCliente.Rows.Count - 1
                        CedulaVer = dtDatosCliente.Rows(x).Item("CEDULA")
                        RucVer = dtDatosCliente.Rows(x).Item("RUC")
                        NATVer = dtDatosCliente.Rows(x).Item("NATURALEZA")
                        RucSDV = dtDatosCliente.Rows(x).Item("RUC_SDV")
                        CIVer = dtDatosCliente.Rows(x).Item("IDENTIFICACION")
                    Next

                    ' Identification types "16" and "17" skip the remote status check entirely.
                    If (CIVer <> "16" And CIVer <> "17") Then
                        Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
                        RucConsulta = New JalreNix.RucConsulta(Principal.URL)
                        ' The query uses RUC_SDV, the stored RUC field that is kept separately
                        ' from RUC.
                        rucestado = RucConsulta.EstadoRuc(RucSDV, Principal.EmpCodigo)

                        ' An active status needs no action. Any status not tested below is also
                        ' ignored.
                        If (rucestado = "ACTIVO") Then

                        ElseIf (rucestado = "SUSPENSION_TEMPORAL") Then
                            ' A suspended client may still be invoiced if a cédula is stored or
                            ' the client is of nature "1". In that case CIUsa_chk is set so the
                            ' cédula is used as reference.
                            If (CedulaVer <> "") Then
                                mensajeBw = "Se Utilizara el CI como Referencia ya que el CLIENTE se encuentra en ESTADO " & rucestado
                                CIUsa_chk = True
                            Else
                                If (NATVer = "1") Then
                                    mensajeBw = "Se Utilizara el CI como Referencia ya que el CLIENTE se encuentra en ESTADO " & rucestado
                                    CIUsa_chk = True
                                Else
                                    ' Only a message and a focus change: no flag is set here and
                                    ' the routine simply ends, so blocking the sale is left to the
                                    ' caller.
                                    MsgBox("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " & rucestado, MsgBoxStyle.Critical)
                                    Me.TextBox2.Focus()
                                End If
                            End If
                        ElseIf (rucestado = "ERROR" Or rucestado = "ERROR_CONSULTA") Then
                            ' A failed remote query only leaves a message in mensajeBw and does
                            ' not stop anything.
                            mensajeBw = "No se pudo conectar con la SET para la verificacion del estado del CLIENTE "

                        Else

                        End If
                    Else

                    End If


                Else
                End If
            Else

                ' Strips the check-digit suffix. For example "4567890-1" has its hyphen at index
                ' 7, so both NroRUC1 and RucSDV become "4567890".
                If (Numrucdv > 0) Then
                    NroRUC1 = NroRUC1.Substring(0, Numrucdv)
                    RucSDV = NroRUC1.Substring(0, Numrucdv)
                Else
                    NroRUC1 = NroRUC1
                    RucSDV = NroRUC1
                End If
                ' The numeric value decides the nature. "4567890" gives 4567890 <= 80000000, so
                ' NATVer is 1 and the number doubles as cédula. "80012345" exceeds the limit and
                ' gives NATVer 2. NATVer is a String, so these integers are stored as "1" and "2".
                If (Val(NroRUC1) <= 80000000) Then
                    NATVer = 1
                    CedulaVer = NroRUC1

                Else
                    NATVer = 2
                End If

                ' Reuses the endpoint loaded into Principal.URL at the start of the method and
                ' asks for both the status and the registered name of the stripped number.
                RucConsulta = New JalreNix.RucConsulta(Principal.URL)
                rucestado = RucConsulta.EstadoRuc(RucSDV, Principal.EmpCodigo)
                razonsocial = RucConsulta.ConsultarRazonSocial(RucSDV, Principal.EmpCodigo)
                Dim AgregarCliente As New ClienteRapido

                ' For active or temporarily suspended numbers the dialog is pre-filled with the
                ' typed text and the remote name. Only nature-1 clients also get the stripped
                ' number in TextBox4 and, when suspended, the cédula-reference flag.
                If (rucestado = "ACTIVO" Or rucestado = "SUSPENSION_TEMPORAL") Then
                    AgregarCliente.Tag = 5
                    AgregarCliente.TextBox1.Text = Me.TextBox2.Text
                    AgregarCliente.TextBox3.Text = razonsocial
                    If (NATVer = 1) Then
                        AgregarCliente.TextBox4.Text = RucSDV
                        If (rucestado = "SUSPENSION_TEMPORAL") Then
                            mensajeBw = "Se Utilizara el CI como Referencia ya que el CLIENTE se encuentra en ESTADO " & rucestado
                            CIUsa_chk = True
                        End If
                    End If
                    AgregarCliente.ShowDialog()
                    ' Whatever the user leaves in the dialog's TextBox1 replaces the input, so the
                    ' number can change here.
                    Me.TextBox2.Text = AgregarCliente.TextBox1.Text

                ElseIf (rucestado = "CANCELADO_DEFINITIVO" And NATVer = 1) Then
                    AgregarCliente.Tag = 4
                    AgregarCliente.TextBox1.Text = CedulaVer
                    AgregarCliente.TextBox3.Text = razonsocial
                    AgregarCliente.ShowDialog()
                    Me.TextBox2.Text = AgregarCliente.TextBox1.Text

                ElseIf ((rucestado = "ERROR" Or rucestado = "ERROR_CONSULTA") And NATVer = 1) Then
                    ' When the remote query fails, nature-1 numbers are looked up in LISTARUC. A
                    ' result of "" or "0" counts as not found.
                    RucSDV = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", RucSDV, Principal.EmpCodigo)
                    If (RucSDV <> "" And RucSDV <> "0") Then
                        AgregarCliente.Tag = 5
                        ' Rebuilds the full "number-CODIGO" form from LISTARUC. RTRIM drops
                        ' trailing spaces that the concatenation may carry.
                        AgregarCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", RucSDV, Principal.EmpCodigo)
                        Dim DENOM As String
                        DENOM = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", RucSDV, Principal.EmpCodigo)
                        ' Commas are removed from the stored denomination, so "NAME, SURNAME"
                        ' becomes "NAME SURNAME".
                        AgregarCliente.TextBox3.Text = DENOM.Replace(",", "")
                        AgregarCliente.ShowDialog()
                        Me.TextBox2.Text = AgregarCliente.TextBox1.Text
                    Else
                        mensajeBw = "No se pudo conectar con la SET y no se encontro el registro del Cliente en LISTA RUC"
                        AgregarCliente.Tag = 5
                        AgregarCliente.TextBox1.Text = Me.TextBox2.Text
                        ' Unlike the other dialog paths, this one does not copy the dialog's
                        ' TextBox1 back into TextBox2.
                        AgregarCliente.ShowDialog()
                    End If

                ElseIf (NATVer = 2) Then
                    mensajeBw = "No se pudo conectar con la SET para la verificacion del estado del CLIENTE "
                    Me.TextBox2.Focus()
                Else

                End If

            End If

        End If

    End Sub
#End Region


    ''' <summary>
    ''' Background-worker entry point. Clearing mensajeBw first keeps a message from an earlier run
    ''' from being read as this run's outcome. All results are left in form fields, not in e.Result.
    ''' </summary>
    Private Sub ConsultaRUC_DoWork(sender As Object, e As DoWorkEventArgs)
        mensajeBw = ""

        validarRucAntiguo()

    End Sub

    ''' <summary>
    ''' Re-checks a registered client's remote status and writes the outcome into mensajeBw,
    ''' lbl_estado, estado, foco and CIUsa_chk. For some states it also stores the corrected
    ''' identity number through UpdateCIVenta. Unregistered numbers (client code 0) are left
    ''' untouched.
    ''' </summary>
    Private Sub validarRucAntiguo()

        If (Val(TextBox2.Text.Trim) <> 0) Or (TextBox2.Text.Trim) <> "" Then

            Dim i As Integer = 0
            Dim CIVer As String = ""
            Dim CedulaVer As String = ""
            Dim RucVer As String = ""
            Dim NATVer As String = ""
            Dim RucSDV As String = ""
            dtDatosCliente.Rows.Clear()
            Dim NroRUC1 As String = TextBox2.Text.Trim
            Dim Numrucdv As Integer = NroRUC1.LastIndexOf("-")
            Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
            i = Principal.funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
            ' An empty endpoint, or the literal text "NULL", ends the run with "SIN RETORNO"
            ' before any remote call. The CLIENTES lookup above has already run by then.
            If (Principal.URL = "" Or Principal.URL = "NULL") Then
                mensajeBw = "No se puede Realizar la consulta del Estado del Cliente"
                lbl_estado = "SIN RETORNO"
                Exit Sub
            End If

            If (i <> 0) Then
                dtDatosCliente = sentVentas.DtDatosClientes(i)
                If (dtDatosCliente.Rows.Count > 0) Then
                    Dim x As Integer = 0
                    For x = 0 To dtDatosCliente.Rows.Count - 1
                        CedulaVer = dtDatosCliente.Rows(x).Item("CEDULA")
                        RucVer = dtDatosCliente.Rows(x).Item("RUC")
                        NATVer = dtDatosCliente.Rows(x).Item("NATURALEZA")
                        RucSDV = dtDatosCliente.Rows(x).Item("RUC_SDV")
                        CIVer = dtDatosCliente.Rows(x).Item("IDENTIFICACION")
                    Next

                    ' Only identification type 16 skips the remote check here, unlike validarruc,
                    ' which also skips "17".
                    If (Val(CIVer) <> 16) Then


                        RucConsulta = New JalreNix.RucConsulta(Principal.URL)
                        Dim DatosRuc As JalreNix.RucConsulta.DatosRuc
                        ' Chooses the number to query. With a RUC only, or with both a RUC and a
                        ' cédula, RUC_SDV is sent. With a cédula only, the cédula is sent without
                        ' any "-suffix".
                        If (RucVer <> "" And CedulaVer = "") Then
                            DatosRuc = RucConsulta.RetornoClienteDatos(RucSDV, Principal.EmpCodigo)
                        ElseIf (RucVer = "" And CedulaVer <> "") Then
                            Numrucdv = CedulaVer.LastIndexOf("-")
                            If (Numrucdv > 0) Then
                                DatosRuc = RucConsulta.RetornoClienteDatos(CedulaVer.Substring(0, Numrucdv), Principal.EmpCodigo)
                            Else
                                DatosRuc = RucConsulta.RetornoClienteDatos(CedulaVer, Principal.EmpCodigo)
                            End If
                        ElseIf (RucVer <> "" And CedulaVer <> "") Then
                            DatosRuc = RucConsulta.RetornoClienteDatos(RucSDV, Principal.EmpCodigo)
                        End If
                        If (DatosRuc.Conexion = "EXISTE") Then

                            ' Active: the status code goes to lbl_estado and its text to estado. A
                            ' stored cédula is saved back with its check digit appended, e.g.
                            ' "1234567" becomes "1234567-" plus the getDV result, with flag 0.
                            If (DatosRuc.EstadoRuc = "ACT") Then
                                Me.mensajeBw = "ACT"
                                Me.estado = DatosRuc.EstadoRucTxT
                                Me.lbl_estado = DatosRuc.EstadoRuc
                                If (CedulaVer <> "") Then
                                    Dim DV As String = sentFuncion.getDV(CedulaVer)
                                    Dim CEDULADV As String = CedulaVer & "-" & DV
                                    sentVentas.UpdateCIVenta(i, CEDULADV, Principal.EmpCodigo, 0)

                                End If

                            ElseIf (DatosRuc.EstadoRuc <> "ACT") Then
                                ' Inactive nature "1" or "0" clients are treated as "Fisico" and
                                ' may continue: every such case ends with CIUsa_chk True and foco
                                ' False. Other inactive clients are "Juridico" and get foco True.
                                If (NATVer = "1" Or NATVer = "0") Then
                                    mensajeBw = "Fisico"
                                    ' Cancelled states ("CAN"/"CDE") save RUC_SDV, or the bare
                                    ' cédula when it is empty, with flag 1. Suspended ("SUS")
                                    ' saves the cédula plus check digit with flag 0, as in the
                                    ' active case.
                                    If (DatosRuc.EstadoRuc = "CAN" Or DatosRuc.EstadoRuc = "CDE") Then
                                        Me.lbl_estado = DatosRuc.EstadoRuc
                                        Me.estado = DatosRuc.EstadoRucTxT
                                        If (RucSDV <> "") Then
                                            sentVentas.UpdateCIVenta(i, RucSDV, Principal.EmpCodigo, 1)

                                        Else
                                            sentVentas.UpdateCIVenta(i, CedulaVer, Principal.EmpCodigo, 1)
                                        End If
                                    ElseIf (DatosRuc.EstadoRuc = "SUS") Then
                                        Me.lbl_estado = DatosRuc.EstadoRuc
                                        Me.estado = DatosRuc.EstadoRucTxT
                                        If (CedulaVer <> "") Then
                                            Dim DV As String = sentFuncion.getDV(CedulaVer)
                                            Dim CEDULADV As String = CedulaVer & "-" & DV
                                            sentVentas.UpdateCIVenta(i, CEDULADV, Principal.EmpCodigo, 0)

                                        End If

                                    End If
                                    CIUsa_chk = True
                                    foco = False
                                Else
                                    mensajeBw = "Juridico"
                                    foco = True
                                    Me.lbl_estado = DatosRuc.EstadoRuc
                                    Me.estado = DatosRuc.EstadoRucTxT
                                End If
                            Else

                            End If
                        Else

                            ' A connection failure reports "NULL" with "Consulta Finalizada" and
                            ' leaves stored data as it was.
                            If (DatosRuc.Conexion = "No_Existe_Conexion" Or DatosRuc.Conexion = "ERROR") Then
                                Me.mensajeBw = "NULL"
                                Me.lbl_estado = "Consulta Finalizada"
                                foco = False
                                Exit Sub
                            ElseIf (DatosRuc.Conexion = "NO_EXISTE") Then
                                Me.mensajeBw = "NULL"
                                Me.lbl_estado = "NO EXISTE CONTRIBUYENTE"
                                If (RucSDV <> "") Then
                                    sentVentas.UpdateCIVenta(i, RucSDV, Principal.EmpCodigo, 1)
                                ElseIf (CedulaVer <> "") Then
                                    sentVentas.UpdateCIVenta(i, CedulaVer, Principal.EmpCodigo, 1)
                                End If
                                foco = False

                            Else

                            End If
                        End If

                    Else

                    End If


                Else


                End If
            Else

            End If


        Else


        End If

    End Sub
    ''' <summary>
    ''' Interactive variant that queries the remote service directly with the typed number, with no
    ''' CLIENTES lookup. It opens ClienteRapido according to the answer and shows the result in
    ''' Label55. It logs and enables cmdGrabar only when no branch exits early.
    ''' </summary>
    Public Sub validarrucnuevo()


        If Val(TextBox2.Text) <> 0 Or TextBox2.Text.Trim <> "" Then

            Dim NROCI As String = ""
            Dim NroRuc1 As String = TextBox2.Text.Trim
            Dim numrucdv As Integer = NroRuc1.LastIndexOf("-")
            Dim DocRuc As String
            Dim DV As String
            Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
            ' The RucConsulta object is built before the endpoint is checked, but the fallback
            ' branch below never uses it.
            RucConsulta = New JalreNix.RucConsulta(Principal.URL)
            Dim DatosRuc As JalreNix.RucConsulta.DatosRuc
            Dim clientesrapida As New ClienteRapido


            ' Without an endpoint the number is only looked up in LISTARUC. Numbers below 1000
            ' skip even that, and the routine always exits here without logging or enabling
            ' cmdGrabar.
            If (Principal.URL = "" Or Principal.URL = "NULL") Then
                Me.Label55.Text = ""
                If (Val(NroRuc1) >= 1000) Then
                    Dim razonsocial As String
                    If (numrucdv > 0) Then
                        NroRuc1 = TextBox2.Text.Trim.Substring(0, numrucdv)
                    Else
                        NroRuc1 = TextBox2.Text.Trim
                    End If
                    NroRuc1 = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", NroRuc1, Principal.EmpCodigo)
                    ' A LISTARUC result of "0" means not found. Unlike validarruc, an empty result
                    ' is not tested.
                    If (NroRuc1 <> "0") Then
                        clientesrapida.Tag = 5
                        clientesrapida.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", NroRuc1, Principal.EmpCodigo)
                        razonsocial = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", NroRuc1, Principal.EmpCodigo)
                        clientesrapida.TextBox3.Text = razonsocial.Replace(",", "")
                        clientesrapida.ShowDialog()
                        Me.Label55.Text = "SIN_RETORNO"
                        TextBox2.Text = clientesrapida.TextBox1.Text
                    Else
                        Principal.Mensaje("No existen datos del cliente")
                    End If


                End If
                Exit Sub
            Else
                ' Input with a check-digit suffix: only the base number is sent, while the dialog
                ' receives the text exactly as typed.
                If (numrucdv > 0) Then
                    NroRuc1 = NroRuc1.Substring(0, numrucdv)
                    DatosRuc = RucConsulta.RetornoClienteDatos(NroRuc1, Principal.EmpCodigo)
                    If (DatosRuc.Conexion = "EXISTE") Then

                        If (DatosRuc.EstadoRuc = "ACT") Then
                            clientesrapida.Tag = 5
                            clientesrapida.TextBox1.Text = TextBox2.Text
                            clientesrapida.TextBox3.Text = DatosRuc.RazonSocial
                            clientesrapida.ShowDialog()
                            Me.Label55.Text = "ESTADO RUC : " & DatosRuc.EstadoRuc
                            TextBox2.Text = clientesrapida.TextBox1.Text
                        ElseIf (DatosRuc.EstadoRuc = "SUS" Or DatosRuc.EstadoRuc = "CAN") Then
                            ' Suspended or cancelled numbers may continue only when their value is
                            ' between 1000 and 80000000 inclusive. For example "4567890" proceeds
                            ' with CIUsa_chk True, while "80012345" is refused and the routine
                            ' exits before logging.
                            If (Val(NroRuc1) >= 1000 And Val(NroRuc1) <= 80000000) Then
                                clientesrapida.Tag = 5
                                clientesrapida.TextBox1.Text = TextBox2.Text
                                clientesrapida.TextBox3.Text = DatosRuc.RazonSocial
                                clientesrapida.ShowDialog()
                                Me.Label55.Text = "ESTADO RUC : " & DatosRuc.EstadoRuc
                                TextBox2.Text = clientesrapida.TextBox1.Text
                                Principal.Mensaje("El cliente cuenta con un ESTADO : " & DatosRuc.EstadoRucTxT & " La facturacion continuaria", WinPopup1)
                                Me.CIUsa_chk = True
                            Else
                                Principal.Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " & DatosRuc.EstadoRucTxT, WinPopup1)
                                Me.Label55.Text = ""
                                Me.TextBox2.Focus()
                                Exit Sub
                            End If
                        ElseIf (DatosRuc.EstadoRuc = "CDE") Then
                            ' A "CDE" status always stops the routine before logging, and
                            ' cmdGrabar is not enabled.
                            MsgBox("El cliente cuenta un ESTADO : " & DatosRuc.EstadoRucTxT & "Favor comuniquese con la administracion para verificacion")
                            Me.TextBox2.Focus()
                            Me.Label55.Text = ""
                            Exit Sub
                        End If
                    ElseIf (DatosRuc.Conexion = "No_Existe_Conexion" Or DatosRuc.Conexion = "ERROR") Then
                        ' When the service cannot be reached, LISTARUC supplies the full number
                        ' and name. Numbers below 1000 skip this and fall through to logging with
                        ' no dialog.
                        If (Val(NroRuc1) >= 1000) Then
                            DocRuc = NroRuc1
                            DocRuc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            If (DocRuc <> "0") Then
                                clientesrapida.Tag = 5
                                clientesrapida.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                                Dim razonsocial As String
                                razonsocial = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                                clientesrapida.TextBox3.Text = razonsocial.Replace(",", "")
                                clientesrapida.ShowDialog()
                                Me.Label55.Text = ""
                                TextBox2.Text = clientesrapida.TextBox1.Text
                            Else
                                ' Not in LISTARUC either: the dialog opens with Tag 3 and only the
                                ' typed number, for manual entry.
                                clientesrapida.Tag = 3
                                Me.Label55.Text = "No existe en la SET"
                                clientesrapida.TextBox1.Text = TextBox2.Text.Trim
                                clientesrapida.ShowDialog()
                                TextBox2.Text = clientesrapida.TextBox1.Text
                                TextBox2.Focus()
                            End If
                        End If

                    ElseIf (DatosRuc.Conexion = "NO_EXISTE") Then
                        ' For a number the service does not know, LISTARUC is checked without the
                        ' 1000 minimum used in the connection-error branch.
                        DocRuc = NroRuc1
                        DocRuc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                        If (DocRuc <> "0") Then
                            clientesrapida.Tag = 5
                            clientesrapida.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            Dim razonsocial As String
                            razonsocial = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            clientesrapida.TextBox3.Text = razonsocial.Replace(",", "")
                            clientesrapida.ShowDialog()
                            Me.Label55.Text = "NO EXISTE EL CLIENTE EN LA SET"
                            Principal.Mensaje("El cliente ingresado no exiten registro en LA SET")
                            TextBox2.Text = clientesrapida.TextBox1.Text
                            TextBox2.Focus()
                        Else
                            clientesrapida.Tag = 3
                            Me.Label55.Text = "No existe en la SET"
                            clientesrapida.TextBox1.Text = TextBox2.Text.Trim
                            clientesrapida.ShowDialog()
                            TextBox2.Text = clientesrapida.TextBox1.Text
                            TextBox2.Focus()
                        End If
                    Else

                    End If


                Else

                    ' Input without a suffix: the whole text is sent, and the dialog receives it
                    ' with a check digit computed locally by getDV appended.
                    DatosRuc = RucConsulta.RetornoClienteDatos(NroRuc1, Principal.EmpCodigo)

                    If (DatosRuc.Conexion = "EXISTE") Then

                        If (DatosRuc.EstadoRuc = "ACT") Then
                            ' getDV works on TextBox2.Text as typed, untrimmed, while NroRuc1
                            ' holds the trimmed copy sent to the service.
                            DV = sentFuncion.getDV(TextBox2.Text)
                            clientesrapida.Tag = 5
                            clientesrapida.TextBox1.Text = TextBox2.Text & "-" & DV
                            clientesrapida.TextBox3.Text = DatosRuc.RazonSocial
                            clientesrapida.ShowDialog()
                            Me.Label55.Text = "ESTADO RUC : " & DatosRuc.EstadoRuc
                            TextBox2.Text = clientesrapida.TextBox1.Text
                        ElseIf (DatosRuc.EstadoRuc = "SUS" Or DatosRuc.EstadoRuc = "CAN") Then

                            ' Same 1000 to 80000000 rule as the suffixed branch, with the locally
                            ' computed check digit added.
                            If (Val(NroRuc1) >= 1000 And Val(NroRuc1) <= 80000000) Then
                                DV = sentFuncion.getDV(TextBox2.Text)
                                clientesrapida.Tag = 5
                                clientesrapida.TextBox1.Text = TextBox2.Text & "-" & DV
                                clientesrapida.TextBox3.Text = DatosRuc.RazonSocial
                                clientesrapida.ShowDialog()
                                Me.Label55.Text = "ESTADO RUC : " & DatosRuc.EstadoRuc
                                TextBox2.Text = clientesrapida.TextBox1.Text
                                Principal.Mensaje("El cliente cuenta con un ESTADO : " & DatosRuc.EstadoRucTxT & " La facturacion continuaria", WinPopup1)
                                Me.CIUsa_chk = True
                            Else
                                Principal.Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " & DatosRuc.EstadoRucTxT, WinPopup1)
                                Me.Label55.Text = ""
                                Me.TextBox2.Focus()
                                Exit Sub
                            End If
                        ElseIf (DatosRuc.EstadoRuc = "CDE") Then
                            ' As with suffixed input, "CDE" ends the routine before logging.
                            MsgBox("El cliente cuenta un ESTADO : " & DatosRuc.EstadoRucTxT & "Favor comuniquese con la administracion para verificacion")
                            Me.TextBox2.Focus()
                            Me.Label55.Text = ""
                            Exit Sub

                        End If


                    ElseIf (DatosRuc.Conexion = "NO_EXISTE") Then
                        ' Same LISTARUC fallback as the suffixed NO_EXISTE branch, but without the
                        ' final focus on TextBox2 after a match.
                        DocRuc = NroRuc1
                        DocRuc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                        If (DocRuc <> "0") Then
                            clientesrapida.Tag = 5
                            clientesrapida.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            Dim razonsce As String
                            razonsce = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            clientesrapida.TextBox3.Text = razonsce.Replace(",", "")
                            clientesrapida.ShowDialog()
                            Me.Label55.Text = "No Existe en la Set"
                            Principal.Mensaje("El cliente ingresado no exiten registro en LA SET")
                            TextBox2.Text = clientesrapida.TextBox1.Text
                        Else
                            clientesrapida.Tag = 3
                            Me.Label55.Text = "No existe en la SET"
                            clientesrapida.TextBox1.Text = TextBox2.Text.Trim
                            clientesrapida.ShowDialog()
                            TextBox2.Text = clientesrapida.TextBox1.Text
                            TextBox2.Focus()
                        End If

                    ElseIf (DatosRuc.Conexion = "No_Existe_Conexion" Or DatosRuc.Conexion = "ERROR") Then
                        ' Connection failure without a suffix: the same LISTARUC lookup, limited
                        ' to numbers of 1000 or more.
                        If (Val(NroRuc1) >= 1000) Then
                            DocRuc = NroRuc1
                            DocRuc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                            If (DocRuc <> "0") Then
                                clientesrapida.Tag = 5
                                clientesrapida.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                                Dim razonsocial As String
                                razonsocial = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", DocRuc, Principal.EmpCodigo)
                                clientesrapida.TextBox3.Text = razonsocial.Replace(",", "")
                                clientesrapida.ShowDialog()
                                Me.Label55.Text = ""
                                TextBox2.Text = clientesrapida.TextBox1.Text
                                TextBox2.Focus()
                            Else
                                clientesrapida.Tag = 3
                                Me.Label55.Text = "No existe en la SET"
                                clientesrapida.TextBox1.Text = TextBox2.Text.Trim
                                clientesrapida.ShowDialog()
                                TextBox2.Text = clientesrapida.TextBox1.Text
                                TextBox2.Focus()
                            End If
                        End If
                    End If
                End If

            End If
            ' Logs the final TextBox2 text, which may be the dialog's result, together with
            ' "Conexion EstadoRuc", e.g. "EXISTE ACT", under "minorista". Reaching this line is
            ' the only way cmdGrabar gets enabled here.
            sentVentas.Insertarlogruc(TextBox2.Text, DatosRuc.Conexion & " " & DatosRuc.EstadoRuc, "minorista")
            cmdGrabar.Enabled = True
        End If

    End Sub

End Class
End Namespace
