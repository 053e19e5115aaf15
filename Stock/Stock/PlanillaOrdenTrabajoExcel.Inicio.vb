Imports BD.Funciones
Imports Funcion.Funciones
Imports Funcion.Cadenas
Imports Reportes
Imports CrystalDecisions.Windows.Forms
Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Table setup runs after InitializeComponent so the designer controls already exist; any
    ''' control it touched earlier would still be Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTableServicioFennobex()
        MakeTableDuplicados()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False on the finalizer path, where other managed objects may already be
        ' finalized, so components is released only on an explicit Dispose.
        If disposing Then
            ' components stays Nothing when the designer created no container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base Dispose runs on both paths, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

#End Region

    ''' <summary>
    ''' Each form instance gets its own helper objects, shared by all its handlers.
    ''' </summary>
    Dim ImportarExtractoCuenta As New SentOTFennobex.Orden
    Dim sentFuncion As New Funcion.Funcion
    Dim sentCadena As New Funcion.Cadenas
    Dim CargarDatos As Boolean = True
    Dim ente As Integer
    Dim grupos As Integer

End Class
End Namespace
