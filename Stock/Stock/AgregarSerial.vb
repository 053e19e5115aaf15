' Windows form that shows every row of the SERIAL table in a grid and sends a new serial record to
' a remote API. Load fills the grid once and creates the HttpClient and cancellation token that
' each later insert reuses. The add button gathers the serial, IP, company code and the two check
' boxes into a request and posts it asynchronously, reporting the outcome in a message box. Up and
' Down keys move focus around the three text boxes, and focus events tint the focused control.
Imports System.Net.Http
Imports SerialApi250
Imports System.Threading

Namespace Stock
Partial Public Class AgregarSerial

    ''' <summary>
    ''' Rebuilt on every insert around the form's single httpclient, so the client is shared across
    ''' requests.
    ''' </summary>
    Dim api As SerialApi250.SerialApi250
    Dim modelo As SerialApi250.AddSerialRequest

    Dim httpclient As HttpClient
    ''' <summary>
    ''' Built with New and no source, so it is never cancelled and requests run until they finish or
    ''' fail.
    ''' </summary>
    Dim token As CancellationToken
    ''' <summary>
    ''' Every GotFocus handler sets this light green, and the LostFocus handlers restore a system
    ''' color.
    ''' </summary>
    Private colorFocus As Color = Color.FromArgb(192, 255, 192)
    Private Sub AgregarSerial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dsSeriales As DataSet = cargarDataGrid()
        ' cargarDataGrid returns an empty DataSet when the query fails, so this check leaves the
        ' grid unbound instead of failing on Tables(0).
        If dsSeriales.Tables.Count > 0 Then dgseriales.DataSource = dsSeriales.Tables(0)
        btnnuevo.Focus()
        ' insertarSerialAsync passes this client to the API, so Load has to run before any insert.
        httpclient = New HttpClient()
        token = New CancellationToken()
        ' Each insert replaces this with a new request object and fills all five fields before
        ' sending.
        modelo = New AddSerialRequest()
    End Sub

    Private Sub btnnuevo_Click(sender As Object, e As EventArgs) Handles btnnuevo.Click
        limpiarTodo()
    End Sub

    ''' <summary>
    ''' Clears every input and the company label, then puts focus on the serial box so entry starts
    ''' there.
    ''' </summary>
    Public Sub limpiarTodo()

        txtempresa.Text = ""
        txtempresa.Tag = 0
        txtnumeroip.Text = ""
        txtnumeroserial.Text = ""
        chbactivado.Checked = False
        chbbloqueado.Checked = False
        lblempresa.Text = ""

        txtnumeroserial.Focus()

    End Sub

    ''' <summary>
    ''' Loads all SERIAL rows through the connection from BD.ABD with a 600-second timeout. The
    ''' Using blocks dispose the adapter, command and connection even when Fill throws. Any
    ''' exception is swallowed and the DataSet is returned as far as it was filled, often with no
    ''' tables.
    ''' </summary>
    Public Function cargarDataGrid() As DataSet
        Dim dt_result As DataSet = New DataSet
        Try
            Dim abd As New BD.ABD
            Dim query As String = "SELECT * FROM SERIAL"
            Using conexion As SqlClient.SqlConnection = abd.Abrir
                Using comando As New SqlClient.SqlCommand(query, conexion)
                    comando.CommandTimeout = 600
                    Using da As New SqlClient.SqlDataAdapter(comando)
                        da.Fill(dt_result)
                    End Using
                End Using
            End Using
            Return dt_result
        Catch ex As Exception
            Return dt_result
        End Try

    End Function

    ''' <summary>
    ''' Down cycles serial → empresa → IP → serial, and Up runs the reverse, except that Up from the
    ''' serial box goes to the add button.
    ''' </summary>
    Private Sub txtempresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtempresa.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtnumeroserial.Focus()
            Case Keys.Down
                txtnumeroip.Focus()
        End Select
    End Sub

    Private Sub txtnumeroserial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtnumeroserial.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btnagregarserial.Focus()
            Case Keys.Down
                txtempresa.Focus()
        End Select
    End Sub

    Private Sub txtnumeroip_KeyDown(sender As Object, e As KeyEventArgs) Handles txtnumeroip.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtempresa.Focus()
            Case Keys.Down
                txtnumeroserial.Focus()
        End Select
    End Sub

    Private Sub chbactivado_KeyDown(sender As Object, e As KeyEventArgs) Handles chbactivado.KeyDown

    End Sub

    Private Sub chbbloqueado_KeyDown(sender As Object, e As KeyEventArgs) Handles chbbloqueado.KeyDown

    End Sub

    Private Sub btnagregarserial_KeyDown(sender As Object, e As KeyEventArgs) Handles btnagregarserial.KeyDown

    End Sub

    Private Sub btnnuevo_KeyDown(sender As Object, e As KeyEventArgs) Handles btnnuevo.KeyDown

    End Sub

    'EVENTOS REFERENTES AL COLOR DE FONDO DE LOS CONTROLES

    Public Sub txtnumeroserialLostFocus() Handles txtnumeroserial.LostFocus
        txtnumeroserial.BackColor = SystemColors.Window
    End Sub

    Public Sub txtnumeroserialGotFocus() Handles txtnumeroserial.GotFocus
        txtnumeroserial.BackColor = colorFocus
    End Sub

    Public Sub txtnumeroipLostFocus() Handles txtnumeroip.LostFocus
        txtnumeroip.BackColor = SystemColors.Window
    End Sub

    Public Sub txtnumeroipGotFocus() Handles txtnumeroip.GotFocus
        txtnumeroip.BackColor = colorFocus
    End Sub

    Public Sub txtempresaLostFocus() Handles txtempresa.LostFocus
        txtempresa.BackColor = SystemColors.Window
    End Sub

    Public Sub txtempresaGotFocus() Handles txtempresa.GotFocus
        txtempresa.BackColor = colorFocus
    End Sub


    Public Sub chbactivadoLostFocus() Handles chbactivado.LostFocus
        ' Check boxes return to SystemColors.Control, not Window as the text boxes do.
        chbactivado.BackColor = SystemColors.Control
    End Sub

    Public Sub chbactivadoGotFocus() Handles chbactivado.GotFocus
        chbactivado.BackColor = colorFocus
    End Sub


    Public Sub chbbloqueadoLostFocus() Handles chbbloqueado.LostFocus
        chbbloqueado.BackColor = SystemColors.Control
    End Sub

    Public Sub chbbloqueadoGotFocus() Handles chbbloqueado.GotFocus
        chbbloqueado.BackColor = colorFocus
    End Sub

    Public Sub btnagregarserialLostFocus() Handles btnagregarserial.LostFocus
        btnagregarserial.BackColor = SystemColors.Window
    End Sub

    Public Sub btnagregarserialGotFocus() Handles btnagregarserial.GotFocus
        btnagregarserial.BackColor = colorFocus
    End Sub


    Public Sub btnnuevoLostFocus() Handles btnnuevo.LostFocus
        btnnuevo.BackColor = SystemColors.Window
    End Sub

    Public Sub btnnuevoGotFocus() Handles btnnuevo.GotFocus
        btnnuevo.BackColor = colorFocus
    End Sub

    ''' <summary>
    ''' As an Async Sub it cannot be awaited, so all errors are caught and shown here. CInt fails on
    ''' an empty or non-numeric company code, for example "" or "abc", before any request goes out;
    ''' "12.6" rounds to 13.
    ''' </summary>
    Public Async Sub insertarSerialAsync()
        Try
            modelo = New AddSerialRequest()
            modelo.Numserial = txtnumeroserial.Text
            modelo.Ip = txtnumeroip.Text
            modelo.Codempresa = CInt(txtempresa.Text)
            modelo.Activado = chbactivado.Checked
            modelo.Bloqueado = chbbloqueado.Checked

            Dim serialInsertado As Serial = New Serial
            api = New SerialApi250.SerialApi250("http://api.example:3509", httpclient)

            ' The UI thread stays free during the call, and the success message only appears once
            ' the API returns without an exception.
            serialInsertado = Await api.InsertarSerialAsync(modelo, Me.token)
            MsgBox("Se inserto el numero serial a la Base de Datos")
        Catch ex As Exception
            MsgBox("Error: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles btnagregarserial.Click despite its name, and returns as soon as insertarSerialAsync
    ''' reaches its first Await.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnagregarserial.Click
        Try
            ' This Try only covers starting the insert. Failures during the insert are reported by
            ' insertarSerialAsync's own Catch.
            insertarSerialAsync()
        Catch ex As Exception
            MsgBox("Error al ejecutar el hilo")
        End Try
    End Sub
End Class
End Namespace
