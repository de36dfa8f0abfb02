Imports CrystalDecisions.CrystalReports.Engine
Imports NineRays.Win.Widgets
Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

End Class
