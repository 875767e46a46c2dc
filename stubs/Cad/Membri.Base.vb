' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Class DXFLettore
Protected Overridable Sub LettoLayer(ByVal la As Global.OmniaIS.Dxf.DXFLayer)
End Sub
Protected Overridable Sub LettoBlock(ByVal bl As Global.OmniaIS.Dxf.DXFBlock)
End Sub
Protected Overridable Sub LettoEntInsert(ByVal e As Global.OmniaIS.Dxf.DXFEntInsert)
End Sub
Protected Overridable Sub LettoEntLine(ByVal e As Global.OmniaIS.Dxf.DXFEntLine)
End Sub
Protected Overridable Sub LettoEntCircle(ByVal e As Global.OmniaIS.Dxf.DXFEntCircle)
End Sub
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrMiniCad
Public Event ISCadMouseClick(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs)
Public Event ISCadMouseDoubleClick(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs)
Public Event ISCadMouseMove(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CadElemento
Public Overridable ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
        Return Nothing
    End Get
End Property
Public Overridable Function StileUsa(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    Return Nothing
End Function
Public Overridable Sub StileSostituisci(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
End Sub
Public Overridable Sub StileAssegna(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer)
End Sub
Public Overridable ReadOnly Property PcNum() As Integer
    Get
        Return Nothing
    End Get
End Property
Public Overridable ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
    Get
        Return Nothing
    End Get
End Property
Public Overridable Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
    Return Nothing
End Function
Public Overridable ReadOnly Property PmNum() As Integer
    Get
        Return Nothing
    End Get
End Property
Public Overridable ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
    Get
        Return Nothing
    End Get
End Property
Public Overridable ReadOnly Property PtRot() As OmniaIS.G2dPunto
    Get
        Return Nothing
    End Get
End Property
Public Overridable ReadOnly Property PtRotAttivo() As Boolean
    Get
        Return Nothing
    End Get
End Property
Public Overridable Function PtRotImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
    Return Nothing
End Function
Public Overridable ReadOnly Property PtTra() As OmniaIS.G2dPunto
    Get
        Return Nothing
    End Get
End Property
Public Overridable ReadOnly Property PtTraAttivo() As Boolean
    Get
        Return Nothing
    End Get
End Property
Public Overridable Function PtTraImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
    Return Nothing
End Function
Public Overridable Function Limiti() As OmniaIS.G2dRett
    Return Nothing
End Function
Public Overridable Function Limiti(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As OmniaIS.G2dRett
    Return Nothing
End Function
Public Overridable ReadOnly Property InfoStringa() As String
    Get
        Return Nothing
    End Get
End Property
Public Overridable Function InfoStringaPunto( ByRef pf As OmniaIS.G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
    Return Nothing
End Function
Public Overridable Function Distanza(ByVal p0 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Double
    Return Nothing
End Function
Protected Overridable Sub DisegnaElemento(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
End Sub
Public Overridable Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
End Sub
Public Overridable Function Interseca(ByVal lin As OmniaIS.IG2dLinea) As Boolean
    Return Nothing
End Function
Public Overridable Function Interseca(ByVal lin As OmniaIS.IG2dLinea, ByVal ip As OmniaIS.G2dInsPunti) As Integer
    Return Nothing
End Function
Public Overridable Function Interseca(ByVal ele As OmniaIS.CadElemento) As Boolean
    Return Nothing
End Function
Public Overridable Function Interseca(ByVal ele As OmniaIS.CadElemento, ByVal ip As OmniaIS.G2dInsPunti) As Integer
    Return Nothing
End Function
Public Overridable Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Boolean
    Return Nothing
End Function
Public Overridable Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal ip As OmniaIS.G2dInsPunti, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Integer
    Return Nothing
End Function
Public Overridable Function Proietta(ByVal p As OmniaIS.G2dPunto, ByRef ppr As OmniaIS.G2dPunto) As Boolean
    Return Nothing
End Function
Public Overridable Sub Trasforma(ByVal tr As OmniaIS.G2dTrasf)
End Sub
Public Overridable Function Clone() As OmniaIS.CadElemento
    Return Nothing
End Function
Public Overridable Property Colore() As System.Drawing.Color
    Get
        Return Nothing
    End Get
    Set(value As System.Drawing.Color)
    End Set
End Property
Public Overridable Property Allineamento() As OmniaIS.G2d.Allineamento
    Get
        Return Nothing
    End Get
    Set(value As OmniaIS.G2d.Allineamento)
    End Set
End Property
Public Overridable ReadOnly Property Nome() As String
    Get
        Return Nothing
    End Get
End Property
End Class
End Namespace
