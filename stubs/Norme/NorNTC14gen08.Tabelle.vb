' Stand-in for the maker's library (OmniaIS): the partial-factor tables of NTC chapter 6 (6.2.I, 6.2.II,
' 6.4.II, 6.4.IV, 6.4.VI, 6.6.I, 6.6.III) with their NTC 2008 code values, editable.
Namespace OmniaIS

    Partial Public Class NorNTC14gen08

        ''' <summary>A code table shown as a grid: fixed rows, or rows of pairs that can be added (Variabile).</summary>
        Public MustInherit Class TabellaNorma
            Protected ReadOnly m_v As New List(Of Double())
            Private ReadOnly m_titolo As String, m_colonne As String(), m_righe As String()
            Protected Sub New(ByVal titolo As String, ByVal colonne As String(), ByVal righe As String())
                m_titolo = titolo : m_colonne = colonne : m_righe = righe
                Predefiniti()
            End Sub
            Public ReadOnly Property Titolo As String
                Get
                    Return m_titolo
                End Get
            End Property
            Public Function Colonne() As String()
                Return m_colonne
            End Function
            ''' <summary>Row labels (fixed tables) or Nothing (tables of pairs).</summary>
            Public Function Righe() As String()
                Return m_righe
            End Function
            Public ReadOnly Property Variabile As Boolean
                Get
                    Return Righe() Is Nothing
                End Get
            End Property
            Protected MustOverride Sub Predefiniti()
            Protected Sub Riga(ByVal ParamArray v As Double())
                m_v.Add(v)
            End Sub
            Public Sub ImpostaValoriPredefiniti()
                m_v.Clear()
                Predefiniti()
            End Sub
            ''' <summary>All factors 1 (in tables of pairs the count column n is kept).</summary>
            Public Sub ImpostaValoriUnitari()
                Dim c0 As Integer = If(Variabile, 1, 0)
                For Each r As Double() In m_v
                    For c As Integer = c0 To r.Length - 1
                        r(c) = 1.0
                    Next
                Next
            End Sub
            Public ReadOnly Property NumeroRighe As Integer
                Get
                    Return m_v.Count
                End Get
            End Property
            Public Property Valore(ByVal r As Integer, ByVal c As Integer) As Double
                Get
                    If r < 0 OrElse r >= m_v.Count Then Return 0
                    Return m_v(r)(c)
                End Get
                Set(ByVal v As Double)
                    If r >= m_v.Count Then NumeroRigheImposta(r + 1)
                    m_v(r)(c) = v
                End Set
            End Property
            Public Sub NumeroRigheImposta(ByVal n As Integer)
                n = Math.Max(0, n)
                While m_v.Count > n
                    m_v.RemoveAt(m_v.Count - 1)
                End While
                While m_v.Count < n
                    m_v.Add(New Double(Colonne().Length - 1) {})
                End While
            End Sub
        End Class

        ''' <summary>Table 6.2.I: partial factors of the actions (EQU, A1 = STR, A2 = GEO).</summary>
        Public Class TabellaCap6p2pI
            Inherits TabellaNorma
            Public Sub New()
                MyBase.New("Tab. 6.2.I - Coefficienti parziali per le azioni", {"EQU", "A1 (STR)", "A2 (GEO)"},
                           {"γG1 favorevole", "γG1 sfavorevole", "γG2 favorevole", "γG2 sfavorevole", "γQi favorevole", "γQi sfavorevole"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(0.9, 1.0, 1.0) : Riga(1.1, 1.3, 1.0)
                Riga(0.0, 0.0, 0.0)
                Riga(1.5, 1.5, 1.3)
                Riga(0.0, 0.0, 0.0) : Riga(1.5, 1.5, 1.3)
            End Sub
            Public Property GammaG1(ByVal eff As TipoEffetto, ByVal slu As TipoSLU) As Double
                Get
                    Return Valore(CInt(eff), CInt(slu))
                End Get
                Set(ByVal v As Double)
                    Valore(CInt(eff), CInt(slu)) = v
                End Set
            End Property
            Public Property GammaG2(ByVal eff As TipoEffetto, ByVal slu As TipoSLU) As Double
                Get
                    Return Valore(2 + CInt(eff), CInt(slu))
                End Get
                Set(ByVal v As Double)
                    Valore(2 + CInt(eff), CInt(slu)) = v
                End Set
            End Property
            Public Property GammaQ(ByVal eff As TipoEffetto, ByVal slu As TipoSLU) As Double
                Get
                    Return Valore(4 + CInt(eff), CInt(slu))
                End Get
                Set(ByVal v As Double)
                    Valore(4 + CInt(eff), CInt(slu)) = v
                End Set
            End Property
        End Class

        ''' <summary>Table 6.2.II: partial factors of the soil parameters (M1, M2).</summary>
        Public Class TabellaCap6p2pII
            Inherits TabellaNorma
            Public Sub New()
                MyBase.New("Tab. 6.2.II - Coefficienti parziali per i parametri geotecnici del terreno", {"M1", "M2"},
                           {"γφ' (tan φ'k)", "γc' (c'k)", "γcu (cuk)", "γqu (qu)", "γγ (peso unità di volume)"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(1.0, 1.25) : Riga(1.0, 1.25) : Riga(1.0, 1.4) : Riga(1.0, 1.6) : Riga(1.0, 1.0)
            End Sub
            Public Property GammaFi(ByVal col As ColonnaMateriale) As Double
                Get
                    Return Valore(0, CInt(col))
                End Get
                Set(ByVal v As Double)
                    Valore(0, CInt(col)) = v
                End Set
            End Property
            Public Property GammaCoe(ByVal col As ColonnaMateriale) As Double
                Get
                    Return Valore(1, CInt(col))
                End Get
                Set(ByVal v As Double)
                    Valore(1, CInt(col)) = v
                End Set
            End Property
            Public Property GammaSu(ByVal col As ColonnaMateriale) As Double
                Get
                    Return Valore(2, CInt(col))
                End Get
                Set(ByVal v As Double)
                    Valore(2, CInt(col)) = v
                End Set
            End Property
            Public Property GammaQu(ByVal col As ColonnaMateriale) As Double
                Get
                    Return Valore(3, CInt(col))
                End Get
                Set(ByVal v As Double)
                    Valore(3, CInt(col)) = v
                End Set
            End Property
            Public Property GammaGt(ByVal col As ColonnaMateriale) As Double
                Get
                    Return Valore(4, CInt(col))
                End Get
                Set(ByVal v As Double)
                    Valore(4, CInt(col)) = v
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Table 6.4.II: partial factors of the resistances of axially loaded piles, rows per pile kind
        ''' (driven = Inf, bored = Tri, CFA = Eli) and resistance (base, shaft in compression, total, shaft in tension).
        ''' </summary>
        Public Class TabellaCap6p4pII
            Inherits TabellaNorma
            Public Sub New()
                MyBase.New("Tab. 6.4.II - Coefficienti parziali per le resistenze di pali soggetti a carichi assiali", {"R1", "R2", "R3"},
                           {"γb base - infissi", "γs laterale compr. - infissi", "γt totale - infissi", "γst laterale traz. - infissi",
                            "γb base - trivellati", "γs laterale compr. - trivellati", "γt totale - trivellati", "γst laterale traz. - trivellati",
                            "γb base - elica continua", "γs laterale compr. - elica continua", "γt totale - elica continua", "γst laterale traz. - elica continua"})
            End Sub
            Protected Overrides Sub Predefiniti()
                ' infissi, trivellati, elica continua: R1, R2, R3
                Dim t As Double(,) = {{1.0, 1.45, 1.15}, {1.0, 1.45, 1.15}, {1.0, 1.45, 1.15}, {1.0, 1.6, 1.25},
                                      {1.0, 1.7, 1.35}, {1.0, 1.45, 1.15}, {1.0, 1.6, 1.3}, {1.0, 1.6, 1.25},
                                      {1.0, 1.6, 1.3}, {1.0, 1.45, 1.15}, {1.0, 1.55, 1.25}, {1.0, 1.6, 1.25}}
                For r As Integer = 0 To 11
                    Riga(t(r, 0), t(r, 1), t(r, 2))
                Next
            End Sub
            Private Property G(ByVal r As Integer, ByVal c As ColonnaResistenza) As Double
                Get
                    Return Valore(r, CInt(c))
                End Get
                Set(ByVal v As Double)
                    Valore(r, CInt(c)) = v
                End Set
            End Property
            Public Property GammaBInf(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(0, c)
                End Get
                Set(ByVal v As Double)
                    G(0, c) = v
                End Set
            End Property
            Public Property GammaSInf(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(1, c)
                End Get
                Set(ByVal v As Double)
                    G(1, c) = v
                End Set
            End Property
            Public Property GammaTInf(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(2, c)
                End Get
                Set(ByVal v As Double)
                    G(2, c) = v
                End Set
            End Property
            Public Property GammaStInf(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(3, c)
                End Get
                Set(ByVal v As Double)
                    G(3, c) = v
                End Set
            End Property
            Public Property GammaBTri(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(4, c)
                End Get
                Set(ByVal v As Double)
                    G(4, c) = v
                End Set
            End Property
            Public Property GammaSTri(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(5, c)
                End Get
                Set(ByVal v As Double)
                    G(5, c) = v
                End Set
            End Property
            Public Property GammaTTri(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(6, c)
                End Get
                Set(ByVal v As Double)
                    G(6, c) = v
                End Set
            End Property
            Public Property GammaStTri(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(7, c)
                End Get
                Set(ByVal v As Double)
                    G(7, c) = v
                End Set
            End Property
            Public Property GammaBEli(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(8, c)
                End Get
                Set(ByVal v As Double)
                    G(8, c) = v
                End Set
            End Property
            Public Property GammaSEli(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(9, c)
                End Get
                Set(ByVal v As Double)
                    G(9, c) = v
                End Set
            End Property
            Public Property GammaTEli(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(10, c)
                End Get
                Set(ByVal v As Double)
                    G(10, c) = v
                End Set
            End Property
            Public Property GammaStEli(ByVal c As ColonnaResistenza) As Double
                Get
                    Return G(11, c)
                End Get
                Set(ByVal v As Double)
                    G(11, c) = v
                End Set
            End Property
        End Class

        ''' <summary>A table of (n, factor, factor) rows: number of verticals and two correlation factors.</summary>
        Public MustInherit Class TabellaCoppie
            Inherits TabellaNorma
            Protected Sub New(ByVal titolo As String, ByVal colonne As String())
                MyBase.New(titolo, colonne, Nothing)
            End Sub
            Public Property NumeroCoppie As Integer
                Get
                    Return NumeroRighe
                End Get
                Set(ByVal v As Integer)
                    NumeroRigheImposta(v)
                End Set
            End Property
            Public Property N(ByVal i As Integer) As Double
                Get
                    Return Valore(i, 0)
                End Get
                Set(ByVal v As Double)
                    Valore(i, 0) = v
                End Set
            End Property
        End Class

        ''' <summary>Table 6.4.IV: correlation factors xi3 (mean) and xi4 (minimum) by number of verticals.</summary>
        Public Class TabellaCap6p4pIV
            Inherits TabellaCoppie
            Public Sub New()
                MyBase.New("Tab. 6.4.IV - Fattori di correlazione ξ per il numero di verticali indagate", {"n", "ξ3", "ξ4"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(1, 1.7, 1.7) : Riga(2, 1.65, 1.55) : Riga(3, 1.6, 1.48) : Riga(4, 1.55, 1.42)
                Riga(5, 1.5, 1.34) : Riga(7, 1.45, 1.28) : Riga(10, 1.4, 1.21)
            End Sub
            Public Property Csi3(ByVal i As Integer) As Double
                Get
                    Return Valore(i, 1)
                End Get
                Set(ByVal v As Double)
                    Valore(i, 1) = v
                End Set
            End Property
            Public Property Csi4(ByVal i As Integer) As Double
                Get
                    Return Valore(i, 2)
                End Get
                Set(ByVal v As Double)
                    Valore(i, 2) = v
                End Set
            End Property
        End Class

        ''' <summary>Table 6.4.VI: partial factor of the transverse resistance of piles.</summary>
        Public Class TabellaCap6p4pVI
            Inherits TabellaNorma
            Public Sub New()
                MyBase.New("Tab. 6.4.VI - Coefficiente parziale γT per pali soggetti a carichi trasversali", {"R1", "R2", "R3"},
                           {"γT"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(1.0, 1.6, 1.3)
            End Sub
            Public Property GammaT(ByVal c As ColonnaResistenza) As Double
                Get
                    Return Valore(0, CInt(c))
                End Get
                Set(ByVal v As Double)
                    Valore(0, CInt(c)) = v
                End Set
            End Property
        End Class

        ''' <summary>Table 6.6.I: partial factors of the resistance of ground anchors (temporary, permanent).</summary>
        Public Class TabellaCap6p6pI
            Inherits TabellaNorma
            Public Sub New()
                MyBase.New("Tab. 6.6.I - Coefficienti parziali per la resistenza degli ancoraggi", {"R3"},
                           {"γRa,t temporanei", "γRa,p permanenti"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(1.1) : Riga(1.2)
            End Sub
            Public Property GammaTem As Double
                Get
                    Return Valore(0, 0)
                End Get
                Set(ByVal v As Double)
                    Valore(0, 0) = v
                End Set
            End Property
            Public Property GammaPer As Double
                Get
                    Return Valore(1, 0)
                End Get
                Set(ByVal v As Double)
                    Valore(1, 0) = v
                End Set
            End Property
        End Class

        ''' <summary>Table 6.6.III: correlation factors xia3 (mean) and xia4 (minimum) for anchors.</summary>
        Public Class TabellaCap6p6pIII
            Inherits TabellaCoppie
            Public Sub New()
                MyBase.New("Tab. 6.6.III - Fattori di correlazione ξa per gli ancoraggi", {"n", "ξa3", "ξa4"})
            End Sub
            Protected Overrides Sub Predefiniti()
                Riga(1, 1.8, 1.8) : Riga(2, 1.75, 1.7) : Riga(3, 1.7, 1.65) : Riga(4, 1.65, 1.6) : Riga(5, 1.6, 1.55)
            End Sub
            Public Property CsiA3(ByVal i As Integer) As Double
                Get
                    Return Valore(i, 1)
                End Get
                Set(ByVal v As Double)
                    Valore(i, 1) = v
                End Set
            End Property
            Public Property CsiA4(ByVal i As Integer) As Double
                Get
                    Return Valore(i, 2)
                End Get
                Set(ByVal v As Double)
                    Valore(i, 2) = v
                End Set
            End Property
        End Class

        ' Code tables with the values of this edition (a new copy each time).
        Public Shared ReadOnly Property TabCap6p2pI As TabellaCap6p2pI
            Get
                Return New TabellaCap6p2pI()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p2pII As TabellaCap6p2pII
            Get
                Return New TabellaCap6p2pII()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p4pII As TabellaCap6p4pII
            Get
                Return New TabellaCap6p4pII()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p4pIV As TabellaCap6p4pIV
            Get
                Return New TabellaCap6p4pIV()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p4pVI As TabellaCap6p4pVI
            Get
                Return New TabellaCap6p4pVI()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p6pI As TabellaCap6p6pI
            Get
                Return New TabellaCap6p6pI()
            End Get
        End Property
        Public Shared ReadOnly Property TabCap6p6pIII As TabellaCap6p6pIII
            Get
                Return New TabellaCap6p6pIII()
            End Get
        End Property

    End Class

End Namespace
