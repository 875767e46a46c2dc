' Builds a single-layer example stratigraphy from a soil category, a top level and a thickness,
' and answers every stratigraphy query through it. The constructor fills one GeoStrPiana2d layer,
' from z0 down to z0 - hst, with fixed parameters chosen by category. Each IGeoStratigrafia member
' forwards unchanged to that layer set, and Altezza lets the thickness change later while the top
' stays fixed.
Imports OmniaIS

Imports System.Math

Friend Class PrxStratigrafiaEsempio
    Implements IGeoStratigrafia

#Region "ATTRIBUTI PRIVATI"

    ''' <summary>
    ''' Holds the one layer; all interface calls delegate to it.
    ''' </summary>
    Private m_st As GeoStrPiana2d


#End Region

#Region "COSTRUTTORE"

    ''' <summary>
    ''' The layer spans z0 down to z0 - hst, so hst = 10 with z0 = 0 gives StrZ1(0) = -10.
    ''' </summary>
    Friend Sub New(ByVal ct As ObteRo.CategoriaTerreno, ByVal z0 As Double, ByVal hst As Double)

        m_st = New GeoStrPiana2d
        m_st.StrNumero = 1
        m_st.StrZ0(0) = z0
        m_st.StrZ1(0) = z0 - hst

        Select Case ct

            ' Cohesive soil gets one pair Coe 0, Fi 20, one Su value 0.4 and no Qu values.
            Case CategoriaTerreno.Coesivo

                m_st.Strato(0).Terra.Tipo = Geo.TipoTerreno.TipoTerrenoCoesivo
                m_st.Strato(0).Terra.Nome = "Argilla"
                m_st.Strato(0).Terra.ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
                m_st.Strato(0).Terra.FiNumero = 1 : m_st.Strato(0).Terra.Coe(0) = 0.0 : m_st.Strato(0).Terra.Fi(0) = 20.0
                m_st.Strato(0).Terra.SuNumero = 1 : m_st.Strato(0).Terra.Su(0) = 0.4
                m_st.Strato(0).Terra.QuNumero = 0
                m_st.Strato(0).Terra.Gd = 0.0015 : m_st.Strato(0).Terra.Gt = 0.0017

            ' No Fi, Su or Qu values are set for organic soil; only its class and Gd and Gt are
            ' given.
            Case CategoriaTerreno.TerrenoOrganico

                m_st.Strato(0).Terra.Tipo = Geo.TipoTerreno.TipoTerrenoCoesivo
                m_st.Strato(0).Terra.Nome = "Terra organica"
                m_st.Strato(0).Terra.ClasseTerreno = New GeoClasseTerreno(GeoClasseTerreno.SUSottoGruppo.AM)
                m_st.Strato(0).Terra.FiNumero = 0 : m_st.Strato(0).Terra.SuNumero = 0 : m_st.Strato(0).Terra.QuNumero = 0
                m_st.Strato(0).Terra.Gd = 0.0015 : m_st.Strato(0).Terra.Gt = 0.0017

            ' Rock uses ClasseRoccia instead of ClasseTerreno and is the only case with a Qu value
            ' (50).
            Case CategoriaTerreno.Roccia

                m_st.Strato(0).Terra.Tipo = Geo.TipoTerreno.TipoTerrenoLapideo
                m_st.Strato(0).Terra.Nome = "Roccia"
                m_st.Strato(0).Terra.ClasseRoccia = GeoClasseRoccia.ClasseRocciaMediaResistenza
                m_st.Strato(0).Terra.FiNumero = 1 : m_st.Strato(0).Terra.Coe(0) = 0.0 : m_st.Strato(0).Terra.Fi(0) = 20.0
                m_st.Strato(0).Terra.SuNumero = 0
                m_st.Strato(0).Terra.QuNumero = 1 : m_st.Strato(0).Terra.Qu(0) = 50.0
                m_st.Strato(0).Terra.Gd = 0.0024 : m_st.Strato(0).Terra.Gt = 0.0024

            ' Any category not listed above falls here, with Fi 30 and no Su or Qu values.
            Case Else

                'Interpretata come sabbia.

                m_st.Strato(0).Terra.Tipo = Geo.TipoTerreno.TipoTerrenoCoesivo
                m_st.Strato(0).Terra.Nome = "Sabbia"
                m_st.Strato(0).Terra.ClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
                m_st.Strato(0).Terra.FiNumero = 1 : m_st.Strato(0).Terra.Coe(0) = 0.0 : m_st.Strato(0).Terra.Fi(0) = 30.0
                m_st.Strato(0).Terra.SuNumero = 0
                m_st.Strato(0).Terra.QuNumero = 0
                m_st.Strato(0).Terra.Gd = 0.0018 : m_st.Strato(0).Terra.Gt = 0.0021

        End Select


    End Sub

#End Region

#Region "[FriendPrxStratigrafiaEsempio]: PROPRIETA'"
    ''' <summary>
    ''' Thickness as top minus bottom. Setting it moves only the bottom: with z0 = 0, setting 5 puts
    ''' StrZ1(0) at -5.
    ''' </summary>
    Friend Property Altezza() As Double
        Get
            Return m_st.StrZ0(0) - m_st.StrZ1(0)
        End Get
        Set(ByVal value As Double)
            m_st.StrZ1(0) = m_st.StrZ0(0) - value
        End Set
    End Property


#End Region

#Region "[IGeoStratigrafia]: METODI"

    ''' <summary>
    ''' The interface members are Private, so they are reachable only through an IGeoStratigrafia
    ''' reference. Each one casts m_st to the interface, so the GeoStrPiana2d implementation
    ''' answers.
    ''' </summary>
    Private Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido Implements IGeoStratigrafia.FluidoPunto
        Dim ifl As IGeoStratigrafia = m_st
        Return ifl.FluidoPunto(x, y, z)
    End Function

    Private Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale Implements IGeoStratigrafia.SondaggioVerticale
        Dim iv As IGeoStratigrafia = m_st
        Return iv.SondaggioVerticale(x, y)
    End Function

    ''' <summary>
    ''' The five-argument overloads pass cgt and cgf through unchanged.
    ''' </summary>
    Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensPressNeut
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensPressNeut(x, y, z)
    End Function

    Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensPressNeut
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensPressNeut(x, y, z, cgt, cgf)
    End Function

    Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigma1h0(x, y, z)
    End Function

    Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigma1h0(x, y, z, cgt, cgf)
    End Function

    Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigma1v0(x, y, z)
    End Function

    Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigma1v0(x, y, z, cgt, cgf)
    End Function

    Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmah0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigmah0(x, y, z)
    End Function

    Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmah0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigmah0(x, y, z, cgt, cgf)
    End Function

    Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmav0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigmav0(x, y, z)
    End Function

    Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmav0
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TensSigmav0(x, y, z, cgt, cgf)
    End Function

    ''' <summary>
    ''' Returns whatever GeoStrPiana2d gives for the point, including points outside the single
    ''' layer.
    ''' </summary>
    Private Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno Implements IGeoStratigrafia.TerrenoPunto
        Dim iv As IGeoStratigrafia = m_st
        Return iv.TerrenoPunto(x, y, z)
    End Function

#End Region

End Class
