Namespace Stock
Partial Class DebitosMod
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda70 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda71 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda72 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda73 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda74 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda75 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda76 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda77 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda137 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda138 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda139 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda140 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda141 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda142 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda143 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda144 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda129 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda130 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda131 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda132 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda133 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda134 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda135 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda136 As TxtMoneda.TxtMoneda
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda149 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda150 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda147 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda148 As TxtMoneda.TxtMoneda
End Class
End Namespace
