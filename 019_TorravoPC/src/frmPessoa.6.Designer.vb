Partial Class frmPessoa
	Inherits PrilaLio.SUForm

	Public WithEvents lblTipoPessoa As PrilaLio.SULabel
	'IMAGELIST -------------------------
	Public WithEvents imgEmail_000_Control As System.Windows.Forms.ImageList
	Public WithEvents ImageList1_000_Control As System.Windows.Forms.ImageList
	Public WithEvents ImageList1_001_Control As System.Windows.Forms.ImageList
	Public WithEvents imgEmail_001_Control As System.Windows.Forms.ImageList
	Public WithEvents imgEmail_002_Control As System.Windows.Forms.ImageList
	Public WithEvents ImageList1_002_Control As System.Windows.Forms.ImageList

	Friend Enum Enum_Abas As Integer
		DADOS_CADASTRAIS = 0
		ENDERECO = 1
	End Enum

	Friend Enum Enum_AbasEndereco As Integer
		CORRESPONDENCIA = 0
		RESIDENCIAL = 1
		COMERCIAL = 2
	End Enum

End Class
