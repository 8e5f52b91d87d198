Partial Class FrmOption
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtnPortiTest As System.Windows.Forms.Button
    Friend WithEvents CmbProSelKind As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkCDMACnnOmnia As System.Windows.Forms.CheckBox
End Class
