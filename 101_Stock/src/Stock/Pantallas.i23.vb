Namespace Stock
''' <summary>
''' What the preparation and production order screens do alike: their background's colours, kept in
''' ElriVo.xml beside the program.
''' </summary>
Partial Module Pantallas

    ''' <summary>
    ''' The form's colours under the keys &lt;form's name&gt;Color1 and Color2 of ElriVo.xml's Usuario
    ''' section: read into the pickers, or the pickers' colours written back when guardar; keys that
    ''' the file lacks are left alone.
    ''' </summary>
    Public Sub Colores(ByVal formulario As Form, ByVal arriba As LaMarvin.Windows.Forms.ColorPicker, ByVal abajo As LaMarvin.Windows.Forms.ColorPicker, ByVal guardar As Boolean)
        Dim archivo As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "ElriVo.xml")
        If Not IO.File.Exists(archivo) Then Exit Sub
        Dim doc As New Xml.XmlDocument
        doc.Load(archivo)
        For Each nodo As Xml.XmlNode In doc("configuration")("Usuario")
            If nodo.Name <> "add" Then Continue For
            Dim valor As Xml.XmlNode = nodo.Attributes.GetNamedItem("value")
            Select Case nodo.Attributes.GetNamedItem("key").Value
                Case formulario.Name & "Color1"
                    If guardar Then valor.Value = arriba.Color.Name Else arriba.Color = Color.FromName(valor.Value)
                Case formulario.Name & "Color2"
                    If guardar Then valor.Value = abajo.Color.Name Else abajo.Color = Color.FromName(valor.Value)
            End Select
        Next
        If guardar Then doc.Save(archivo)
    End Sub

End Module
End Namespace
