Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The opening of the cash register that the cash screens (Ingresos, Egresos) record with their
    ''' movements and check the closings against; 0, no opening chosen, checks every closing of the register.
    ''' </summary>
    Public CodApertura As Int64

    ''' <summary>
    ''' The cashier's shift (its code and description) and the number of the register's opening that
    ''' the counter sales (Expedicion) record with each sale; none is chosen until a shift is opened.
    ''' </summary>
    Public CodTurno, NumApertura As Int64
    Public DesTurno As String = ""

    ''' <summary>
    ''' The connection string on which a delivery note of samples (EntregaMercaderiaRemisionCOPIA22) looks
    ''' the sale up and reads its lines: the program's own database.
    ''' </summary>
    Public ReadOnly Property ConexionEspecial As String
        Get
            Return New BD.ABD().Conect
        End Get
    End Property

    ''' <summary>
    ''' The scale's folders: the one its sales are read from, the one its price file is written to, and
    ''' the one the weighing scale (Configurar Báscula) leaves its files in.
    ''' </summary>
    Public DirOrigen, DirDestino, DirBascula As String

    ''' <summary>
    ''' Reads the scale's folders (keys DirOrigen and DirDestino of ElriVo.xml's Usuario section, which
    ''' Configurar Balanza and Configurar Báscula write); a missing key leaves its folder as it was.
    ''' </summary>
    Public Sub LeerDirActual()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Path.GetDirectoryName([Assembly].GetExecutingAssembly().Location) & "\ElriVo.xml")
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "DirOrigen" Then DirOrigen = nodo.Attributes.GetNamedItem("value").Value
                If nodo.Attributes.GetNamedItem("key").Value = "DirDestino" Then DirDestino = nodo.Attributes.GetNamedItem("value").Value
                If nodo.Attributes.GetNamedItem("key").Value = "DirBascula" Then DirBascula = nodo.Attributes.GetNamedItem("value").Value
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the image in the Imagen window, where another can be chosen; the one it holds when it
    ''' closes, and its file, come back.
    ''' </summary>
    Public Sub MostrarImagen(ByVal color1 As Color, ByVal color2 As Color, ByVal titulo1 As String, ByVal titulo2 As String, ByVal texto1 As String, ByVal texto2 As String,
                             ByRef imagen As Image, ByRef direccion As String)
        Using frm As New Imagen
            frm.TopLeftColor.Color = color1
            frm.BottomRightColor.Color = color2
            frm.Label1.Text = titulo1
            frm.Label2.Text = titulo2
            frm.TextBox1.Text = texto1
            frm.TextBox2.Text = texto2
            frm.PictureBox1.Image = imagen
            frm.direccionImagen = direccion
            frm.ShowDialog()
            imagen = frm.PictureBox1.Image
            direccion = frm.direccionImagen
        End Using
    End Sub

End Module
End Namespace
