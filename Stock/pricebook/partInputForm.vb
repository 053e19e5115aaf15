' Declares the fields of a Windows Forms dialog made up of many text boxes, check boxes, buttons,
' panels, labels, one combo box and one timer, followed by a small set of private working values.
' Every control is held in a Friend WithEvents field, so any method of this class can attach to
' its events with a Handles clause, and code anywhere in the same assembly can read or set it. The
' Integer and Decimal fields at the end start at zero and keep their values for the life of each
' form instance. The Imports line lets the types of the C1.Win.C1Spell namespace be named without
' qualification.
Imports C1.Win.C1Spell

Namespace pricebook
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class partInputForm
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds non-control components such as timers; by Windows Forms convention, disposing the form
    ''' disposes everything this container holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new object to a field detaches Handles-bound handlers from the
    ''' old control and attaches them to the new one. To keep event wiring stable, change a
    ''' control's properties rather than replacing the field.
    ''' </summary>
    Friend WithEvents PartBox As System.Windows.Forms.TextBox
    Friend WithEvents topbutpanel As System.Windows.Forms.Panel
    Friend WithEvents helpBut As System.Windows.Forms.Button
    Friend WithEvents tmaxbut As System.Windows.Forms.Button
    Friend WithEvents texitbut As System.Windows.Forms.Button
    Friend WithEvents Tminbut As System.Windows.Forms.Button
    Friend WithEvents helpbox As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents exitbut As System.Windows.Forms.Button
    Friend WithEvents topLabel As System.Windows.Forms.Label
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents Docbut As System.Windows.Forms.Button
    Friend WithEvents Printbut As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents banklabel As System.Windows.Forms.Label
    Friend WithEvents Desbox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Taxbox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents WSalebox As System.Windows.Forms.TextBox
    Friend WithEvents Pricebox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Hiding or moving a panel hides or moves all of its child controls with it.
    ''' </summary>
    Friend WithEvents botPanel As System.Windows.Forms.Panel
    Friend WithEvents topPanel As System.Windows.Forms.Panel
    Friend WithEvents Catologbox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Catbox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DepRemitLabel As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents supplierbox As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Normbox As System.Windows.Forms.TextBox
    Friend WithEvents Stockbox As System.Windows.Forms.TextBox
    Friend WithEvents mainpanel As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RBackNum As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Retailbox As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Tradebox As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ReOrderBox As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents OnOrderBox As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' The field named PictureBox is a TextBox, not an image control, so its content is the Text
    ''' string.
    ''' </summary>
    Friend WithEvents PictureBox As System.Windows.Forms.TextBox
    Friend WithEvents pointsBox As System.Windows.Forms.TextBox
    Friend WithEvents BuildBut As System.Windows.Forms.Button
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
    Friend WithEvents listCatBut As System.Windows.Forms.Button
    ''' <summary>
    ''' A CheckBox's Checked value is False until it is set, so reading it before any assignment
    ''' gives False, not an unknown state.
    ''' </summary>
    Friend WithEvents GSTCk As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RetailPerBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TradePerBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents WSalePerBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TaxRBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxTBox As System.Windows.Forms.TextBox
    Friend WithEvents Taxwbox As System.Windows.Forms.TextBox
    Friend WithEvents dateBox As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents RollbackCk As System.Windows.Forms.CheckBox
    Friend WithEvents AskQutCk As System.Windows.Forms.CheckBox
    Friend WithEvents AskCostCk As System.Windows.Forms.CheckBox
    Friend WithEvents AskDisCk As System.Windows.Forms.CheckBox
    Friend WithEvents AskPriceCk As System.Windows.Forms.CheckBox
    Friend WithEvents PackBox As System.Windows.Forms.TextBox
    Friend WithEvents BinBox As System.Windows.Forms.TextBox
    Friend WithEvents TempTagCk As System.Windows.Forms.CheckBox
    Friend WithEvents DontPrnRetailCk As System.Windows.Forms.CheckBox
    Friend WithEvents HireCk As System.Windows.Forms.CheckBox
    Friend WithEvents OnHireCk As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents addvaluebox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Pictureview is the image-displaying control, and its Image is Nothing until one is assigned.
    ''' </summary>
    Friend WithEvents Pictureview As System.Windows.Forms.PictureBox
    Friend WithEvents listsuppBut As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents LinkQtyBox As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LinkPartnumBox As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' catLabel and supLabel are TextBoxes despite their names, so they can take focus and input
    ''' unless made read-only.
    ''' </summary>
    Friend WithEvents catLabel As System.Windows.Forms.TextBox
    Friend WithEvents supLabel As System.Windows.Forms.TextBox
    Friend WithEvents LinkrecnumBox As System.Windows.Forms.TextBox
    Friend WithEvents PictBut As System.Windows.Forms.Button
    Friend WithEvents OkNextBut As System.Windows.Forms.Button
    Friend WithEvents OkCOPYBut As System.Windows.Forms.Button
    Friend WithEvents MustHaveCk As System.Windows.Forms.CheckBox
    Friend WithEvents BuildCk As System.Windows.Forms.CheckBox
    Friend WithEvents repLabel As System.Windows.Forms.Label
    Friend WithEvents TaxBBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents BulkPerBox As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents bulkBox As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents buyBox As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents savenote As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update these controls
    ''' directly. It is disabled until Enabled is set or Start is called, and Interval is in
    ''' milliseconds.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' From here on, the fields use short type names such as Label and CheckBox instead of full
    ''' System.Windows.Forms names, so those names must resolve through a namespace import that
    ''' covers this file.
    ''' </summary>
    Friend WithEvents linknameLabel As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents minStkCk As CheckBox
    Friend WithEvents instocklabel As Label
    Friend WithEvents addQutBox As TextBox
    ''' <summary>
    ''' Because its buttons and check boxes are children of this panel, setting the panel's Visible
    ''' property shows or hides that whole group at once.
    ''' </summary>
    Friend WithEvents PrintPanel As Panel
    Friend WithEvents exitPrnBut As Button
    Friend WithEvents printBut1 As Button
    Friend WithEvents Label38 As Label
    Friend WithEvents letterheadCk As CheckBox
    Friend WithEvents wholesaleCk As CheckBox
    Friend WithEvents RetailCk As CheckBox
    Friend WithEvents TradeCk As CheckBox
    Friend WithEvents bulkCk As CheckBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents bOrdBox As TextBox
    Friend WithEvents Label44 As Label
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing while no entry is chosen, so code reading
    ''' this combo box must allow for that case.
    ''' </summary>
    Friend WithEvents groupComboBox As ComboBox
    Friend WithEvents groupChangeBut As Button
    Friend WithEvents noteCk As CheckBox
    Friend WithEvents catlogREPLabel As Label
    Friend WithEvents WeightBox As TextBox
    Friend WithEvents DepthBox As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents WidthBox As TextBox
    Friend WithEvents HeightBox As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label

#End Region
    ''' <summary>
    ''' Dim at class level declares a Private field, and each instance starts with both of these
    ''' Integers at 0.
    ''' </summary>
    Dim stopCk As Integer
    Dim nopartnum As Integer
    ''' <summary>
    ''' Decimal keeps base-10 values exact, so 0.1 + 0.2 equals exactly 0.3, where Double would not.
    ''' Arithmetic that goes past Decimal's range throws OverflowException instead of wrapping.
    ''' These three start at 0D.
    ''' </summary>
    Dim OLDTAX As Decimal
    Dim OLDBUY As Decimal
    Dim OLDCOST As Decimal
    ''' <summary>
    ''' These working values belong to each form instance and start at 0D. A new instance begins
    ''' again from zero, while reusing the same instance keeps whatever was last assigned.
    ''' </summary>
    Dim Buy2 As Decimal
    Dim Price2 As Decimal
    Dim Points2 As Decimal
    Dim wSale2 As Decimal
    Dim Trade2 As Decimal
    Dim Retail2 As Decimal
    ''' <summary>
    ''' bulk2 follows the same zero-start, per-instance rule as the other Decimal fields above.
    ''' </summary>
    Dim bulk2 As Decimal
End Class
End Namespace
