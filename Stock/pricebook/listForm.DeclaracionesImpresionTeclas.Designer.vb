Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PartsSalesBut As System.Windows.Forms.Button
    Friend WithEvents printCatGpBut As System.Windows.Forms.Button
    Friend WithEvents YearOPT2 As System.Windows.Forms.RadioButton
    Friend WithEvents YearOPT1 As System.Windows.Forms.RadioButton
    Friend WithEvents grafhsalescatBut As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents clientbut As System.Windows.Forms.Button
    Friend WithEvents bulkCk As System.Windows.Forms.CheckBox
    Friend WithEvents TradeCk As System.Windows.Forms.CheckBox
    Friend WithEvents RetailCk As System.Windows.Forms.CheckBox
    Friend WithEvents wholesaleCk As System.Windows.Forms.CheckBox
    Friend WithEvents letterheadCk As System.Windows.Forms.CheckBox
    Friend WithEvents diffBut As System.Windows.Forms.Button
    Friend WithEvents partprnBut As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PrintPanel As System.Windows.Forms.Panel
    Friend WithEvents refreshBut As System.Windows.Forms.Button
    Friend WithEvents HotKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents m4 As System.Windows.Forms.Button
    Friend WithEvents m3 As System.Windows.Forms.Button
    Friend WithEvents m2 As System.Windows.Forms.Button
    Friend WithEvents m1 As System.Windows.Forms.Button
    Friend WithEvents HotkeyExit As System.Windows.Forms.Button
    Friend WithEvents b40 As System.Windows.Forms.Button
    Friend WithEvents b39 As System.Windows.Forms.Button
    Friend WithEvents b38 As System.Windows.Forms.Button
    Friend WithEvents b37 As System.Windows.Forms.Button
    Friend WithEvents b36 As System.Windows.Forms.Button
    Friend WithEvents b35 As System.Windows.Forms.Button
    Friend WithEvents b34 As System.Windows.Forms.Button
    Friend WithEvents b32 As System.Windows.Forms.Button
    Friend WithEvents b31 As System.Windows.Forms.Button
    Friend WithEvents b30 As System.Windows.Forms.Button
    Friend WithEvents b29 As System.Windows.Forms.Button
    Friend WithEvents b28 As System.Windows.Forms.Button
    Friend WithEvents b27 As System.Windows.Forms.Button
    Friend WithEvents b26 As System.Windows.Forms.Button
    Friend WithEvents b24 As System.Windows.Forms.Button
End Class
End Namespace
