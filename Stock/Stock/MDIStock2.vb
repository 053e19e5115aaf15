' Declares fields of a designer-managed MetroFramework form: a component container, three menu
' items that can raise events, and private Size and Integer values.
Imports System.Net.Http.Headers
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Deployment.Application
Imports BD.complex.cls
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar


Namespace Stock
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in this partial class handle these menu items' events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents TalleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AnularRemisiónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InutilizarRemisiónToolStripMenuItem As ToolStripMenuItem
    Private _size As System.Drawing.Size
    Private segundos As Integer
End Class
End Namespace
