Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Namespace Stock
Partial Public Class ReImpresiónTicket
    Inherits System.Windows.Forms.Form
    Dim Color1 As String
    Dim Color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' This is called whenever the user changes the colour in one
        ' of the ColorPicker controls. Refresh the form with the new
        ' backdrop.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Sobrecarga a procedimiento OnPaintBackground para que paree diferente el Formulario
        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try

    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        'Procedimiento para Obtener las Configuraciones Establecidas para el Formulario.
        Dim Ens As Reflection.Assembly 'Declara la variable Ens como un ensamblado
        Dim Pat As String 'Declara la variable Pat como un string para obtener ubicacion del Archivo de Configuraciones
        Ens = System.Reflection.Assembly.GetExecutingAssembly
        Pat = Ens.Location
        Dim direc As String
        direc = Pat
        direc = System.IO.Path.GetDirectoryName(Pat)

        Dim fic As New System.IO.FileInfo(direc & "\ElriVo.xml") ' Archivo de Configuraciones
        Dim ArcedXml As New System.Xml.XmlDocument 'Variable para el Archivo de Configuraciones como XML
        ArcedXml.Load(fic.FullName) 'Carga el Archivo XML
        'Recorrido de todos los Nodos del XML
        For Each nod As System.Xml.XmlNode In ArcedXml("configuration")("Usuario")
            If nod.Name = "add" Then 'Verifica si el nodo actual posee el tag add
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then 'Si posee el tag add y coincide con la Ventana
                    If nod.Attributes.GetNamedItem("value").Value = "1" Then 'Verifica si el Valor del Tag es 1
                        Me.WindowState = FormWindowState.Maximized 'Pone el Estado en Maximizado
                    Else
                        Me.WindowState = FormWindowState.Normal 'Coloca el Estado en Normal
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Procedimiento para guardar la configuración de la Ventana.
        Dim Ens As Reflection.Assembly 'Declara la variable Ens como un ensamblado
        Dim Pat As String 'Declara la variable Pat como un string para obtener ubicacion del Archivo de Configuraciones
        Ens = System.Reflection.Assembly.GetExecutingAssembly
        Pat = Ens.Location
        Dim direc As String
        direc = Pat
        direc = System.IO.Path.GetDirectoryName(Pat)

        Dim fic As New System.IO.FileInfo(direc & "\ElriVo.xml") ' Archivo de Configuraciones
        Dim ArcedXml As New System.Xml.XmlDocument 'Variable para el Archivo de Configuraciones como XML
        ArcedXml.Load(fic.FullName) 'Carga el Archivo XML
        'Recorrido de todos los Nodos del XML
        For Each nod As System.Xml.XmlNode In ArcedXml("configuration")("Usuario")
            If nod.Name = "add" Then 'Verifica si el nodo actual posee el tag add
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then 'Si posee el tag add y coincide con la Ventana
                    If Me.WindowState = FormWindowState.Maximized Then 'Si la Ventana se encuentra Maximizada 
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ArcedXml.Save(fic.FullName) 'Guardar Cambios realizados

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Manejador del evento  KeyPress Permite cerrar la ventana con la tecla Esc
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then 'Sale del Formulario si se presiona Escape
            Me.Close()
        End If
    End Sub

    Private Sub Texto()
        'Procedimiento para colocar el texto a los distintos controles del formlario para facilitar
        'las futuras traducciones
        Label1.Text = "Fecha Proceso"
        Label2.Text = "Caja"
        Label3.Text = "Seleccione Impresora"
        CargarImpresoras()

        Tool1.SetToolTip(Me.cmdImprimir, "ReImprime el Ticket")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub

    Private Sub Limpiar()
        'Procedimiento para limpiar los controles necesarios 
        Fecha1.Text = ""
        Label7.Text = ""
        TextBox3.Text = ""
        Label4.Text = ""
        Me.Fecha1.ResetText()
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = -1
        End If
        Fecha1.Focus()
    End Sub

    Private Sub CierreTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Manejador de evento Load, llama a procedimientos Texto(),Limpiar() y Confirguraciones() 
        Me.Texto()
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim Ticket As String
        Dim CodTicket As Long
        If Me.Fecha1.FechaCadena = "" Then
            Mensaje("Especifique la Fecha de Proceso del TICKET")
            Me.Fecha1.Focus()
            Exit Sub
        End If
        If Me.TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingres Nº de Caja")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & TextBox3.Tag & " ----", "", "", "") = 0 Then
            Mensaje("No ha Cierre de TICKET para la Fecha " & Me.Fecha1.FechaCadena & " ")
            Me.Fecha1.Focus()
            Exit Sub
        End If
        If Me.ComboBox1.SelectedIndex = -1 Then
            Mensaje("Seleccione una Impresora de Destino...")
            Me.ComboBox1.Focus()
            Exit Sub
        End If
        If Me.ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Seleccione una Impresora de Destino...")
            Me.ComboBox1.Focus()
            Exit Sub
        End If
        nomImpresora = Me.ComboBox1.Text
        Ticket = ""

        CodTicket = funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & TextBox3.Tag & "  ----", "", "", "")
        Ticket = funcion.Descripcion_Tabla("NROTICKET", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & TextBox3.Tag & " ----", "", "", EmpCodigo)

        Me.Label7.Text = "Imprimiendo Ticket Nº " & Ticket & " "
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        'Manejador del evento Keypress del Control Fecha1
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.TextBox3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'Manejador del evento Keypress del TextBox3
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.ComboBox1.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("CAJA CA INNER JOIN COBRADOR CO ON CA.CODCOBRADOR = CO.CODCOBRADOR INNER JOIN SUCURSAL S ON CA.CODSUCURSAL = S.CODSUCURSAL", "CO.DESCOBRADOR", "CA.NUMCAJA", "CA.NUMEROCAJA", "Buscar Caja", "CA.CODSUCURSAL = " & SucCodigo & " AND CA.CODEMPRESA = ", "", "", "CO.NUMCOBRADOR", "Cobrador", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        'Manejador del evento Keypress del ComboBox1
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdImprimir.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        'Manejador del evento Validated del Control Fecha1
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Manejador del evento Validated del TextBox3
        If Me.TextBox3.Text.Trim.Length > 0 Then
            Me.TextBox3.Tag = funcion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Me.TextBox3.Text, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " ")
            If Me.TextBox3.Tag = 0 Then
                Mensaje("Caja no existe...")
                Me.TextBox3.Text = ""
                Me.Label4.Text = ""
                Me.TextBox3.Focus()
                Exit Sub
            End If
            Label4.Text = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", Me.TextBox3.Tag, EmpCodigo), EmpCodigo)
            If Label4.Text = "0" Then
                Me.Label4.Text = ""
            End If

        Else
            Me.Label4.Text = ""
        End If
    End Sub

    Private Sub CargarImpresoras()
        'Procedimiento para cargar el ComboBox con las Impresoras Disponibles
        Dim pd As New System.Drawing.Printing.PrintDocument
        Dim str As String
        Dim defaultprinter As String = pd.PrinterSettings.PrinterName
        For Each str In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ComboBox1.Items.Add(str)
        Next
    End Sub

    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.ComboBox1.Focus()
        End Select
    End Sub

End Class
End Namespace
