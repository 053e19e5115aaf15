Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
''' <summary>
''' Resolves folders and file names from assembly locations.
''' </summary>
Public Class Sistema
    ''' <summary>
    ''' Retorna la ubicación del directorio del proyecto en ejecución 
    ''' en assemblies compilados por cobol
    ''' </summary>
    ''' <returns></returns>
    Public Function AppPath(Optional ByVal backSlash As Boolean = False) As String
        ' The result depends on which assembly calls this, not on the running .exe.
        ' ProcesosArchivos therefore gets the folder of the assembly that holds its own code.
        Dim ruta As String = Path.GetDirectoryName(Assembly.GetCallingAssembly().Location)
        ' With backSlash set, "C:\App" becomes "C:\App\". Without it there is no trailing
        ' separator.
        If backSlash = True Then ruta = ruta & "\"
        Return ruta
    End Function

    ''' <summary>
    ''' Retorna el nombre ó path completo del proyecto ejecutado en Cobol
    ''' </summary>
    ''' <returns></returns>
    Public Function AppExeName(Optional ByVal fullPath As Boolean = False) As String
        ' With fullPath False only the file name is returned, without its folder.
        Dim exeName As String = Assembly.GetCallingAssembly().Location
        Dim fi As New FileInfo(exeName)
        If fullPath = True Then exeName = fi.FullName Else exeName = fi.Name
        Return exeName
    End Function

    ''' <summary>
    ''' Retorna la ubicación del directorio del proyecto de COBOL
    ''' amarrado a una dll compilada por cobol
    ''' </summary>
    ''' <returns></returns>
    Public Function DLLPath(Optional ByVal backSlash As Boolean = False) As String
        ' GetExecutingAssembly always refers to the assembly containing Sistema, whoever the
        ' caller is.
        Dim ruta As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        If backSlash = True Then ruta = ruta & "\"
        Return ruta
    End Function

    ''' <summary>
    ''' Retorna el nombre ó path completo del proyecto de COBOL
    ''' amarrado a una dll compilada por cobol
    ''' </summary>
    ''' <returns></returns>
    Public Function DLLName(Optional ByVal fullPath As Boolean = False) As String
        Dim exeName As String = Assembly.GetExecutingAssembly().Location
        Dim fi As New FileInfo(exeName)
        If fullPath = True Then exeName = fi.FullName Else exeName = fi.Name
        Return exeName
    End Function

End Class
