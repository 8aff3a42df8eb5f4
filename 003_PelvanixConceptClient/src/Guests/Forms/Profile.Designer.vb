Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars

Namespace Guests.Forms
Partial Public Class Profile
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents lnkKeyDateAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSpouseName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtChildren As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPrefInterests As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefNewspaper As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefCustom3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefCustom2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefCustom1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefCustom4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefMeal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefBeverage As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefAllergies As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefSeating As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefService As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUserField4 As System.Windows.Forms.Label
    Friend WithEvents lblUserField3 As System.Windows.Forms.Label
    Friend WithEvents lblUserField2 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblUserField1 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gridHistory As DevExpress.XtraGrid.GridControl
#End Region

End Class
End Namespace
