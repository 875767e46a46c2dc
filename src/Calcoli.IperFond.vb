' Copies one stratigraphy from DBPalificate (chosen by istr), plus a foundation's level, height
' and plan sides, into the input data of a ModIperFond or a ModCedoGran model. The SPT and CPT
' routines share imposta_cedogran_base for footprint, layers and water tables, then each adds only
' its own readings and method settings. Every public routine sets ControllaOgniDatoInserito to
' False before its first assignment and back to True after its last. Layer lists are rebuilt from
' empty on each call, and the deepest layer is extended to a depth tied to the foundation size.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports OmniaIS.ProGeo

Partial Friend Module Calcoli

    Friend Sub imposta_iperfond(ByVal db As DBPalificate, ByVal istr As Integer, _
        ByVal zif As Double, ByVal hstr As Double, ByVal lxstr As Double, ByVal lystr As Double, _
        ByVal ipf As ModIperFond)

        ' Any new assignment belongs between this line and the one that restores the flag, so it
        ' is made under the same setting as the rest.
        ipf.Dati.ControllaOgniDatoInserito = False

        '=================DATI GENERALI
        ipf.Dati.FonAltezza = hstr
        ' The centre and sides are set before the layer loop because the bottom of the last layer
        ' is computed by reading them back from ipf.Dati.
        ipf.Dati.FonCentro = New G3dPunto(0, 0, zif)
        ipf.Dati.FonForma = G2d.Forma.Rettangolo
        ipf.Dati.FonPesoDiVolumeFondazione = 0.0025
        ipf.Dati.FonPesoDiVolumeSottofondo = 0.0025
        ipf.Dati.FonRetLatoX = lxstr
        ipf.Dati.FonRetLatoY = lystr
        ipf.Dati.FonSottofondoAltezza = 0
        ipf.Dati.FonSottofondoFuoriuscita = 0

        ipf.Dati.McCapPorTrascuraCaricoLaterale = False
        ipf.Dati.McResScoBaseDeltaSuFi = 1
        ipf.Dati.McResScoBaseAderenzaSuCoe = 0
        ipf.Dati.McResScoBaseAderenzaSuSu = 0.4
        ipf.Dati.FonScostamentoPuntoSollecitazioni = G3dVettore.Zero

        '=====ADDENSAMENTO
        ipf.Dati.StrSvuota()
        Dim i As Integer
        Dim itt As Integer
        ' StrSvuota empties the list and each pass appends one layer before writing index i, so
        ' indices follow the stratigraphy order; with no layers in the database nothing is added.
        For i = 0 To db.st2_strnro(istr) - 1
            ipf.Dati.StrAggiungi()
            ipf.Dati.StrZ0(i) = db.st3_strato_z0_(istr, i)
            If i < db.st2_strnro(istr) - 1 Then
                ipf.Dati.StrZ1(i) = db.st3_strato_z1_(istr, i)
            Else
                ' Only the last layer's bottom becomes the lower of the stored bottom and the
                ' centre level minus ten times the larger side. Example: centre -1.5 and sides 2
                ' and 3 give -31.5, so a stored -20 is lowered to -31.5 while a stored -40 stays.
                ' A single-layer stratigraphy has that one layer extended.
                ipf.Dati.StrZ1(i) = Math.Min(db.st3_strato_z1_(istr, i), ipf.Dati.FonCentro.z - 10 * Math.Max(ipf.Dati.FonRetLatoX, ipf.Dati.FonRetLatoY))
            End If
            ' A layer only refers to a soil type through itt, so layers sharing a type receive
            ' identical names, classes, weights and strength averages.
            itt = db.st2_strtt(istr, i)
            ipf.Dati.StrNome(i) = db.tt2_nome(itt)
            ipf.Dati.StrTipo(i) = db.tt2_tip(itt)
            ipf.Dati.StrClasseTerreno(i) = New GeoClasseTerreno(db.tt2_tecl(itt))
            ipf.Dati.StrClasseRoccia(i) = New GeoClasseRoccia(db.tt2_rore(itt), db.tt2_roco(itt))
            ipf.Dati.StrGd(i) = db.tt2_gd(itt)
            ipf.Dati.StrGt(i) = db.tt2_gt(itt)
            ipf.Dati.StrCoe(i) = db.tt3_media_c(itt)
            ipf.Dati.StrFi(i) = db.tt3_media_fi(itt)
            ipf.Dati.StrSu(i) = db.tt3_media_su(itt)
            ' RQD is fixed at zero for every layer and is not read from the database.
            ipf.Dati.StrRQD(i) = 0
        Next i

        '=====FALDE
        ipf.Dati.FalNumero = db.st2_falnro(istr)
        Dim ifal As Integer
        For ifal = 0 To db.st2_falnro(istr) - 1
            ipf.Dati.FalAttiva(ifal) = db.st2_falatt(istr, ifal)
            ipf.Dati.FalZ0(ifal) = db.st2_falz0(istr, ifal)
            ipf.Dati.FalZ1(ifal) = db.st2_falz1(istr, ifal)
            ipf.Dati.FalGw(ifal) = db.st2_falgw(istr, ifal)
        Next ifal

        ipf.Dati.ControllaOgniDatoInserito = True

    End Sub

    Friend Sub imposta_cedogran_spt(ByVal db As DBPalificate, ByVal istr As Integer, ByVal ispt As Integer, _
        ByVal zif As Double, ByVal hstr As Double, ByVal lxstr As Double, ByVal lystr As Double, _
        ByVal cdg As ModCedoGran)

        cdg.Dati.ControllaOgniDatoInserito = False

        ' The shared geometry, layers and water tables are loaded first while checking is off; the
        ' SPT readings follow.
        imposta_cedogran_base(db, istr, zif, hstr, lxstr, lystr, cdg)

        cdg.Dati.SptNum = db.ps2_ptnro(ispt)
        For i As Integer = 0 To db.ps2_ptnro(ispt) - 1
            cdg.Dati.SptZ(i) = db.ps2_ptz(ispt, i)
            cdg.Dati.SptN(i) = db.ps2_ptn(ispt, i)
        Next i

        ' The CPT count is zeroed so only SPT readings remain, matching the single SPT method
        ' selected below.
        cdg.Dati.CptNum = 0

        cdg.Dati.InterpolaDatiProve = True

        cdg.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.SPT)
        cdg.Dati.MetBurApplicaFh = False
        cdg.Dati.MetBurApplicaFhHcomp = 0
        cdg.Dati.MetBurApplicaFs = True
        cdg.Dati.MetBurApplicaFt = False
        cdg.Dati.MetBurApplicaFtAnni = 30
        cdg.Dati.MetBurCarichiCiclici = False

        cdg.Dati.ControllaOgniDatoInserito = True

    End Sub

    Friend Sub imposta_cedogran_cpt(ByVal db As DBPalificate, ByVal istr As Integer, ByVal icpt As Integer, _
    ByVal zif As Double, ByVal hstr As Double, ByVal lxstr As Double, ByVal lystr As Double, _
    ByVal cdg As ModCedoGran)

        cdg.Dati.ControllaOgniDatoInserito = False

        imposta_cedogran_base(db, istr, zif, hstr, lxstr, lystr, cdg)

        ' Mirror of the SPT routine: the SPT count is zeroed and only cone readings are loaded.
        cdg.Dati.SptNum = 0
        cdg.Dati.CptNum = db.pc2_ptnro(icpt)
        For i As Integer = 0 To db.pc2_ptnro(icpt) - 1
            cdg.Dati.CptZ(i) = db.pc2_ptz(icpt, i)
            cdg.Dati.CptQc(i) = db.pc2_ptqc(icpt, i)
        Next i

        cdg.Dati.InterpolaDatiProve = True

        cdg.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.CPT)
        cdg.Dati.MetSchPasso = 2
        cdg.Dati.MetSchApplicaC2 = False
        cdg.Dati.MetSchApplicaC2Anni = 30

        cdg.Dati.ControllaOgniDatoInserito = True

    End Sub

    ''' <summary>
    ''' Does not change ControllaOgniDatoInserito; it relies on its caller having set it to False,
    ''' as both routines above do.
    ''' </summary>
    Private Sub imposta_cedogran_base(ByVal db As DBPalificate, ByVal istr As Integer, _
    ByVal zif As Double, ByVal hstr As Double, ByVal lxstr As Double, ByVal lystr As Double, _
    ByVal cdg As ModCedoGran)


        cdg.Dati.FonX0 = 0
        cdg.Dati.FonZ0 = zif
        ' The shorter side always becomes the base, whatever the orientation: lx = 4 and ly = 2
        ' give base 2 and length 4.
        cdg.Dati.FonRetBase = Math.Min(lxstr, lystr)
        cdg.Dati.FonRetLunghezza = Math.Max(lxstr, lystr)

        '=====ADDENSAMENTO
        cdg.Dati.StrSvuota()
        Dim i As Integer
        Dim itt As Integer
        For i = 0 To db.st2_strnro(istr) - 1
            cdg.Dati.StrAggiungi()
            cdg.Dati.StrZ0(i) = db.st3_strato_z0_(istr, i)
            If i < db.st2_strnro(istr) - 1 Then
                cdg.Dati.StrZ1(i) = db.st3_strato_z1_(istr, i)
            Else
                ' Same deepening rule as in imposta_iperfond. The larger of base and length equals
                ' the larger of lxstr and lystr, so both models get the same bottom for the same
                ' footing.
                cdg.Dati.StrZ1(i) = Math.Min(db.st3_strato_z1_(istr, i), cdg.Dati.FonZ0 - 10 * Math.Max(cdg.Dati.FonRetBase, cdg.Dati.FonRetLunghezza))
            End If
            itt = db.st2_strtt(istr, i)
            cdg.Dati.StrNome(i) = db.tt2_nome(itt)
            cdg.Dati.StrTipo(i) = db.tt2_tip(itt)
            cdg.Dati.StrClasseTerreno(i) = New GeoClasseTerreno(db.tt2_tecl(itt))
            cdg.Dati.StrClasseRoccia(i) = New GeoClasseRoccia(db.tt2_rore(itt), db.tt2_roco(itt))
            cdg.Dati.StrGd(i) = db.tt2_gd(itt)
            cdg.Dati.StrGt(i) = db.tt2_gt(itt)
            ' OCR is fixed at 1 for every layer and is not read from the database.
            cdg.Dati.StrOCR(i) = 1
        Next i

        '=====FALDE
        cdg.Dati.FalNumero = db.st2_falnro(istr)
        Dim ifal As Integer
        For ifal = 0 To db.st2_falnro(istr) - 1
            cdg.Dati.FalAttiva(ifal) = db.st2_falatt(istr, ifal)
            cdg.Dati.FalZ0(ifal) = db.st2_falz0(istr, ifal)
            cdg.Dati.FalZ1(ifal) = db.st2_falz1(istr, ifal)
            cdg.Dati.FalGw(ifal) = db.st2_falgw(istr, ifal)
        Next ifal

    End Sub

End Module
