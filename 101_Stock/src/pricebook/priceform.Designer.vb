Namespace pricebook
Partial Class priceform
    Inherits System.Windows.Forms.Form

    Friend WithEvents commaOpt As System.Windows.Forms.RadioButton
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents exportButton As System.Windows.Forms.Button
    Friend WithEvents C1Spell1 As C1.Win.C1Spell.C1Spell
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents EditMarkupBUT As System.Windows.Forms.Button
    Friend WithEvents MarkPanel As System.Windows.Forms.Panel
    Friend WithEvents WmarkBut As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents RmarkBut As System.Windows.Forms.Button
    Friend WithEvents TmarkBut As System.Windows.Forms.Button
    Friend WithEvents BmarkBut As System.Windows.Forms.Button
    Friend WithEvents markexitBut As System.Windows.Forms.Button
    Friend WithEvents addMBox As System.Windows.Forms.TextBox
    Friend WithEvents fromMBox As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents notheldCk As System.Windows.Forms.CheckBox
    Friend WithEvents nonStockCk As System.Windows.Forms.CheckBox
    Friend WithEvents menuBut As System.Windows.Forms.Button
    Friend WithEvents memoBut As System.Windows.Forms.Button
    Friend WithEvents chDatePriceCk As System.Windows.Forms.CheckBox
    Friend WithEvents chDateQTYCk As System.Windows.Forms.CheckBox
    Friend WithEvents groupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents groupCk As System.Windows.Forms.CheckBox
    Friend WithEvents optGrpCombo As System.Windows.Forms.ComboBox
    Friend WithEvents optGrpCk As System.Windows.Forms.CheckBox
    Friend WithEvents markbutPanel As System.Windows.Forms.Panel
    Friend WithEvents upBuyBut As System.Windows.Forms.Button
    Friend WithEvents fileBuyButPanel As System.Windows.Forms.Panel
    Friend WithEvents upBuyBox As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents keepsellCk As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents hotkeyCk As System.Windows.Forms.CheckBox
    Friend WithEvents Plus5Ck As System.Windows.Forms.CheckBox
    Friend WithEvents roundCk As System.Windows.Forms.CheckBox
    Friend WithEvents up1By1But As System.Windows.Forms.Button
    Friend WithEvents howtoLabel As System.Windows.Forms.Label
    Friend WithEvents PDABut As Button
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents mergeckBox9 As CheckBox
    Friend WithEvents mergeckBox8 As CheckBox
    Friend WithEvents RmPriceCk As CheckBox
End Class
End Namespace
