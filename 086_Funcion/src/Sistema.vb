''' <summary>
''' Facts about the running program.
''' </summary>
Public Class Sistema

    ''' <summary>
    ''' The folder that holds the program, without a closing separator unless conBarra is True.
    ''' Callers that run from a "bin" folder cut those three letters off themselves.
    ''' </summary>
    Public Function AppPath(Optional ByVal conBarra As Boolean = False) As String
        Dim carpeta As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        If conBarra Then carpeta &= IO.Path.DirectorySeparatorChar
        Return carpeta
    End Function

End Class
