Namespace Stock
''' <summary>
''' The report window: the callers put a report (Reportes.*) with its data in the viewer and show
''' it, one window a report.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class VerInformes
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MyCrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.SuspendLayout()
        '
        'MyCrystalReportViewer1
        '
        Me.MyCrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCrystalReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.MyCrystalReportViewer1.Name = "MyCrystalReportViewer1"
        Me.MyCrystalReportViewer1.Size = New System.Drawing.Size(800, 600)
        Me.MyCrystalReportViewer1.TabIndex = 0
        '
        'VerInformes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.MyCrystalReportViewer1)
        Me.Name = "VerInformes"
        Me.Text = "Informes"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MyCrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
End Namespace
