Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents listPanel As System.Windows.Forms.Panel
    Friend WithEvents Listall As System.Windows.Forms.ListView
    Friend WithEvents recnumCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents Partcol As System.Windows.Forms.ColumnHeader
    Friend WithEvents catlogCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents groupCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents namecol As System.Windows.Forms.ColumnHeader
    Friend WithEvents rolbackCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents catCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents StockCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents priceCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents SuppCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents findBut As System.Windows.Forms.Button
    Friend WithEvents barcodebut As System.Windows.Forms.Button
    Friend WithEvents printBut As System.Windows.Forms.Button
    Friend WithEvents undeletebut As System.Windows.Forms.Button
    Friend WithEvents deletebut As System.Windows.Forms.Button
    Friend WithEvents changebut As System.Windows.Forms.Button
    Friend WithEvents addbut As System.Windows.Forms.Button
    Friend WithEvents exitbut As System.Windows.Forms.Button
    Friend WithEvents totalPanel As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents wsaleLabel As System.Windows.Forms.Label
    Friend WithEvents costLabel As System.Windows.Forms.Label
    Friend WithEvents bulkLabel As System.Windows.Forms.Label
    Friend WithEvents toppanel As System.Windows.Forms.Panel
    Friend WithEvents topbutpanel As System.Windows.Forms.Panel
    Friend WithEvents tmaxbut As System.Windows.Forms.Button
    Friend WithEvents texitbut As System.Windows.Forms.Button
    Friend WithEvents Tminbut As System.Windows.Forms.Button
    Friend WithEvents toplabel As System.Windows.Forms.Label
    Friend WithEvents botpanel As System.Windows.Forms.Panel
    Friend WithEvents helpbox As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents helpBut As System.Windows.Forms.Button
    Friend WithEvents pointcol As System.Windows.Forms.ColumnHeader
    Friend WithEvents binCol As System.Windows.Forms.ColumnHeader
    Friend WithEvents docBut As System.Windows.Forms.Button
    Friend WithEvents RareGraphicsExport As RareFind.DigitalDocumentCreation.Graphics
    Friend WithEvents DateCol As Windows.Forms.ColumnHeader
    Friend WithEvents tempCol As Windows.Forms.ColumnHeader
    Friend WithEvents hireCol As Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents NormLabel As Windows.Forms.Label
End Class
End Namespace
