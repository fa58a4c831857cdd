Partial Public Class DM2200MasterFrm
	Inherits System.Windows.Forms.Form
#Region "Designer Variables"
#End Region
End Class
