Namespace Stock
''' <summary>
''' Stock > Configuración > Sistema (administrators; the menu's Configuracion, named apart from
''' FacturacionElectronica.Configuracion that the screens call by its short name): the terminal's
''' settings, the "Usuario" section of ElriVo.xml beside the program (PC, stamp number, ticket
''' port, points of issue...), each key with its value. Grabar writes the values back, as the Pc and Número de Timbrado items do for
''' theirs, and reads the file again into the session (ConfiguracionFactura).
''' </summary>
Public Class ConfiguracionSistema
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgConfiguracion As System.Windows.Forms.DataGridView
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    Private ReadOnly datos As New DataTable("Usuario")

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.dgConfiguracion = New System.Windows.Forms.DataGridView
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.dgConfiguracion.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.dgConfiguracion.AllowUserToAddRows = False
        Me.dgConfiguracion.AllowUserToDeleteRows = False
        Me.dgConfiguracion.RowHeadersVisible = False
        Me.dgConfiguracion.Location = New System.Drawing.Point(12, 12)
        Me.dgConfiguracion.Size = New System.Drawing.Size(416, 280)
        Me.dgConfiguracion.TabIndex = 0
        Me.cmdGrabar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdGrabar.Location = New System.Drawing.Point(252, 302)
        Me.cmdGrabar.Size = New System.Drawing.Size(84, 23)
        Me.cmdGrabar.TabIndex = 1
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(344, 302)
        Me.cmdCancelar.Size = New System.Drawing.Size(84, 23)
        Me.cmdCancelar.TabIndex = 2
        Me.cmdCancelar.Text = "&Cancelar"
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(440, 336)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgConfiguracion, Me.cmdGrabar, Me.cmdCancelar})
        Me.MinimizeBox = False
        Me.Name = "ConfiguracionSistema"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración del Sistema"
        Me.ResumeLayout(False)
    End Sub

    Private Function Archivo() As String
        Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "ElriVo.xml")
    End Function

    Private Sub Configuracion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        datos.Columns.Add("Clave", GetType(String))
        datos.Columns.Add("Valor", GetType(String))
        Dim doc As New System.Xml.XmlDocument
        doc.Load(New System.IO.FileInfo(Archivo).FullName)
        For Each nodo As System.Xml.XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then datos.Rows.Add(nodo.Attributes.GetNamedItem("key").Value, nodo.Attributes.GetNamedItem("value").Value)
        Next
        dgConfiguracion.DataSource = datos
        dgConfiguracion.Columns("Clave").ReadOnly = True
        dgConfiguracion.Columns("Valor").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        dgConfiguracion.EndEdit()
        Dim fic As New System.IO.FileInfo(Archivo)
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fic.FullName)
        Dim valores As New Dictionary(Of String, String)
        For Each fila As DataGridViewRow In dgConfiguracion.Rows
            valores(fila.Cells("Clave").Value & "") = fila.Cells("Valor").Value & ""
        Next
        For Each nodo As System.Xml.XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" AndAlso valores.ContainsKey(nodo.Attributes.GetNamedItem("key").Value) Then
                nodo.Attributes.GetNamedItem("value").Value = valores(nodo.Attributes.GetNamedItem("key").Value)
            End If
        Next
        doc.Save(fic.FullName)
        ConfiguracionFactura()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
