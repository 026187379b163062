Partial Class frmDBEingabe
    Inherits System.Windows.Forms.Form
    Friend WithEvents butLizenzLeeren As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblchkOffline As System.Windows.Forms.Label
    Friend WithEvents lbltxtPfadOffline As System.Windows.Forms.Label
    Friend WithEvents panEinzelplatzPfad As System.Windows.Forms.Panel
    Friend WithEvents panSeitennavigation As System.Windows.Forms.Panel
    Friend WithEvents butNavNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butNavPrev As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtIDArt As System.Windows.Forms.TextBox
    Friend WithEvents txtIDINTProduktgruppe As System.Windows.Forms.TextBox
    Friend WithEvents txtProduktgruppe As System.Windows.Forms.TextBox
    Friend WithEvents lblProduktgruppe As System.Windows.Forms.Label
    Friend WithEvents txtLizenzanzahl As System.Windows.Forms.TextBox
    Friend WithEvents txtIDAnzahl As System.Windows.Forms.TextBox
    Friend WithEvents txtAnzahlMax As System.Windows.Forms.TextBox
    Friend WithEvents txtIDLizenzen As System.Windows.Forms.TextBox
    Friend WithEvents butNavNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtAnzahlAktuell As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents lblSchreibrechte As System.Windows.Forms.Label
    Friend WithEvents lblSchreibrechte2 As System.Windows.Forms.Label
    Friend WithEvents lblSchreibrechte1 As System.Windows.Forms.Label
End Class
