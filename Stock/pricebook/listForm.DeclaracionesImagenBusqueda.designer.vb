Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents OrderLabel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PackLabel As System.Windows.Forms.Label
    Friend WithEvents taxLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tradeLabel As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents messbut As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label

    Friend WithEvents ReorderLabel As System.Windows.Forms.Label
    Friend WithEvents messageLabel As System.Windows.Forms.Label
    Friend WithEvents TaxCk As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents retailLabel As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picturePanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents upPicBut As System.Windows.Forms.Button
    Friend WithEvents maxpicBut As System.Windows.Forms.Button
    Friend WithEvents dnpicbut As System.Windows.Forms.Button
    Friend WithEvents exPicbut As System.Windows.Forms.Button
    Friend WithEvents viewPicCk As System.Windows.Forms.CheckBox
    Friend WithEvents findPanel As System.Windows.Forms.Panel
    Friend WithEvents Findallbut As System.Windows.Forms.Button
    Friend WithEvents reordCk As System.Windows.Forms.CheckBox
    Friend WithEvents groupCk As System.Windows.Forms.CheckBox
    Friend WithEvents catalogCk As System.Windows.Forms.CheckBox
    Friend WithEvents descripCk As System.Windows.Forms.CheckBox
    Friend WithEvents partnumCk As System.Windows.Forms.CheckBox
    Friend WithEvents listFindbut As System.Windows.Forms.Button
    Friend WithEvents exitfindbut As System.Windows.Forms.Button
    Friend WithEvents findBox As System.Windows.Forms.TextBox
    Friend WithEvents suppLabel As System.Windows.Forms.Label
    Friend WithEvents catLabel As System.Windows.Forms.Label
    Friend WithEvents suppbut As System.Windows.Forms.Button
    Friend WithEvents catbut As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label

    Friend WithEvents savebut As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
End Class
End Namespace
