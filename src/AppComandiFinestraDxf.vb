''' <summary>
''' Two window commands for the Minicad control take the real lower-left and upper-right points of
''' the command's window from the base class and hand them to the dialog's AttivaPali. One passes
''' True and the other False. The dialog does the rest of the work. Each command answers False to
''' PuoSospendere and True to PuoEssereSospeso.
''' </summary>
Friend Class CmdImportaDxfAttivaPali
	Inherits Global.OmniaIS.AppComandoFinestraMinicad
	'
	Private m_d As DlgImportaDxf
	'
	Friend Sub New(ByVal d As DlgImportaDxf, ByVal c As Global.OmniaIS.CtrMiniCad)
		MyBase.New(c, True, False)
		m_d = d
	End Sub
	'
	Public Overrides ReadOnly Property Nome() As String
		Get
			Return ("Attiva Pali")
		End Get
	End Property
	'
	Protected Overrides Function OnEsegui() As String
		' Both corners come from inherited properties, so they reflect whatever area the base
		' command captured before OnEsegui runs.
		Dim pi As Global.OmniaIS.G2dPunto = PuntoRealeInfSin
		Dim ps As Global.OmniaIS.G2dPunto = PuntoRealeSupDes
		m_d.AttivaPali(pi, ps, True)
		Return (String.Empty)
	End Function
	'
	Public Overrides Function PuoSospendere(ByVal info As Global.OmniaIS.IAppCmdInformazioni) As Boolean
		Return (False)
	End Function
	'
	Public Overrides Function PuoEssereSospeso(ByVal info As Global.OmniaIS.IAppCmdInformazioni) As Boolean
		Return (True)
	End Function
	'
End Class
'
Friend Class CmdImportaDxfDisattivaPali
	Inherits Global.OmniaIS.AppComandoFinestraMinicad
	'
	Private m_d As DlgImportaDxf
	'
	Friend Sub New(ByVal d As DlgImportaDxf, ByVal c As Global.OmniaIS.CtrMiniCad)
		MyBase.New(c, True, False)
		m_d = d
	End Sub
	'
	Public Overrides ReadOnly Property Nome() As String
		Get
			Return ("Disattiva Pali")
		End Get
	End Property
	'
	Protected Overrides Function OnEsegui() As String
		Dim pi As Global.OmniaIS.G2dPunto = PuntoRealeInfSin
		Dim ps As Global.OmniaIS.G2dPunto = PuntoRealeSupDes
		' Passing False is the only difference from CmdImportaDxfAttivaPali.
		m_d.AttivaPali(pi, ps, False)
		Return (String.Empty)
	End Function
	'
	Public Overrides Function PuoSospendere(ByVal info As Global.OmniaIS.IAppCmdInformazioni) As Boolean
		Return (False)
	End Function
	'
	Public Overrides Function PuoEssereSospeso(ByVal info As Global.OmniaIS.IAppCmdInformazioni) As Boolean
		Return (True)
	End Function
	'
End Class
