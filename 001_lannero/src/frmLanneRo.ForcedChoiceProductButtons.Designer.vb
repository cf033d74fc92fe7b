Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnPrdFC27 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC26 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC25 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC24 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC23 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC22 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC21 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC20 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC19 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC18 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC17 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC16 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC15 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC14 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC13 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC12 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC11 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC10 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC09 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC08 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC07 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC06 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC05 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC04 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC03 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC02 As System.Windows.Forms.Button
    Friend WithEvents btnPrdFC01 As System.Windows.Forms.Button
    Friend WithEvents btnMenu22ForwardFC As System.Windows.Forms.Button
    Friend WithEvents btnMenu21BackFC As System.Windows.Forms.Button
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents lblHInfo17OptDisplay As System.Windows.Forms.Label
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
End Class
