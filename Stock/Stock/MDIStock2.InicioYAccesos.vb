' Main MDI window of the stock program: on load it fills the status links from shared session
' values and, if the user may open the minimum-stock option, warns when any product is at or below
' its minimum and offers to open that screen. Child forms are opened through AbreForm so each form
' name stays single among the MDI children. Menu handlers arrange or close children, open help
' files, let level-1 users change the PC number and timbrado (persisted to the XML file beside the
' assembly), and download and unpack an update archive. UsuNivel, IpMaquina and NroTimbrado are
' shared values these handlers both read and overwrite.
Imports Funcion

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Helper instance used by the load handler to ask whether the current user, company and system
    ''' may enter a menu option.
    ''' </summary>
    Public sentFuncion As New Funcion.Funcion


    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _size = Me.Size

    End Sub

    ''' <summary>
    ''' Opens formulario as an MDI child unless a child with the same name is already open. In that
    ''' case the new instance is disposed and the open one gets focus, so callers may always pass a
    ''' fresh instance.
    ''' </summary>
    Public Sub AbreForm(ByVal formulario As Form)

        Dim numForms As Integer
        Dim i As Integer
        Dim Cformulario As Form

        ' Upper bound of the scan. With no children it is -1, the loop does not run and the form
        ' is shown directly.
        numForms = Me.MdiChildren.Length - 1

        For i = 0 To numForms

            Cformulario = Me.MdiChildren(i)

            ' Example: a ProductoStockMinimo child is open and a new one is passed. The names
            ' match, the new one is disposed before ever being shown and the existing window is
            ' focused.
            If Cformulario.Name Is formulario.Name Then
                formulario.Dispose()
                Cformulario.Focus()

                Exit Sub


            End If

        Next

        ' Parent is set before Show so the form opens inside this window rather than as a
        ' top-level window.
        formulario.MdiParent = Me
        formulario.WindowState = FormWindowState.Normal
        formulario.Show()

        Refresh()


    End Sub

    Private Sub texto()
        MetroLink2.Text = SucDescripcion.Trim
        MetroLink1.Text = "PC " & IpMaquina.Trim
        MetroLink4.Text = EmpDescripcion.Trim
        ' The version shown is the executable's last write time, not an assembly version number.
        MetroLabel1.Text = "Elrivo - Stock - Versión: " & System.IO.File.GetLastWriteTime(System.Windows.Forms.Application.ExecutablePath)

    End Sub

    Private Sub MDIStock2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Turns off the cross-thread check for every form, so controls can be touched from non-UI
        ' threads without an exception.
        Form.CheckForIllegalCrossThreadCalls = False

        texto()


        Dim stockmenor As ProductoStockMinimo
        ModuloCodigo = "Minimo de Stock"

        ' A result of 0 ends the load handler here, so users without this option never get the
        ' low-stock warning.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            Exit Sub
        End If

        Dim condicion As Double
        Try


            ' Returns 1 when at least one product-branch row has CANTIDAD less than or equal to
            ' the product's STOCKMINIMO, otherwise 0. Example: quantity 5 with minimum 5 counts as
            ' low.
            condicion = funcion.ExecuteScalar(" SELECT CASE WHEN EXISTS (Select 1 FROM PRODUCTOSUCURSAL PS JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO  JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL  WHERE PS.CANTIDAD <= P.STOCKMINIMO  ) THEN 1  ELSE 0  END AS RESULTADO ")
            If condicion = 1 Then
                If MsgBox("Hay productos que se encuentran en su minimo de Stock ¿Desea dirigirse a la pantalla de Control de Stock?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atención") = MsgBoxResult.Yes Then

                    stockmenor = New ProductoStockMinimo
                    ' Goes through AbreForm so an already open minimum-stock screen is focused
                    ' instead of duplicated.
                    AbreForm(stockmenor)

                End If

            End If


        Catch ex As Exception
            ' Any failure of the query or the prompt is swallowed. Loading continues and only
            ' segundos is reset.
            segundos = 0

        End Try

    End Sub

    Private Shared Sub MetroLink4_Click(sender As Object, e As EventArgs) Handles MetroLink4.Click
    End Sub

    Private Shared Sub MetroLink1_Click(sender As Object, e As EventArgs) Handles MetroLink1.Click
    End Sub

    Private Sub MetroLinkEnvios_Click(sender As Object, e As EventArgs)
    End Sub

    Private Shared Sub MetroLink2_Click(sender As Object, e As EventArgs) Handles MetroLink2.Click
    End Sub

    Private Shared Sub MetroLabel1_Click(sender As Object, e As EventArgs) Handles MetroLabel1.Click
    End Sub

    Private Sub MetroLinkFacturas_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub MetroLinkPedidos_Click(sender As Object, e As EventArgs)
    End Sub

    Private Shared Sub ArchivosMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivosMenuItem.Click
    End Sub

    Private Sub ProductoMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub GeografíaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeografíaToolStripMenuItem.Click
    End Sub

    Private Shared Sub VentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentaToolStripMenuItem.Click
    End Sub




    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        ' The count is taken once and index 0 is closed each time, because every close removes
        ' that child and shifts the rest down. Example: three children give three passes, each
        ' closing the current first one.
        For i = 0 To Me.MdiChildren.Length - 1
            Me.MdiChildren(0).Close()
        Next
        Me.Refresh()
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ' Cascade, horizontal tile and vertical tile arrangements of the open children are each
        ' bound to their own menu item.
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        Try
            Try
                Dim sentSistema As New Funcion.Sistema
                ' The help file is looked for in the folder returned by AppPath and opened with
                ' the Windows help viewer. A missing file only shows a message.
                Dim FileName As String = sentSistema.AppPath(False) & "\ELRIVO.HLP"
                If File.Exists(FileName) Then
                    Shell("C:\WINDOWS\winhlp32.exe " & FileName & "", AppWinStyle.NormalFocus)
                Else
                    MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
                End If
            Catch ex As Exception
                MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
            End Try
        Finally
        End Try
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        Try
            Try
                Dim sentSistema As New Funcion.Sistema
                ' Same flow as the general help item, but for the stock help file.
                Dim FileName As String = sentSistema.AppPath(False) & "\STOCK.HLP"
                If File.Exists(FileName) Then
                    Shell("C:\WINDOWS\winhlp32.exe " & FileName & "", AppWinStyle.NormalFocus)
                Else
                    MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
                End If
            Catch ex As Exception
                MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
            End Try
        Finally
        End Try
    End Sub

    Private Sub PcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PcToolStripMenuItem.Click
        ' Only level-1 users may change the PC number. Other users get no response.
        If UsuNivel = 1 Then
            Dim entrada As String = InputBox("Ingrese el Número de PC", "Configuración de PC", IpMaquina)
            ' An empty entry, which is also what Cancel returns, leaves the value, the label and
            ' the file untouched.
            If entrada <> "" Then
                IpMaquina = entrada
                MetroLink1.Text = "PC = " + IpMaquina

                'Leer una Seccion del archivo XML
                Dim asm As Reflection.Assembly
                asm = Reflection.Assembly.GetExecutingAssembly

                Dim ruta As String = asm.Location
                Dim RutaDir As String = ruta
                RutaDir = Path.GetDirectoryName(ruta)

                ' The settings file is expected beside the executing assembly. If it is missing,
                ' Load throws and nothing in this handler catches it.
                Dim fic As New FileInfo(RutaDir + "\ElriVo.xml")
                Dim doc As New Xml.XmlDocument
                doc.Load(fic.FullName)
                Dim nodo As Xml.XmlNode
                ' Walks the children of configuration/Usuario and rewrites only the value of add
                ' elements whose key is IpMaquina. With no such element the file is saved
                ' unchanged.
                For Each nodo In doc("configuration")("Usuario")
                    If nodo.Name = "add" Then
                        If nodo.Attributes.GetNamedItem("key").Value = "IpMaquina" Then
                            nodo.Attributes.GetNamedItem("value").Value = IpMaquina
                        End If
                    End If
                Next
                doc.Save(fic.FullName)
            End If
        End If
    End Sub

    Private Sub NúmeroDeTimbradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NúmeroDeTimbradoToolStripMenuItem.Click
        If UsuNivel = 1 Then
            Dim entrada As String = InputBox("Ingrese el Número de Timbrado", "Configuración de Timbrado", NroTimbrado)
            If entrada <> "" Then
                NroTimbrado = entrada
                MetroLink1.Text = ""
                MetroLink1.Text = "PC = " + IpMaquina
                ' The label is rebuilt to show both values. Example: PC 5 and timbrado 123 give
                ' "PC = 5   Nro. Timbrado = 123".
                MetroLink1.Text = MetroLink1.Text.Trim + "   " + "Nro. Timbrado = " + NroTimbrado

                'Leer una Seccion del archivo XML
                Dim asm As Reflection.Assembly
                asm = Reflection.Assembly.GetExecutingAssembly

                Dim ruta As String = asm.Location
                Dim RutaDir As String = ruta
                RutaDir = Path.GetDirectoryName(ruta)

                Dim fic As New FileInfo(RutaDir + "\ElriVo.xml")
                Dim doc As New Xml.XmlDocument
                doc.Load(fic.FullName)
                Dim nodo As Xml.XmlNode
                ' Same XML rewrite as the PC handler, keyed on NroTimbrado.
                For Each nodo In doc("configuration")("Usuario")
                    If nodo.Name = "add" Then
                        If nodo.Attributes.GetNamedItem("key").Value = "NroTimbrado" Then
                            nodo.Attributes.GetNamedItem("value").Value = NroTimbrado
                        End If
                    End If
                Next
                doc.Save(fic.FullName)
            End If
        End If
    End Sub

    Private Sub VerificarActualizacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarActualizacionesToolStripMenuItem.Click
        ' Update checks are restricted to level-1 users.
        If (UsuNivel <> 1) Then Return
        Dim RutaServidor As String = ""
        Dim archivoDestino As String = ""
        Dim webRequest As System.Net.HttpWebRequest
        Try
            Me.Refresh()
            Cursor = Cursors.WaitCursor
            ' The window stays disabled with a wait cursor until the outer Finally restores it on
            ' every normal exit path.
            Me.Enabled = False
            Try
                webRequest = DirectCast(System.Net.WebRequest.Create("http://updates.example/app/"), System.Net.HttpWebRequest)
                webRequest.KeepAlive = False
                ' First request only probes the server. A WebException from GetResponse is
                ' reported as no connection, and Return still passes through both Finally blocks.
                webRequest.GetResponse()
                If (webRequest.HaveResponse = False) Then
                    MsgBox("No se pudo realizar la conección con el Servidor de actualizaciones." & vbNewLine & _
                   "Verfique si está conectado a Internet.", MsgBoxStyle.Information, "Update")
                    Return
                End If
            Catch ex As System.Net.WebException
                MsgBox("No se pudo realizar la conección con el Servidor de actualizaciones." & vbNewLine & _
                   "Verfique si está conectado a Internet.")
                Return
            Finally
                webRequest.Abort()
            End Try

            Try
                RutaServidor = "http://updates.example/app/Stock.rar"
                archivoDestino = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\Stock.rar"
                webRequest = DirectCast(System.Net.WebRequest.Create(RutaServidor), System.Net.HttpWebRequest)
                webRequest.KeepAlive = True
                ' A WebException here, for example when the archive is not found, is reported as
                ' no updates being available.
                webRequest.GetResponse()
                If (webRequest.HaveResponse = True) Then
                    If (MsgBox("Existen actualizaciones disponibles." & vbNewLine & _
                        "¿Desea descargar la actualización?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        MsgBox("El sistema pasará al estado de espera hasta completar la descarga." + _
                               vbNewLine + "Este proceso puede tardar unos minutos.", MsgBoxStyle.Information, "Update")
                        Me.Refresh()
                        Me.WindowState = FormWindowState.Minimized
                        Dim wcDescarga As New System.Net.WebClient()
                        ' The download is synchronous, so the window stays minimized and
                        ' unresponsive until the archive is fully written beside the assembly.
                        wcDescarga.DownloadFile(RutaServidor, archivoDestino)
                        Me.WindowState = FormWindowState.Maximized
                        MsgBox("Descarga completada. Reinicie el sistema", MsgBoxStyle.Information)
                        Dim comando As String
                        Try
                            comando = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & _
                             "\UnRar e -ep -o+ """ + archivoDestino + """ -x*.jpg"
                            ' End stops the program right after launching the hidden extractor, so
                            ' the extractor can replace the program's files while it is not
                            ' running.
                            Shell(comando, AppWinStyle.Hide)
                            End
                        Catch ex As Exception
                            MsgBox("No se pudo descomprimir el archivo", MsgBoxStyle.Information, "Sistema")
                        End Try
                    Else
                        Return
                    End If
                Else
                    MsgBox("No existen actualizaciones disponibles")
                End If
            Catch ex As System.Net.WebException
                MsgBox("No existen actualizaciones disponibles")
            Finally
                webRequest.Abort()
            End Try
        Catch ex As Exception
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub VerificarMódulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarMódulosToolStripMenuItem.Click
        VerificarModulos()
    End Sub

    Private Sub CambiarDeEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarDeEmpresaToolStripMenuItem.Click
        Me.Close()
        ' Closes this window and starts a new instance of the application, so its startup runs
        ' again.
        Application.Restart()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        ' End ends the process at once, without closing the child forms one by one.
        GC.Collect()
        End
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ShowInTaskbar = True
        ' Stops itself after the first tick, so the taskbar entry is turned on once per start of
        ' the timer.
        Timer1.Stop()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Minimizing and then maximizing redraws the window at full size. TopMost is cleared and
        ' the timer stops after this single tick.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
        Me.TopMost = False
        Timer2.Stop()
    End Sub
End Class
End Namespace
