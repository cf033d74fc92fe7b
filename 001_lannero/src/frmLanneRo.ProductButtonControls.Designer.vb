Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblExpandDetails As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents ctToolBarTelephony As System.Windows.Forms.ToolStrip
    Friend WithEvents btnMenu16GoBack As System.Windows.Forms.Button
    Friend WithEvents btnMenu17GoForward As System.Windows.Forms.Button
    Friend WithEvents ctToolBarModifiers As System.Windows.Forms.ToolStrip
    Friend WithEvents btnMenu18GoBackModifier As System.Windows.Forms.Button
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend WithEvents tlpPanelPhoto As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pictContactImg As System.Windows.Forms.PictureBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents btnMoreProd As System.Windows.Forms.Button
    Friend WithEvents btnMenu1Payment As System.Windows.Forms.Button
    Friend WithEvents PanelButon1 As System.Windows.Forms.Panel
    Friend WithEvents PanelButon2 As System.Windows.Forms.Panel
    Friend WithEvents btnPrd05 As System.Windows.Forms.Button
    Friend WithEvents btnPrd04 As System.Windows.Forms.Button
    Friend WithEvents btnPrd03 As System.Windows.Forms.Button
    Friend WithEvents btnPrd02 As System.Windows.Forms.Button
    Friend WithEvents btnPrd01 As System.Windows.Forms.Button
    Friend WithEvents btnPrd12 As System.Windows.Forms.Button
    Friend WithEvents btnPrd11 As System.Windows.Forms.Button
    Friend WithEvents btnPrd10 As System.Windows.Forms.Button
    Friend WithEvents btnPrd09 As System.Windows.Forms.Button
    Friend WithEvents btnPrd08 As System.Windows.Forms.Button
    Friend WithEvents btnPrd07 As System.Windows.Forms.Button
    Friend WithEvents btnPrd06 As System.Windows.Forms.Button
    Friend WithEvents btnPrd24 As System.Windows.Forms.Button
    Friend WithEvents btnPrd26 As System.Windows.Forms.Button
    Friend WithEvents btnPrd25 As System.Windows.Forms.Button
    Friend WithEvents btnPrd23 As System.Windows.Forms.Button
    Friend WithEvents btnPrd22 As System.Windows.Forms.Button
    Friend WithEvents btnPrd21 As System.Windows.Forms.Button
    Friend WithEvents btnPrd20 As System.Windows.Forms.Button
    Friend WithEvents btnPrd19 As System.Windows.Forms.Button
    Friend WithEvents btnPrd18 As System.Windows.Forms.Button
    Friend WithEvents btnPrd17 As System.Windows.Forms.Button
    Friend WithEvents btnPrd16 As System.Windows.Forms.Button
    Friend WithEvents btnPrd15 As System.Windows.Forms.Button
    Friend WithEvents btnPrd14 As System.Windows.Forms.Button
    Friend WithEvents btnPrd13 As System.Windows.Forms.Button
    Friend WithEvents btnPrd30 As System.Windows.Forms.Button
    Friend WithEvents btnPrd36 As System.Windows.Forms.Button
    Friend WithEvents btnPrd35 As System.Windows.Forms.Button
    Friend WithEvents btnPrd34 As System.Windows.Forms.Button
    Friend WithEvents btnPrd33 As System.Windows.Forms.Button
    Friend WithEvents btnPrd32 As System.Windows.Forms.Button
    Friend WithEvents btnPrd31 As System.Windows.Forms.Button
    Friend WithEvents btnPrd29 As System.Windows.Forms.Button
    Friend WithEvents btnPrd28 As System.Windows.Forms.Button
    Friend WithEvents btnPrd27 As System.Windows.Forms.Button

End Class
