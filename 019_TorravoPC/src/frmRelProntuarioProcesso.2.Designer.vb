Partial Friend Class frmRelProntuarioProcesso
	Inherits PrilaLio.SUForm

	Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton

	Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton

End Class
