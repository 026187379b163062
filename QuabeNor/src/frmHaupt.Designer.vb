Imports VB = Microsoft.VisualBasic
Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    Friend WithEvents txtSuchen As System.Windows.Forms.TextBox

    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents butSetStichtag As System.Windows.Forms.Button
    Friend WithEvents tvVolltext As System.Windows.Forms.TreeView
    Friend WithEvents panVolltextTextbox As System.Windows.Forms.Panel
    Friend WithEvents repInh As C1.Win.C1Report.C1Report
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblUpdatedatum As System.Windows.Forms.Label
    Friend WithEvents picButton As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#End Region

End Class
