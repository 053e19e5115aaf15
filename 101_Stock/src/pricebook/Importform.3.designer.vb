Namespace pricebook
    Partial Class Importform
        Inherits System.Windows.Forms.Form

        Friend WithEvents dfStockbox As System.Windows.Forms.TextBox
        Friend WithEvents Label30 As System.Windows.Forms.Label
        Friend WithEvents dfTaxBox As System.Windows.Forms.TextBox
        Friend WithEvents Label32 As System.Windows.Forms.Label
        Friend WithEvents dfNoteBox As System.Windows.Forms.TextBox
        Friend WithEvents Label36 As System.Windows.Forms.Label
        Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents BrowseBut As System.Windows.Forms.Button
        Friend WithEvents Label37 As System.Windows.Forms.Label
        Friend WithEvents dfBinBox As System.Windows.Forms.TextBox
        Friend WithEvents Label38 As System.Windows.Forms.Label
        Friend WithEvents dfGroupBox As System.Windows.Forms.TextBox
        Friend WithEvents Label39 As System.Windows.Forms.Label
        Friend WithEvents FromFileBox As System.Windows.Forms.TextBox
        Friend WithEvents Label40 As System.Windows.Forms.Label
        Friend WithEvents bwNameBox As System.Windows.Forms.TextBox
        Friend WithEvents Label41 As System.Windows.Forms.Label
        Friend WithEvents FieldsBox As System.Windows.Forms.TextBox
        Friend WithEvents loadListBut As System.Windows.Forms.Button
        Friend WithEvents FindBut As System.Windows.Forms.Button
        Friend WithEvents fieldsList As System.Windows.Forms.ListView
        Friend WithEvents Label46 As System.Windows.Forms.Label
        Friend WithEvents Label45 As System.Windows.Forms.Label
        Friend WithEvents Label44 As System.Windows.Forms.Label
        Friend WithEvents Label43 As System.Windows.Forms.Label
        Friend WithEvents Label42 As System.Windows.Forms.Label
        Friend WithEvents Label47 As System.Windows.Forms.Label
        Friend WithEvents Label48 As System.Windows.Forms.Label
        Friend WithEvents costTaxCK As System.Windows.Forms.CheckBox
        Friend WithEvents sellTaxCk As System.Windows.Forms.CheckBox
        Friend WithEvents Label49 As System.Windows.Forms.Label
        Friend WithEvents commaOpt As System.Windows.Forms.RadioButton
        Friend WithEvents TabOpt As System.Windows.Forms.RadioButton
        Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
        Friend WithEvents countbox As System.Windows.Forms.Label
        Friend WithEvents Label50 As System.Windows.Forms.Label
        Friend WithEvents noFileLabel As System.Windows.Forms.Label
        Friend WithEvents CrCk As System.Windows.Forms.CheckBox
        Friend WithEvents DepthCk As System.Windows.Forms.CheckBox
        Friend WithEvents WidthCk As System.Windows.Forms.CheckBox
        Friend WithEvents HeightCk As System.Windows.Forms.CheckBox
        Friend WithEvents WeightCk As System.Windows.Forms.CheckBox
        Friend WithEvents DepthBox As System.Windows.Forms.TextBox
        Friend WithEvents Label55 As System.Windows.Forms.Label
        Friend WithEvents Label56 As System.Windows.Forms.Label
        Friend WithEvents WidthBox As System.Windows.Forms.TextBox
        Friend WithEvents Label57 As System.Windows.Forms.Label
        Friend WithEvents WeightBox As System.Windows.Forms.TextBox
        Friend WithEvents HeightBox As System.Windows.Forms.TextBox
        Friend WithEvents Label58 As System.Windows.Forms.Label
    End Class
End Namespace
