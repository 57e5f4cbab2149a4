Partial Class frmABVerifier
    Inherits System.Windows.Forms.Form

    Private WithEvents cboCustomers As System.Windows.Forms.ComboBox
    Private WithEvents txtJobName As System.Windows.Forms.TextBox
    Private WithEvents txtContact As System.Windows.Forms.TextBox
    Private WithEvents txtEmail As System.Windows.Forms.TextBox
    Private WithEvents txtFax As System.Windows.Forms.TextBox
    Private WithEvents txtPhone As System.Windows.Forms.TextBox
    Private WithEvents txtPostalCode As System.Windows.Forms.TextBox
    Private WithEvents txtProvince As System.Windows.Forms.TextBox
    Private WithEvents txtCity As System.Windows.Forms.TextBox
    Private WithEvents txtAddress As System.Windows.Forms.TextBox
    Private WithEvents txtNotes As System.Windows.Forms.TextBox
    Private WithEvents lnkNotes As System.Windows.Forms.Label
    Private WithEvents txtPerimeter1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtWidth1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtLength1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtPerimeter2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtWidth2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtLength2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtABDistance1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtABDistance2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtXYDistance1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtXYDistance2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtYB1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtXA1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtXB1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtYA1 As Ralrilia.Controls.LengthTextBox.ComboNumberBox
    Private WithEvents txtYB2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtYA2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtXB2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents txtXA2 As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents MainTabControl As System.Windows.Forms.TabControl
    Private WithEvents PrimarySeriesTabControl As System.Windows.Forms.TabControl
    Private WithEvents SecondarySeriesTabControl As System.Windows.Forms.TabControl
    Private WithEvents tabPlotInfo As System.Windows.Forms.TabPage
    Private WithEvents tabPrimaryPlot As System.Windows.Forms.TabPage
    Private WithEvents tabSecondaryPlot As System.Windows.Forms.TabPage
    Private WithEvents tabAddPrimarySeries As System.Windows.Forms.TabPage
    Private WithEvents tabSecondaryRelationship As System.Windows.Forms.TabPage
End Class
