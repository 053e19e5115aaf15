' This form is the main window of the electronic-document module. Its constructors put the
' company, system, user and a notification target into the shared Configuracion values, and every
' menu handler and the automatic pass read from there. Each menu handler builds a screen, sets
' ModuloCodigo, asks the data source whether the user may enter that module, and then either shows
' "Acceso Denegado" or opens the screen through AbreForm. On the server machine, Load can run
' EnvioAUTCOMPROBANTES once and then start a timer that repeats it. Each pass queries every
' pending CDC through the web service and writes the returned status back to the row's own table.
Imports System.Data.SqlClient
Imports System.Reflection.Emit
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports Emailer
Imports EsquemasFacturacionElectronica
Imports FnFE
Imports MetroFramework.Controls
Imports MetroFramework.Forms
Imports Newtonsoft.Json
Imports PdfiumViewer
Imports RestSharp


Public Class formFacturacionElectronica
    ''' <summary>
    ''' EnvioAUTCOMPROBANTES uses this instance only to persist statuses. The query screen opened
    ''' from the menu gets a separate ConsultarCDC of its own.
    ''' </summary>
    Private consultacdcs As New ConsultarCDC()
    ''' <summary>
    ''' Overload for callers that report through a WinPopup. Configuracion is written through its
    ''' type name, so these values are the ones later handlers, the Shown permission handler and the
    ''' timer pass all read.
    ''' </summary>
    Sub New(ByVal _Numsistemas As String, ByVal _Usucodigo As Integer, CodEmpresa As Short, _WinPopup1 As WinPopup.WinPopup)

        ' Llamada necesaria para inicializar el diseñador.
        InitializeComponent()
        Configuracion.EmpCodigo = CodEmpresa
        Configuracion.NumSistemas = _Numsistemas
        Configuracion.UsuCodigo = _Usucodigo
        Configuracion.WinPoPup1 = _WinPopup1
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' Same setup as the WinPopup overload, except that a NotifyIcon is stored as the notification
    ''' target. The WinPopup value is not touched here.
    ''' </summary>
    Sub New(ByVal _Numsistemas As String, ByVal _Usucodigo As Integer, CodEmpresa As Short, notifyIcon As System.Windows.Forms.NotifyIcon)

        ' Llamada necesaria para inicializar el diseñador.
        InitializeComponent()
        Configuracion.EmpCodigo = CodEmpresa
        Configuracion.NumSistemas = _Numsistemas
        Configuracion.UsuCodigo = _Usucodigo
        Configuracion.NotifiyIconElrivo = notifyIcon
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    'metodo para que todos los formularios se queden en una ventana mdi
    Public Sub AbreForm(ByVal formulario As Form)

        Dim i As Integer
        Dim formhijo As Form

        For i = 0 To Me.MdiChildren.Length - 1
            formhijo = Me.MdiChildren(i)
            If formhijo.Name Is formulario.Name Then
                formulario.Dispose()
                formhijo.Focus()

                Exit Sub
            End If
        Next
        formulario.Icon = Me.Icon
        formulario.ShowDialog()
        Refresh()
    End Sub
    ''' <summary>
    ''' The automatic sending is offered only when IsServer is true. A Yes answer awaits one full
    ''' pass before starting the timer, and that pass takes at least 10 seconds because of its two
    ''' 5-second pauses. The first tick therefore arrives 60 seconds after that first pass finishes.
    ''' </summary>
    Private Async Sub FacturacionElectronica_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim resp As String

        If Me.IsServer Then
            resp = MsgBox("Desea iniciar el envio AUT. de Comprobantes FE?", vbYesNo, "Envio AUT")
            If resp = vbYes Then
                Await EnvioAUTCOMPROBANTES()

                ' The interval restarts whenever Tick re-enables the timer, so passes are spaced
                ' 60 s apart from the end of one to the start of the next. For example, a pass
                ' that takes 25 s gives about 85 s between starts.
                T_EnvioAUT.Interval = 60000 '60 segundos
                T_EnvioAUT.Start()
            End If
        Else


            Configuracion.Mensaje("Este equipo no es el servidor. El timer no se iniciará.", Nothing)
        End If


    End Sub


    ''' <summary>
    ''' Compares the machine name to one fixed name, ignoring case. A machine called "server01"
    ''' counts as the server, but "SERVER01-B" does not.
    ''' </summary>
    Private Function IsServer() As Boolean
        Dim serverName As String = "SERVER01"
        Return Environment.MachineName.Equals(serverName, StringComparison.OrdinalIgnoreCase)
    End Function
    Private Sub MascotasToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ConfiguracionDEToolStripMenuItem.Click
        Dim configuracionDE As New frmConfiguracionDE
        Configuracion.ModuloCodigo = "Configuracion Documento Electronico"
        ' Entrar_OpciondeMenu takes user, module, company and system. A result of 0 denies access,
        ' and any other value opens the screen. The same check is repeated in every handler below,
        ' using that handler's own ModuloCodigo.
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(configuracionDE)
        End If

    End Sub
    Private Sub ClientesToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MotivoToolStripMenuItem.Click
        Dim clientes As New Motivo
        Configuracion.ModuloCodigo = "Motivo Facturacion Electronica"
        ' Same access check, here for the "Motivo Facturacion Electronica" module.
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
          Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
          Configuracion.EmpCodigo,
          Configuracion.NumSistemas
         )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' Once the screen is shown (its Load enables every button), the navigation and edit
            ' buttons of the form are given the user's module permissions. False means the user
            ' has no permission for this module.
            AddHandler clientes.Shown, Sub()
            ' A new Configuracion instance is used only as the With target. The values read
            ' through it are the shared ones, including the ModuloCodigo this handler just
            ' assigned.
            With New Configuracion
                Dim res_permisos As Boolean = .dSource.Otorgarpermisos_sin_reporte(
              .ModuloCodigo, .NumSistemas, CLng(.UsuCodigo),
              "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
              clientes.cmdAnterior, clientes.cmdPrimero, clientes.cmdSiguiente, clientes.cmdUltimo,
              clientes.cmdEliminar, clientes.cmdBuscar, clientes.cmdNuevo, clientes.cmdModificar,
              .EmpCodigo
              )

                ' A False result only shows a message. The screen stays open with whatever button
                ' state Otorgarpermisos_sin_reporte left.
                If res_permisos = False Then
                    MSSQL_DataSourceImp.MsgBoxAsync("Usuario no tiene Permiso", vbInformation, "Error")
                End If
            End With
            End Sub

            ' The Shown handler is attached before this call because ShowDialog blocks inside
            ' AbreForm and raises Shown while the screen is being displayed.
            AbreForm(clientes)
        End If

    End Sub
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click

        ' ProcesarLoteDE receives a document object bound to the current company, plus the
        ' matching table description. The batch-processing items below reuse this screen, each
        ' with a different document type.
        Dim procesarLote As New ProcesarLoteDE(New VentaDE(Configuracion.EmpCodigo), VentaDE.getDatosTabla())
        Configuracion.ModuloCodigo = "Empresa"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(procesarLote)
        End If
    End Sub

    Private Sub CirugiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CirugiaToolStripMenuItem.Click

    End Sub

    Private Sub InutilizaciónDeRangoDeComprobantesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Click

        ' Access is checked under the module name "Inutilizacion de Rango de Comprobantes" before
        ' the range screen opens.
        Dim inutilizacionComprobantes As New InutilizacionRangoComprobante()
        Configuracion.ModuloCodigo = "Inutilizacion de Rango de Comprobantes"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(inutilizacionComprobantes)
        End If


    End Sub


    Private Sub CancelacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelacionToolStripMenuItem.Click


    End Sub


    Private Sub ConsultarPorCDCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarPorCDCToolStripMenuItem.Click

        ' This instance belongs to the screen being opened and is separate from the consultacdcs
        ' field that the automatic pass uses.
        Dim Consultacdc As New ConsultarCDC
        Configuracion.ModuloCodigo = "Consultar por CDC"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(Consultacdc)
        End If
    End Sub
    Private Sub ReceptorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReceptorToolStripMenuItem.Click

        ' The receiver-events screen is opened under the "Eventos Receptor" module name.
        Dim eventos As New EventosDE()
        Configuracion.ModuloCodigo = "Eventos Receptor"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(eventos)
        End If

    End Sub


    Private Sub ProcesarNotaDeCreditoPorLoteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProcesarNotaDeCreditoPorLoteToolStripMenuItem.Click


        ' Credit notes are handled through DevolucionDE and its table description.
        Dim procesarLote As New ProcesarLoteDE(New DevolucionDE(Configuracion.EmpCodigo), DevolucionDE.getDatosTabla())
        Configuracion.ModuloCodigo = "Procesar Nota de Credito Por Lote"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(procesarLote)
        End If
    End Sub
    Private Sub ProcesarNotaDeCreditoPorLoteToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ProcesarNotaDeCreditoPorLoteToolStripMenuItem2.Click


        ' Remissions are built here with False for both the object and its table description. The
        ' cancellation menu uses the True variant, and the automatic pass includes both variants.
        Dim procesarLote As New ProcesarLoteDE(New NotaRemisionDE(Configuracion.EmpCodigo, False), NotaRemisionDE.getDatosTabla(False))
        Configuracion.ModuloCodigo = "Empresa"
        Configuracion.ModuloCodigo = "Procesar Remisiones Por Lote"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(procesarLote)
        End If
    End Sub

    Private Sub ProcesarNotaDeCreditoPorLoteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProcesarNotaDeCreditoPorLoteToolStripMenuItem1.Click


        ' Debit notes go through the same batch screen, using NotaDebitoDE.
        Dim procesarLote As New ProcesarLoteDE(New NotaDebitoDE(Configuracion.EmpCodigo), NotaDebitoDE.getDatosTabla())
        Configuracion.ModuloCodigo = "Empresa"
        Configuracion.ModuloCodigo = "Procesar Nota de Debito Por Lote"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(procesarLote)
        End If
    End Sub

    Private Sub ProcesarNotaDeCreditoPorLoteToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ProcesarNotaDeCreditoPorLoteToolStripMenuItem3.Click


        ' Self-invoices go through the same batch screen, using AutoFacturaDE.
        Dim procesarLote As New ProcesarLoteDE(New AutoFacturaDE(Configuracion.EmpCodigo), AutoFacturaDE.getDatosTabla())
        Configuracion.ModuloCodigo = "Empresa"
        Configuracion.ModuloCodigo = "Procesar Autofactura Por Lote"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo,
           Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(procesarLote)
        End If
    End Sub

    Private Sub FacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturaToolStripMenuItem.Click

        ' ConsultarLote takes the table description first and the document object second, which is
        ' the reverse of ProcesarLoteDE's argument order.
        Dim consultarLote As New ConsultarLote(VentaDE.getDatosTabla(), New VentaDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Consultar Comprobantes Pendientes de Respuesta Factura"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
              Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
              Configuracion.EmpCodigo,
              Configuracion.NumSistemas
             )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(consultarLote)
        End If

    End Sub
    Private Sub NotaDeCreditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeCreditoToolStripMenuItem.Click

        Dim consultarLote As New ConsultarLote(DevolucionDE.getDatosTabla(), New DevolucionDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Consultar Comprobantes Pendientes de Respuesta Nota de Credito"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
              Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
              Configuracion.EmpCodigo,
              Configuracion.NumSistemas
             )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(consultarLote)
        End If

    End Sub
    Private Sub NotaDeRemisionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeRemisionToolStripMenuItem.Click

        ' The pending-response query for remissions uses the False remission variant, the same one
        ' as batch processing.
        Dim consultarLote As New ConsultarLote(NotaRemisionDE.getDatosTabla(False), New NotaRemisionDE(Configuracion.EmpCodigo, False))
        Configuracion.ModuloCodigo = "Consultar Comprobantes Pendientes de Respuesta Nota de Remision"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
              Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
              Configuracion.EmpCodigo,
              Configuracion.NumSistemas
             )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(consultarLote)
        End If

    End Sub
    Private Sub NotaDeDebitoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeDebitoToolStripMenuItem.Click

        Dim consultarLote As New ConsultarLote(NotaDebitoDE.getDatosTabla(), New NotaDebitoDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Consultar Comprobantes Pendientes de Respuesta Nota de Debito"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
              Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
              Configuracion.EmpCodigo,
              Configuracion.NumSistemas
             )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(consultarLote)
        End If
    End Sub
    Private Sub AutoFacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoFacturaToolStripMenuItem.Click

        Dim consultarLote As New ConsultarLote(AutoFacturaDE.getDatosTabla(), New AutoFacturaDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Consultar Comprobantes Pendientes de Respuesta AutoFactura"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
              Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
              Configuracion.EmpCodigo,
              Configuracion.NumSistemas
             )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(consultarLote)
        End If
    End Sub
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MenuCancelacionFactura.Click


        ' Cancelacion takes its arguments in the same order as ConsultarLote: table description,
        ' then document object.
        Dim cancelacion As New Cancelacion(VentaDE.getDatosTabla(), New VentaDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Cancelacion Documento Electronico Factura"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo, Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(cancelacion)
        End If

    End Sub
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MenuCancelacionNotaDeCredito.Click


        Dim cancelacion As New Cancelacion(DevolucionDE.getDatosTabla(), New DevolucionDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Cancelacion Documento Electronico Nota de Credito"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo, Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(cancelacion)
        End If

    End Sub
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles MenuCancelacionNotaDeRemision.Click


        ' Unlike the batch and query screens, the remission cancellation screen uses the True
        ' variant.
        Dim cancelacion As New Cancelacion(NotaRemisionDE.getDatosTabla(True), New NotaRemisionDE(Configuracion.EmpCodigo, True))
        Configuracion.ModuloCodigo = "Cancelacion Documento Electronico Nota de Remision"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo, Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(cancelacion)
        End If

    End Sub
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles MenuCancelacionNotaDeDebito.Click


        Dim cancelacion As New Cancelacion(NotaDebitoDE.getDatosTabla(), New NotaDebitoDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Cancelacion Documento Electronico Nota de Debito"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo, Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(cancelacion)
        End If

    End Sub
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles MenuCancelacionAutoFactura.Click

        Dim cancelacion As New Cancelacion(AutoFacturaDE.getDatosTabla(), New AutoFacturaDE(Configuracion.EmpCodigo))
        Configuracion.ModuloCodigo = "Cancelacion Documento Electronico AutoFactura"
        Dim yo_Entro_al_Sistema As Long = Configuracion.dSource.Entrar_OpciondeMenu(
           Configuracion.UsuCodigo, Configuracion.ModuloCodigo,
           Configuracion.EmpCodigo, Configuracion.NumSistemas
          )
        If yo_Entro_al_Sistema = 0 Then
            MSSQL_DataSourceImp.MsgBoxAsync("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(cancelacion)
        End If

    End Sub

    Private Sub ConsultarRUCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarRUCToolStripMenuItem.Click


    End Sub
    ''' <summary>
    ''' Replaced on every automatic pass with the pending rows that CargarDatosAUT returned. Between
    ''' passes it holds the previous pass's list.
    ''' </summary>
    Public dtComprobantes As New DataTable("ComprobantesElectronicos")

    ''' <summary>
    ''' The timer is disabled first so that the next tick cannot start a second pass while this
    ''' async handler is suspended at an Await. Finally re-enables it after both success and error,
    ''' so one failed pass only logs a message and the next pass still runs.
    ''' </summary>
    Private Async Sub T_EnvioAUT_Tick(sender As Object, e As EventArgs) Handles T_EnvioAUT.Tick

        T_EnvioAUT.Enabled = False

        Configuracion.Mensaje("Iniciando Timer de envio Automático", Nothing)

        Try

            Await EnvioAUTCOMPROBANTES()

            Configuracion.Mensaje("Finalizando Timer de envio Automático", Nothing)
        Catch ex As Exception
            ' Only exceptions that escape EnvioAUTCOMPROBANTES reach this point, such as errors
            ' while loading the pending list. Errors inside its per-row loop are caught within
            ' that function.
            Configuracion.Mensaje("Error: " & ex.Message, Nothing)
            Configuracion.Mensaje("Cancelando el Timer de envio Automático", Nothing)
        Finally
            T_EnvioAUT.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Runs one full pass: build the table list, load pending rows, query each CDC in turn, and
    ''' write back the statuses. Exceptions raised before the per-row Try propagate to the caller,
    ''' which is Tick's Catch or the Load handler.
    ''' </summary>
    Public Async Function EnvioAUTCOMPROBANTES() As Task

        ' The fixed 5-second pauses before and after the work make a pass take at least 10 s, even
        ' when no rows are pending.
        Await Task.Delay(5000)

        Dim actualizados As Integer = 0
        Dim noActualizados As Integer = 0
        Dim actualizar As Boolean = True

        ' Six table descriptions are loaded: credit notes, sales, both remission variants, debit
        ' notes and self-invoices. Together they let one query cover every document type the menus
        ' handle.
        Dim listaTablas As New List(Of DatosTabla)
        listaTablas.Add(DevolucionDE.getDatosTabla())
        listaTablas.Add(VentaDE.getDatosTabla())
        listaTablas.Add(NotaRemisionDE.getDatosTabla(True))
        listaTablas.Add(NotaRemisionDE.getDatosTabla(False))
        listaTablas.Add(NotaDebitoDE.getDatosTabla())
        listaTablas.Add(AutoFacturaDE.getDatosTabla())
        ' The list is rebuilt and stored in the field on every pass, so the field always holds the
        ' list from the latest pass.
        datos_tabla_list = listaTablas

        Dim pendientes As New PendientesFE()
        For Each datosTabla As DatosTabla In datos_tabla_list
            pendientes.AgregarTabla(datosTabla)
        Next

        ' Each returned row carries its own NOMBRETABLA and CAMPODE along with CODIGO and CDC.
        ' That lets a single loop write the status back to whichever table the row came from.
        dtComprobantes = pendientes.CargarDatosAUT(Nothing, Nothing)
        Dim dt As DataTable = dtComprobantes

        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows whose CDC equals 0 are skipped without a web query and are not counted.
                If Not dt.Rows(i)("CDC") = 0 Then
                    Dim cdc As String = CStr(dt.Rows(i)("CDC"))
                    ' A new Ws is created for each row and each query is awaited in turn, so only
                    ' one request is in flight at a time.
                    Dim respuesta As EsquemasVarios.ConsultaCDC = Await New Ws().ConsultaCDCAUTOMATICO(cdc)

                    ' A row whose query returns Nothing is skipped silently and is counted neither
                    ' as updated nor as not updated.
                    If respuesta IsNot Nothing Then
                        Dim protocolo As String = ""
                        Dim estadoSet As String = ""
                        Dim mensajeSet As String = ""
                        protocolo = respuesta.protocoloAutorizacion
                        Dim estado As String = respuesta.estadoFactura
                        mensajeSet = respuesta.mensaje

                        ' These four states leave the row's stored status untouched for this pass.
                        ' Continue For also jumps past the reset of actualizar at the end of the
                        ' loop body.
                        If estado = "GUARDADO" OrElse estado = "ENCOLADO_LOCAL" OrElse estado = "ERROR" OrElse estado = "VERIFICADO_CON_OBS" Then
                            Continue For
                        End If

                        ' An empty state from the service means there is nothing to write, so that
                        ' row only gets the message further down.
                        If String.IsNullOrEmpty(estado) Then
                            actualizar = False
                        Else
                            actualizar = True
                        End If

                        ' The service state "VERIFICADO" is stored as "Aprobado". Any other
                        ' non-empty state is stored exactly as received.
                        If estado = "VERIFICADO" Then
                            estadoSet = "Aprobado"
                        Else
                            estadoSet = estado
                        End If

                        ' In VB, comparing a string with Nothing is also true for "", so both a
                        ' missing message and an empty message become the literal text "NULL"
                        ' before the update. The protocol is handled the same way.
                        If mensajeSet = Nothing Then
                            mensajeSet = "NULL"
                        End If

                        If protocolo = Nothing Then
                            protocolo = "NULL"
                        End If

                        If actualizar Then
                            ' ActualizaEstadoSet receives the row's code, the mapped status, the
                            ' table name, the message, the field name and the protocol. Its
                            ' Boolean result decides which counter goes up.
                            Dim resultado As Boolean = consultacdcs.ActualizaEstadoSet(CStr(dt.Rows(i)("CODIGO")), estadoSet, CStr(dt.Rows(i)("NOMBRETABLA")), mensajeSet, CStr(dt.Rows(i)("CAMPODE")), protocolo)
                            If resultado Then
                                actualizados += 1
                            Else
                                noActualizados += 1
                            End If
                        Else
                            ' The skipped row is reported without stopping the pass.
                            Configuracion.Mensaje("No se actualizó el comprobante: " & cdc, Nothing)
                        End If
                    End If
                End If
                ' Restores the flag before the next row, although each row that reaches the update
                ' sets it again from the state anyway.
                actualizar = True
            Next

            ' The summary reports only the updated count. A row that throws ends the loop, so the
            ' summary is then skipped.
            Configuracion.Mensaje("Comprobantes actualizados:" & actualizados, Nothing)
            actualizados = 0
        Catch ex As Exception
            ' Any exception in the per-row loop stops the remaining rows and shows a blocking
            ' message box instead of propagating. The caller's Catch and its messages are
            ' therefore not reached from here.
            MsgBox("Error:" & vbCrLf & ex.Message & vbCrLf & "(ConsultaCDCAUTOMATICO)")
        End Try

        ' The closing pause still runs after a caught loop error, because it sits outside the Try.
        Await Task.Delay(5000)

    End Function
    ''' <summary>
    ''' Written by EnvioAUTCOMPROBANTES on each pass and read right after within the same pass.
    ''' </summary>
    Private datos_tabla_list As List(Of DatosTabla)
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub


    ''' <summary>
    ''' The confirmation appears on every close, even on machines where the timer was never started.
    ''' Answering Yes stops the timer, so no further pass begins after the window closes.
    ''' </summary>
    Private Sub formFacturacionElectronica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mostrar un MessageBox con las opciones Sí y No
        Dim result As DialogResult = MessageBox.Show("¿Está seguro de que desea cerrar el formulario? El temporizador de envio Automático dejará de funcionar.", "Confirmación de cierre", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        ' Verificar la selección del usuario
        If result = DialogResult.No Then
            ' Cancelar el cierre del formulario
            e.Cancel = True
        Else
            ' Detener el Timer al cerrar el formulario
            T_EnvioAUT.Stop()
        End If
    End Sub


End Class
