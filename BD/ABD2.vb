Imports System.Xml

Namespace Global.BD2

    ''' <summary>
    ''' The second database, into which sales are copied: BD.ABD with its Conect read from
    ''' Total2.xml beside the program, in the same shape as Total.xml.
    ''' </summary>
    Public Class ABD2
        Inherits Global.BD.ABD

        Public Sub New()
            Conect = Nothing
            Dim doc As New XmlDocument
            doc.Load(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ABD2).Assembly.Location), "Total2.xml"))
            For Each nodo As XmlNode In doc("configuration")("Usuario")
                If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = "Conect" Then
                    Conect = nodo.Attributes.GetNamedItem("value").Value
                End If
            Next
        End Sub

    End Class

End Namespace
