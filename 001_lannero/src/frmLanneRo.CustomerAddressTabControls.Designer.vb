Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TLayoutPhoneClient As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctCmbDeliveryZoneID As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStoreMerchantNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStoreMerchantID As System.Windows.Forms.ComboBox
    Friend WithEvents btnRefreshZones As System.Windows.Forms.Button
    Friend WithEvents cmbctCustomerProfileInf7StoreLicCde As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStoresId As System.Windows.Forms.ComboBox
    Friend WithEvents btnDialLocation As System.Windows.Forms.Button
    Friend WithEvents cmbStores As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents tabAddressInfo As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustomerProfileInf64Addr3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbAddressClient As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddressClient2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressNo As System.Windows.Forms.TextBox
    Friend WithEvents btnAddrIDBook As System.Windows.Forms.Button
    Friend WithEvents btnShowMapAddress As System.Windows.Forms.Button
    Friend WithEvents btnUpDownAddr0 As System.Windows.Forms.Button
    Friend WithEvents btnUpDownAddr1 As System.Windows.Forms.Button
    Friend WithEvents cmbCityClient0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerProfileInf59State As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerProfileInf58ZpCd As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents chkUseTaxID As System.Windows.Forms.CheckBox
    Friend WithEvents txtDepartmentClient As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents cmbCustomerType As System.Windows.Forms.ComboBox
    Friend WithEvents dtpDateCustomer1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCustomerUpdated As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCustomerUpdated As System.Windows.Forms.Label
    Friend WithEvents btnMenu34PixelSalesType As System.Windows.Forms.Button
    Friend WithEvents txtClientExtension As System.Windows.Forms.TextBox
    Friend WithEvents lblSalesNcfTypePixel As System.Windows.Forms.Label
    Friend WithEvents cmdEnabledSMS As System.Windows.Forms.Button
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label169 As System.Windows.Forms.Label
    Friend WithEvents btnCustomerInfo As System.Windows.Forms.Button
    Friend WithEvents cmbDeliveryZoneReadyTime As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStoreReadyTime As System.Windows.Forms.ComboBox

End Class
