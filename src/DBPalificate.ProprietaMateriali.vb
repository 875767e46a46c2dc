' Resolves concrete, bar and steel material properties for the pile model, then fills two groups
' of wizard fields with starting values. Each property has one core no3_ntc08_* function that
' takes a material index. It reads the stored no2_n08_* entry, or, where that property checks the
' material's class entry and finds it nonzero, asks NorNTC14gen08 for that class's value. Thin
' wrappers map an element index ppal (plus pconc for the tv steel lookups) to a material index
' through the tc2_*, tm2_* and tv2_* lookups, while every tg wrapper passes material 0. Derived
' values such as fcd, fyd and ftd call other core functions, so a change to a base value flows
' into them.
Imports OmniaIS

Partial Friend Class DBPalificate

#Region "Materiali D.M. 2014"
    ''' <summary>
    ''' Class index 0 marks a material that carries its own value. Any other index makes the library
    ''' value for that class win, and the stored no2_n08_cls_fck entry is then not read.
    ''' </summary>
    Friend Function no3_ntc08_cls_fck_(ByVal pmat As Integer) As Double
        If (no2_n08_cls_cla(pmat) = 0) Then
            Return no2_n08_cls_fck(pmat)
        Else
            Return NorNTC14gen08.ClsFck(no2_n08_cls_cla(pmat))
        End If
    End Function
    ''' <summary>
    ''' The tc, tm and tv wrappers only translate the element index through tc2_cls, tm2_cls or
    ''' tv2_cls and forward the result. They add no checks, so ppal must be a valid index for that
    ''' lookup.
    ''' </summary>
    Friend Function no3_cls_tc_fck_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fck_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_fck_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fck_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_fck_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fck_(tv2_cls(ppal))
    End Function
    ''' <summary>
    ''' Neither ppal nor pconc is read. The result is always that of material 0, and the same holds
    ''' for every tg wrapper below.
    ''' </summary>
    Friend Function no3_cls_tg_fck_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_fck_(0)
    End Function

    ''' <summary>
    ''' For a class material only fck comes from the library. gc and acc are still read from the
    ''' stored table for pmat, because their core functions have no class branch.
    ''' </summary>
    Friend Function no3_ntc08_cls_fcd_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.ClsFcd(no3_ntc08_cls_fck_(pmat), no3_ntc08_cls_gc_(pmat), no3_ntc08_cls_acc_(pmat))
    End Function
    Friend Function no3_cls_tc_fcd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fcd_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_fcd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fcd_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_fcd_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_fcd_(0)
    End Function

    ''' <summary>
    ''' Combines the class-resolved fck with the stored gc of the same material. There is no tv
    ''' wrapper for this value.
    ''' </summary>
    Friend Function no3_ntc08_cls_fbd_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.ClsFbd(no3_ntc08_cls_fck_(pmat), no3_ntc08_cls_gc_(pmat))
    End Function
    Friend Function no3_cls_tc_fbd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fbd_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_fbd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_fbd_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_fbd_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_fbd_(0)
    End Function

    ''' <summary>
    ''' In the class branch the value is derived from the library fck of that class, not looked up
    ''' by class directly.
    ''' </summary>
    Friend Function no3_ntc08_cls_ec2_(ByVal pmat As Integer) As Double
        If (no2_n08_cls_cla(pmat) = 0) Then
            Return no2_n08_cls_ec2(pmat)
        Else
            Return NorNTC14gen08.ClsEpsc2(NorNTC14gen08.ClsFck(no2_n08_cls_cla(pmat)))
        End If
    End Function
    Friend Function no3_cls_tc_ec2_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ec2_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_ec2_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ec2_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_ec2_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ec2_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_ec2_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_ec2_(0)
    End Function

    ''' <summary>
    ''' Follows the same pattern as ec2: a stored value for class 0, otherwise a library function
    ''' applied to the library fck of the class.
    ''' </summary>
    Friend Function no3_ntc08_cls_ecu_(ByVal pmat As Integer) As Double
        If (no2_n08_cls_cla(pmat) = 0) Then
            Return no2_n08_cls_ecu(pmat)
        Else
            Return NorNTC14gen08.ClsEpscu(NorNTC14gen08.ClsFck(no2_n08_cls_cla(pmat)))
        End If
    End Function
    Friend Function no3_cls_tc_ecu_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ecu_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_ecu_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ecu_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_ecu_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_ecu_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_ecu_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_ecu_(0)
    End Function

    ''' <summary>
    ''' gc has no class branch and always comes from the table, even for class materials. fcd and
    ''' fbd inherit this.
    ''' </summary>
    Friend Function no3_ntc08_cls_gc_(ByVal pmat As Integer) As Double
        Return no2_n08_cls_gc(pmat)
    End Function
    Friend Function no3_cls_tc_gc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_gc_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_gc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_gc_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_gc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_gc_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_gc_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_gc_(0)
    End Function

    Friend Function no3_ntc08_cls_acc_(ByVal pmat As Integer) As Double
        Return no2_n08_cls_acc(pmat)
    End Function
    Friend Function no3_cls_tc_acc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_acc_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_acc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_acc_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_acc_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_acc_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_acc_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_acc_(0)
    End Function

    ''' <summary>
    ''' Both branches go through ClsEcm and differ only in where fck comes from. For a custom
    ''' material, editing no2_n08_cls_fck(pmat) therefore also changes this modulus.
    ''' </summary>
    Friend Function no3_ntc08_cls_Ecm_(ByVal pmat As Integer) As Double
        If (no2_n08_cls_cla(pmat) = 0) Then
            Return NorNTC14gen08.ClsEcm(no2_n08_cls_fck(pmat))
        Else
            Return NorNTC14gen08.ClsEcm(NorNTC14gen08.ClsFck(no2_n08_cls_cla(pmat)))
        End If
    End Function
    Friend Function no3_cls_tc_Ecm_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_Ecm_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_Ecm_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_Ecm_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_Ecm_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_Ecm_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_Ecm_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_Ecm_(0)
    End Function

    ''' <summary>
    ''' Pairs the resolved Ecm with the stored nu of the same material, so nu is taken from the
    ''' table even for class materials. Only tc and tg wrappers exist for this property.
    ''' </summary>
    Friend Function no3_ntc08_cls_Gcm_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.ClsG(
            no3_ntc08_cls_Ecm_(pmat),
            no2_n08_cls_nu(pmat))
    End Function
    Friend Function no3_cls_tc_Gcm_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_Gcm_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_Gcm_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_Gcm_(0)
    End Function

    Friend Function no3_ntc08_cls_pesovol_(ByVal pmat As Integer) As Double
        Return no2_n08_cls_pv(pmat)
    End Function
    Friend Function no3_cls_tc_pesovol_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_pesovol_(tc2_cls(ppal))
    End Function
    Friend Function no3_cls_tm_pesovol_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_pesovol_(tm2_cls(ppal))
    End Function
    Friend Function no3_cls_tv_pesovol_(ByVal ppal As Integer) As Double
        Return no3_ntc08_cls_pesovol_(tv2_cls(ppal))
    End Function
    Friend Function no3_cls_tg_pesovol_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_cls_pesovol_(0)
    End Function

    ''' <summary>
    ''' Bar properties use the tc2_bar lookup for their tc wrappers and material 0 for their tg
    ''' wrappers. No tm or tv wrappers are provided for bars.
    ''' </summary>
    Friend Function no3_ntc08_bar_pesovol_(ByVal pmat As Integer) As Double
        Return no2_n08_bar_pv(pmat)
    End Function
    Friend Function no3_bar_tc_pesovol_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_pesovol_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_pesovol_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_pesovol_(0)
    End Function

    ''' <summary>
    ''' As with concrete, class 0 reads the stored fyk, and any other class asks BarFyk using the
    ''' class index.
    ''' </summary>
    Friend Function no3_ntc08_bar_fyk_(ByVal pmat As Integer) As Double
        If (no2_n08_bar_cla(pmat) = 0) Then
            Return no2_n08_bar_fyk(pmat)
        Else
            Return NorNTC14gen08.BarFyk(no2_n08_bar_cla(pmat))
        End If
    End Function
    Friend Function no3_bar_tc_fyk_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_fyk_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_fyk_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_fyk_(0)
    End Function

    ''' <summary>
    ''' Takes the class-resolved fyk and the stored gs. gs has no class branch, so the divisor-side
    ''' input always comes from the table.
    ''' </summary>
    Friend Function no3_ntc08_bar_fyd_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.BarFyd(no3_ntc08_bar_fyk_(pmat), no3_ntc08_bar_gs_(pmat))
    End Function
    Friend Function no3_bar_tc_fyd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_fyd_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_fyd_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_fyd_(0)
    End Function

    ''' <summary>
    ''' The stored euk is read only for class 0. Otherwise BarEpsuk is given the class index
    ''' directly.
    ''' </summary>
    Friend Function no3_ntc08_bar_euk_(ByVal pmat As Integer) As Double
        If (no2_n08_bar_cla(pmat) = 0) Then
            Return no2_n08_bar_euk(pmat)
        Else
            Return NorNTC14gen08.BarEpsuk(no2_n08_bar_cla(pmat))
        End If
    End Function
    Friend Function no3_bar_tc_euk_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_euk_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_euk_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_euk_(0)
    End Function

    ''' <summary>
    ''' ftfyk is read only from the table, whatever the class.
    ''' </summary>
    Friend Function no3_ntc08_bar_ftfyk_(ByVal pmat As Integer) As Double
        Return no2_n08_bar_ftfyk(pmat)
    End Function
    Friend Function no3_bar_tc_ftfyk_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_ftfyk_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_ftfyk_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_ftfyk_(0)
    End Function

    ''' <summary>
    ''' BarFtk receives three things: the resolved fyk, the stored ftfyk and the raw class index.
    ''' For a custom material that third argument is 0.
    ''' </summary>
    Friend Function no3_ntc08_bar_ftk_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.BarFtk(
            no3_ntc08_bar_fyk_(pmat),
            no3_ntc08_bar_ftfyk_(pmat),
            no2_n08_bar_cla(pmat))
    End Function
    Friend Function no3_bar_tc_ftk_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_ftk_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_ftk_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_ftk_(0)
    End Function

    ''' <summary>
    ''' Chains through ftk, which itself depends on fyk, ftfyk and the class, and adds the stored
    ''' gs. Changing any of those four inputs moves this result.
    ''' </summary>
    Friend Function no3_ntc08_bar_ftd_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.BarFtd(no3_ntc08_bar_ftk_(pmat), no3_ntc08_bar_gs_(pmat))
    End Function
    Friend Function no3_bar_tc_ftd_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_ftd_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_ftd_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_ftd_(0)
    End Function

    ''' <summary>
    ''' The bar modulus is read straight from no2_n08_bar_me, with no class branch.
    ''' </summary>
    Friend Function no3_ntc08_bar_Es_(ByVal pmat As Integer) As Double
        Return no2_n08_bar_me(pmat)
    End Function
    Friend Function no3_bar_tc_Es_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_Es_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_Es_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_Es_(0)
    End Function

    Friend Function no3_ntc08_bar_gs_(ByVal pmat As Integer) As Double
        Return no2_n08_bar_gs(pmat)
    End Function
    Friend Function no3_bar_tc_gs_(ByVal ppal As Integer) As Double
        Return no3_ntc08_bar_gs_(tc2_bar(ppal))
    End Function
    Friend Function no3_bar_tg_gs_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_bar_gs_(0)
    End Function

    ''' <summary>
    ''' Steel wrappers use tm2_acc for tm. The tv wrappers need both ppal and pconc because
    ''' tv2_conacc and tv2_conacs are indexed by that pair, and the spi variants read tv2_conacs.
    ''' </summary>
    Friend Function no3_ntc08_acc_pesovol_(ByVal pmat As Integer) As Double
        Return no2_n08_acc_pv(pmat)
    End Function
    Friend Function no3_acc_tm_pesovol_(ByVal ppal As Integer) As Double
        Return no3_ntc08_acc_pesovol_(tm2_acc(ppal))
    End Function
    Friend Function no3_acc_tv_pesovol_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_pesovol_(tv2_conacc(ppal, pconc))
    End Function
    Friend Function no3_acc_tv_spi_pesovol_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_pesovol_(tv2_conacs(ppal, pconc))
    End Function
    Friend Function no3_acc_tg_pesovol_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_pesovol_(0)
    End Function

    ''' <summary>
    ''' For every nonzero class the result is the single constant AccE, the same whichever class is
    ''' chosen. Only custom materials can have their own modulus.
    ''' </summary>
    Friend Function no3_ntc08_acc_E_(ByVal pmat As Integer) As Double
        If (no2_n08_acc_cla(pmat) = 0) Then
            Return no2_n08_acc_me(pmat)
        Else
            Return NorNTC14gen08.AccE
        End If
    End Function
    Friend Function no3_acc_tm_E_(ByVal ppal As Integer) As Double
        Return no3_ntc08_acc_E_(tm2_acc(ppal))
    End Function
    Friend Function no3_acc_tv_E_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_E_(tv2_conacc(ppal, pconc))
    End Function
    Friend Function no3_acc_tv_spi_E_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_E_(tv2_conacs(ppal, pconc))
    End Function
    Friend Function no3_acc_tg_E_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_E_(0)
    End Function

    ''' <summary>
    ''' Combines the resolved E with the stored nu. A class material therefore gets AccE paired with
    ''' its own table nu.
    ''' </summary>
    Friend Function no3_ntc08_acc_G_(ByVal pmat As Integer) As Double
        Return NorNTC14gen08.AccG(
            no3_ntc08_acc_E_(pmat),
            no2_n08_acc_nu(pmat))
    End Function
    Friend Function no3_acc_tm_G_(ByVal ppal As Integer) As Double
        Return no3_ntc08_acc_G_(tm2_acc(ppal))
    End Function
    Friend Function no3_acc_tv_G_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_G_(tv2_conacc(ppal, pconc))
    End Function
    Friend Function no3_acc_tv_spi_G_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_G_(tv2_conacs(ppal, pconc))
    End Function
    Friend Function no3_acc_tg_G_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_G_(0)
    End Function

    ''' <summary>
    ''' For a custom material the two thickness bands pick between two stored values, fyk0 and fyk1.
    ''' For a class material spes is handed unchanged to AccFyk.
    ''' </summary>
    Friend Function no3_ntc08_acc_fyk_(ByVal pmat As Integer, ByVal spes As NorNTC14gen08.SpessoreProfiloAcc) As Double
        If (no2_n08_acc_cla(pmat) = 0) Then
            Select Case spes
                Case NorNTC14gen08.SpessoreProfiloAcc.t04
                    Return no2_n08_acc_fyk0(pmat)
                Case NorNTC14gen08.SpessoreProfiloAcc.t48
                    Return no2_n08_acc_fyk1(pmat)
                ' Any other SpessoreProfiloAcc value gives 0 for a custom material.
                Case Else
                    Return 0.0#
            End Select
        Else
            Return NorNTC14gen08.AccFyk(no2_n08_acc_cla(pmat), spes)
        End If
    End Function
    ''' <summary>
    ''' Maps a numeric thickness to a band. For example, 3.9 gives t04, 4.0 and 8.0 give t48, and
    ''' 8.1 returns 0 without consulting the material.
    ''' </summary>
    Friend Function no3_ntc08_acc_fyk_(ByVal pmat As Integer, ByVal spes As Double) As Double
        If (spes >= 0 AndAlso spes < 4) Then
            Return no3_ntc08_acc_fyk_(pmat, NorNTC14gen08.SpessoreProfiloAcc.t04)
        ElseIf (spes <= 8) Then
            Return no3_ntc08_acc_fyk_(pmat, NorNTC14gen08.SpessoreProfiloAcc.t48)
        Else
            Return 0.0#
        End If
    End Function
    Friend Function no3_acc_tm_fyk_(ByVal ppal As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyk_(tm2_acc(ppal), spes)
    End Function
    Friend Function no3_acc_tv_fyk_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyk_(tv2_conacc(ppal, pconc), spes)
    End Function
    Friend Function no3_acc_tv_spi_fyk_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyk_(tv2_conacs(ppal, pconc), spes)
    End Function
    Friend Function no3_acc_tg_fyk_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyk_(0, spes)
    End Function

    ''' <summary>
    ''' gm0 comes only from the table. fyd_versez reads the same table entry directly rather than
    ''' calling this function.
    ''' </summary>
    Friend Function no3_ntc08_acc_gm0_(ByVal pmat As Integer) As Double
        Return no2_n08_acc_gm0(pmat)
    End Function
    Friend Function no3_acc_tm_gm0_(ByVal ppal As Integer) As Double
        Return no3_ntc08_acc_gm0_(tm2_acc(ppal))
    End Function
    Friend Function no3_acc_tv_gm0_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_gm0_(tv2_conacc(ppal, pconc))
    End Function
    Friend Function no3_acc_tv_spi_gm0_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_gm0_(tv2_conacs(ppal, pconc))
    End Function
    Friend Function no3_acc_tg_gm0_(ByVal ppal As Integer, ByVal pconc As Integer) As Double
        Return no3_ntc08_acc_gm0_(0)
    End Function

    ''' <summary>
    ''' Repeats the 0/4/8 banding inline for custom materials instead of calling the fyk overloads.
    ''' For example, a custom material with spes = 6 gives AccFyd(fyk1, gm0), and spes = 9 gives 0.
    ''' </summary>
    Friend Function no3_ntc08_acc_fyd_versez_(ByVal pmat As Integer, ByVal spes As Double) As Double
        If (no2_n08_acc_cla(pmat) = 0) Then
            If (spes >= 0 AndAlso spes < 4) Then
                Return NorNTC14gen08.AccFyd(no2_n08_acc_fyk0(pmat), no2_n08_acc_gm0(pmat))
            ElseIf (spes <= 8) Then
                Return NorNTC14gen08.AccFyd(no2_n08_acc_fyk1(pmat), no2_n08_acc_gm0(pmat))
            Else
                Return 0.0#
            End If
        Else
            ' The class branch skips the local banding and passes the numeric spes straight to
            ' AccFyk. Only custom materials get the explicit 0 above 8 from this function.
            Dim fyk As Double = NorNTC14gen08.AccFyk(no2_n08_acc_cla(pmat), spes)
            Return NorNTC14gen08.AccFyd(fyk, no2_n08_acc_gm0(pmat))
        End If
    End Function
    Friend Function no3_acc_tm_fyd_versez_(ByVal ppal As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyd_versez_(tm2_acc(ppal), spes)
    End Function
    Friend Function no3_acc_tv_fyd_versez_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyd_versez_(tv2_conacc(ppal, pconc), spes)
    End Function
    Friend Function no3_acc_tv_spi_fyd_versez_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyd_versez_(tv2_conacs(ppal, pconc), spes)
    End Function
    Friend Function no3_acc_tg_fyd_versez_(ByVal ppal As Integer, ByVal pconc As Integer, ByVal spes As Double) As Double
        Return no3_ntc08_acc_fyd_versez_(0, spes)
    End Function

    ''' <summary>
    ''' The threshold is no2_n08_arm_pmals1n times dp. For example, with pmals1n at 10 and dp at 20
    ''' the threshold is 200, so distp = 250 takes the first branch and distp = 150 the second.
    ''' </summary>
    Friend Function no3_ntc08_armlon_pmin_sism_(ByVal dp As Double, ByVal distp As Double) As Double
        ' Stays 0 when no applicable flag is set.
        Dim res As Double = 0
        If (distp > no2_n08_arm_pmals1n * dp) Then
            ' Above the threshold only pmals0 can apply, and pmals1 is ignored even if its flag is
            ' set.
            If (no2_n08_arm_pmals0a) Then res = no2_n08_arm_pmals0
        ElseIf (no2_n08_arm_pmals1a) Then
            res = no2_n08_arm_pmals1
        ElseIf (no2_n08_arm_pmals0a) Then
            res = no2_n08_arm_pmals0
        End If
        Return res
    End Function
#End Region

    ''' <summary>
    ''' Resets the wz2_t01 fields to fixed defaults. It only assigns values and reads nothing, so
    ''' calling it again restores the same state.
    ''' </summary>
    Friend Sub wz3_predef_0()
        wz2_t01_nf = String.Empty
        wz2_t01_csa = True
        wz2_t01_csv = 1.0#

        wz2_t01_ndc = 2
        wz2_t01_iobsv = 0
        wz2_t01_teb = True
        wz2_t01_nmel = 300
        wz2_t01_icsc = 1

        wz2_t01_icul = False
        wz2_t01_icvl = "0"
        wz2_t01_icuc = False
        wz2_t01_icvc = Drawing.Color.White
        wz2_t01_icvc = Drawing.Color.Black

        wz2_t01_ilad = True
        wz2_t01_ilad_d = 80
        wz2_t01_icfl = False
        ' The x and y limits form a symmetric window from -10000 to +10000, with the minimum
        ' assigned before the maximum on each axis.
        wz2_t01_icfl_x0 = -10000
        wz2_t01_icfl_x1 = +10000
        wz2_t01_icfl_y0 = -10000
        wz2_t01_icfl_y1 = +10000
        wz2_t01_icfd = True
        ' Sets the default range with its minimum of 10 below its maximum of 150.
        wz2_t01_icfd_min = 10.0#
        wz2_t01_icfd_max = 150.0#
    End Sub
    ''' <summary>
    ''' Resets the wz2_t02 fields to defaults. The array elements written here assume the arrays
    ''' already hold at least five entries, since indexes 0 to 4 are assigned without resizing.
    ''' </summary>
    Friend Sub wz3_predef_1()
        ' npa = 1 matches the single entry filled at index 0 of tpa and ipa.
        wz2_t02_npa = 1
        wz2_t02_tpa(0) = Module1.TipoPalo.PaloCircolareCA
        wz2_t02_ipa(0) = 0
        wz2_t02_ist = 0
        wz2_t02_isp = 0
        wz2_t02_icp = 0
        ' lc_n counts the five preset layouts filled at indexes 0 to 4. Each label's count equals
        ' nr × nc, for example 3 × 3 = 9 for the second preset.
        wz2_t02_lc_n = 5
        wz2_t02_lc_no(0) = "2x2, 4 pali"
        wz2_t02_lc_nr(0) = 2
        wz2_t02_lc_nc(0) = 2
        wz2_t02_lc_no(1) = "3x3, 9 pali"
        wz2_t02_lc_nr(1) = 3
        wz2_t02_lc_nc(1) = 3
        wz2_t02_lc_no(2) = "4x4, 16 pali"
        wz2_t02_lc_nr(2) = 4
        wz2_t02_lc_nc(2) = 4
        wz2_t02_lc_no(3) = "5x5, 25 pali"
        wz2_t02_lc_nr(3) = 5
        wz2_t02_lc_nc(3) = 5
        wz2_t02_lc_no(4) = "6x6, 36 pali"
        wz2_t02_lc_nr(4) = 6
        wz2_t02_lc_nc(4) = 6
        wz2_t02_fz = 0.0#
        wz2_t02_flz = 50
        wz2_t02_flx = 1000
        wz2_t02_fly = 900
        wz2_t02_fp = 40
        ' The slu and sle groups each get an nd value paired with a cpp factor: 60000 with 1.3 and
        ' 45000 with 1.0.
        wz2_t02_slu_nd = 60000
        wz2_t02_slu_cpp = 1.3
        wz2_t02_sle_nd = 45000
        wz2_t02_sle_cpp = 1.0#
    End Sub
End Class
