' Stand-in for the maker's library (OmniaIS): NTC 2008 material records (concrete, reinforcing bars,
' structural steel). Choosing a class fills the strengths and moduli of that class. Stresses in daN/cm2, unit weights in daN/cm3 (shown in MPa and kN/m3).
Namespace OmniaIS

    Partial Public Class NorNTC14gen08

        ''' <summary>A material record a generic editor can show: class list, named numeric fields.</summary>
        Public MustInherit Class DatiMateriale
            Public Nome As String = ""
            ''' <summary>Names of the classes, index = class value (0 = ND, user-defined).</summary>
            Public MustOverride Function NomiClassi() As String()
            Public MustOverride Property IndiceClasse As Integer
            ''' <summary>Label, unit and scale (stored value / shown value) of each numeric field.</summary>
            Private ReadOnly m_campi As String(), m_unita As String(), m_scala As Double()
            Protected Sub New(ByVal campi As String(), ByVal unita As String(), ByVal scala As Double())
                m_campi = campi : m_unita = unita : m_scala = scala
            End Sub
            Public Function Campi() As String()
                Return m_campi
            End Function
            Public Function Unita() As String()
                Return m_unita
            End Function
            Public Function Scala() As Double()
                Return m_scala
            End Function
            Public MustOverride Property Campo(ByVal i As Integer) As Double
            ''' <summary>Fields set by the class (read-only when a class is chosen).</summary>
            Public MustOverride Function CampoDaClasse(ByVal i As Integer) As Boolean
        End Class

        ''' <summary>Concrete: Fck [daN/cm2], strains in percent, partial factor, long-term coefficient, unit weight [daN/cm3].</summary>
        Public Class DatiCls
            Inherits DatiMateriale
            Public Sub New()
                MyBase.New({"fck", "εc2", "εcu", "ν", "γc", "αcc", "Peso vol."},
                           {"MPa", "%", "%", "", "", "", "kN/m³"},
                           {10, 1, 1, 1, 1, 1, 0.0001})
            End Sub
            Private m_classe As ClasseCLS = ClasseCLS.C25_30
            Public Fck As Double = 250, Epsc2 As Double = 0.2, Epscu As Double = 0.35, Nu As Double = 0.2
            Public Gammac As Double = 1.5, Alfacc As Double = 0.85, PesoVol As Double = 0.0025
            ''' <summary>Setting a class other than ND sets Fck and the strains of that class.</summary>
            Public Property Classe As ClasseCLS
                Get
                    Return m_classe
                End Get
                Set(ByVal value As ClasseCLS)
                    m_classe = value
                    If value <> ClasseCLS.ND Then
                        Fck = ClsFck(value) : Epsc2 = ClsEpsc2(Fck) : Epscu = ClsEpscu(Fck) : Nome = ClsNome(value)
                    End If
                End Set
            End Property
            Public Overrides Function NomiClassi() As String()
                Return [Enum].GetValues(GetType(ClasseCLS)).Cast(Of ClasseCLS)().Select(Function(c) ClsNome(c)).ToArray()
            End Function
            Public Overrides Property IndiceClasse As Integer
                Get
                    Return CInt(Classe)
                End Get
                Set(ByVal value As Integer)
                    Classe = CType(value, ClasseCLS)
                End Set
            End Property
            Public Overrides Property Campo(ByVal i As Integer) As Double
                Get
                    Select Case i
                        Case 0 : Return Fck
                        Case 1 : Return Epsc2
                        Case 2 : Return Epscu
                        Case 3 : Return Nu
                        Case 4 : Return Gammac
                        Case 5 : Return Alfacc
                        Case Else : Return PesoVol
                    End Select
                End Get
                Set(ByVal v As Double)
                    Select Case i
                        Case 0 : Fck = v
                        Case 1 : Epsc2 = v
                        Case 2 : Epscu = v
                        Case 3 : Nu = v
                        Case 4 : Gammac = v
                        Case 5 : Alfacc = v
                        Case Else : PesoVol = v
                    End Select
                End Set
            End Property
            Public Overrides Function CampoDaClasse(ByVal i As Integer) As Boolean
                Return Classe <> ClasseCLS.ND AndAlso i <= 2
            End Function
        End Class

        ''' <summary>Reinforcing bars: Fyk and Es [daN/cm2], Epsuk as a fraction, (ft/fy)k, partial factor, unit weight [daN/cm3].</summary>
        Public Class DatiBar
            Inherits DatiMateriale
            Public Sub New()
                MyBase.New({"fyk", "εuk", "(ft/fy)k", "Es", "γs", "Peso vol."},
                           {"MPa", "", "", "MPa", "", "kN/m³"},
                           {10, 1, 1, 10, 1, 0.0001})
            End Sub
            Private m_classe As ClasseBar = ClasseBar.ACQ
            Public TipoLeggeCostitutiva As TipoLeggeCostitutivaBar = TipoLeggeCostitutivaBar.ElasticoPerfettamentePlastico
            Public Fyk As Double = 4500, Epsuk As Double = 0.075, FtFyk As Double = 1.15, Es As Double = 2000000
            Public Gammas As Double = 1.15, PesoVol As Double = 0.00785
            Public Property Classe As ClasseBar
                Get
                    Return m_classe
                End Get
                Set(ByVal value As ClasseBar)
                    m_classe = value
                    If value <> ClasseBar.ND Then
                        Fyk = BarFyk(value) : Epsuk = BarEpsuk(value) : FtFyk = BarFtk(Fyk, FtFyk, value) / Fyk : Nome = BarNome(value)
                    End If
                End Set
            End Property
            Public Overrides Function NomiClassi() As String()
                Return [Enum].GetValues(GetType(ClasseBar)).Cast(Of ClasseBar)().Distinct().Select(Function(c) BarNome(c)).ToArray()
            End Function
            Public Overrides Property IndiceClasse As Integer
                Get
                    Return CInt(Classe)
                End Get
                Set(ByVal value As Integer)
                    Classe = CType(value, ClasseBar)
                End Set
            End Property
            Public Overrides Property Campo(ByVal i As Integer) As Double
                Get
                    Select Case i
                        Case 0 : Return Fyk
                        Case 1 : Return Epsuk
                        Case 2 : Return FtFyk
                        Case 3 : Return Es
                        Case 4 : Return Gammas
                        Case Else : Return PesoVol
                    End Select
                End Get
                Set(ByVal v As Double)
                    Select Case i
                        Case 0 : Fyk = v
                        Case 1 : Epsuk = v
                        Case 2 : FtFyk = v
                        Case 3 : Es = v
                        Case 4 : Gammas = v
                        Case Else : PesoVol = v
                    End Select
                End Set
            End Property
            Public Overrides Function CampoDaClasse(ByVal i As Integer) As Boolean
                Return Classe <> ClasseBar.ND AndAlso i <= 2
            End Function
        End Class

        ''' <summary>Structural steel: Fyk and Ftk per thickness band, E [daN/cm2], partial factors gM0..gM3, unit weight [daN/cm3].</summary>
        Public Class DatiAcc
            Inherits DatiMateriale
            Public Sub New()
                MyBase.New({"fyk (t≤40mm)", "fyk (40<t≤80mm)", "ftk (t≤40mm)", "ftk (40<t≤80mm)", "E", "ν", "γM0", "γM1", "γM2", "γM3", "Peso vol."},
                           {"MPa", "MPa", "MPa", "MPa", "MPa", "", "", "", "", "", "kN/m³"},
                           {10, 10, 10, 10, 10, 1, 1, 1, 1, 1, 0.0001})
            End Sub
            Private m_classe As ClasseAcc = ClasseAcc.S355
            Public NomeNorma As String = "UNI EN 10025-2"
            Private ReadOnly m_fyk As Double() = {3550, 3350}
            Private ReadOnly m_ftk As Double() = {5100, 4700}
            Public E As Double = 2100000, Nu As Double = 0.3
            Public TipoProfilo As TipoProfiloAcc = TipoProfiloAcc.Laminato
            Public GammaM0 As Double = 1.05, GammaM1 As Double = 1.05, GammaM2 As Double = 1.25, GammaM3 As Double = 1.25
            Public PesoVol As Double = 0.00785
            Public Property Fyk(ByVal sp As SpessoreProfiloAcc) As Double
                Get
                    Return m_fyk(If(sp = SpessoreProfiloAcc.sp1, 1, 0))
                End Get
                Set(ByVal v As Double)
                    m_fyk(If(sp = SpessoreProfiloAcc.sp1, 1, 0)) = v
                End Set
            End Property
            Public Property Ftk(ByVal sp As SpessoreProfiloAcc) As Double
                Get
                    Return m_ftk(If(sp = SpessoreProfiloAcc.sp1, 1, 0))
                End Get
                Set(ByVal v As Double)
                    m_ftk(If(sp = SpessoreProfiloAcc.sp1, 1, 0)) = v
                End Set
            End Property
            Public Property Classe As ClasseAcc
                Get
                    Return m_classe
                End Get
                Set(ByVal value As ClasseAcc)
                    m_classe = value
                    If value <> ClasseAcc.ND Then
                        For k As Integer = 0 To 1
                            m_fyk(k) = AccFyk(value, CType(k, SpessoreProfiloAcc))
                            m_ftk(k) = AccFtk(value, CType(k, SpessoreProfiloAcc))
                        Next
                        E = AccE : Nome = AccNome(value)
                    End If
                End Set
            End Property
            Public Overrides Function NomiClassi() As String()
                Return [Enum].GetValues(GetType(ClasseAcc)).Cast(Of ClasseAcc)().Select(Function(c) AccNome(c)).ToArray()
            End Function
            Public Overrides Property IndiceClasse As Integer
                Get
                    Return CInt(Classe)
                End Get
                Set(ByVal value As Integer)
                    Classe = CType(value, ClasseAcc)
                End Set
            End Property
            Public Overrides Property Campo(ByVal i As Integer) As Double
                Get
                    Select Case i
                        Case 0, 1 : Return m_fyk(i)
                        Case 2, 3 : Return m_ftk(i - 2)
                        Case 4 : Return E
                        Case 5 : Return Nu
                        Case 6 : Return GammaM0
                        Case 7 : Return GammaM1
                        Case 8 : Return GammaM2
                        Case 9 : Return GammaM3
                        Case Else : Return PesoVol
                    End Select
                End Get
                Set(ByVal v As Double)
                    Select Case i
                        Case 0, 1 : m_fyk(i) = v
                        Case 2, 3 : m_ftk(i - 2) = v
                        Case 4 : E = v
                        Case 5 : Nu = v
                        Case 6 : GammaM0 = v
                        Case 7 : GammaM1 = v
                        Case 8 : GammaM2 = v
                        Case 9 : GammaM3 = v
                        Case Else : PesoVol = v
                    End Select
                End Set
            End Property
            Public Overrides Function CampoDaClasse(ByVal i As Integer) As Boolean
                Return Classe <> ClasseAcc.ND AndAlso i <= 4
            End Function
        End Class

    End Class

End Namespace
