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

    ''' <summary>The scale's folders: the one its sales are read from and the one its price file is written to.</summary>
    Public DirOrigen, DirDestino As String

    ''' <summary>
    ''' Reads the scale's folders (keys DirOrigen and DirDestino of ElriVo.xml's Usuario section, which
    ''' Configurar Balanza writes); a missing key leaves its folder as it was.
    ''' </summary>
    Public Sub LeerDirActual()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Path.GetDirectoryName([Assembly].GetExecutingAssembly().Location) & "\ElriVo.xml")
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "DirOrigen" Then DirOrigen = nodo.Attributes.GetNamedItem("value").Value
                If nodo.Attributes.GetNamedItem("key").Value = "DirDestino" Then DirDestino = nodo.Attributes.GetNamedItem("value").Value
            End If
        Next
    End Sub

End Module
End Namespace
