' Two commands on a CtrMiniCad window each read the points PuntoRealeInfSin and PuntoRealeSupDes
' and pass them to the dialog's AttivaPali. The first passes True and the second False. Apart from
' that flag and their Nome, the two classes are identical.
Option Explicit On

Imports OmniaIS
Imports ISGeotecnica

Class CmdSelezionaPaliAttivaPali
    Inherits AppComandoFinestraMinicad
    ''' <summary>
    ''' The dialog that owns the piles; the command acts only through it.
    ''' </summary>
    Dim m_d As DlgSelezionaPali
    Friend Sub New(ByVal d As DlgSelezionaPali, ByVal c As CtrMiniCad)
        MyBase.New(c, True, False)
        m_d = d
    End Sub
    Public Overrides ReadOnly Property Nome As String
        Get
            Return "Attiva Pali"
        End Get
    End Property
    Protected Overrides Function OnEsegui() As String
        Dim vi As G2dPunto = PuntoRealeInfSin
        Dim vf As G2dPunto = PuntoRealeSupDes
        ' The True flag makes this the activating variant.
        Call m_d.AttivaPali(vi, vf, True)
        ' An empty result string is returned on every run.
        Return String.Empty
    End Function
    Public Overrides Function PuoSospendere(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
        Return False
    End Function
    Public Overrides Function PuoEssereSospeso(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
        Return True
    End Function
End Class
Class CmdSelezionaPaliDisattivaPali
    Inherits AppComandoFinestraMinicad
    Dim m_d As DlgSelezionaPali
    Friend Sub New(ByVal d As DlgSelezionaPali, ByVal c As CtrMiniCad)
        MyBase.New(c, True, False)
        m_d = d
    End Sub
    Public Overrides ReadOnly Property Nome As String
        Get
            Return "Disattiva Pali"
        End Get
    End Property
    Protected Overrides Function OnEsegui() As String
        Dim vi As G2dPunto = PuntoRealeInfSin
        Dim vf As G2dPunto = PuntoRealeSupDes
        ' The False flag is the only difference from the activating command.
        Call m_d.AttivaPali(vi, vf, False)
        Return String.Empty
    End Function
    Public Overrides Function PuoSospendere(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
        Return False
    End Function
    Public Overrides Function PuoEssereSospeso(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
        Return True
    End Function
End Class
