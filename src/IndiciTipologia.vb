''' <summary>
''' Groups the point indices in a DBPalificate that share the configuration of a reference point,
''' storing them in ascending order. DefinisciPunti builds the group by testing each point against
''' the reference with the shared Corrisponde, which compares type, local reference values, layer
''' settings and the spt and cpt lists field by field. The public Corrisponde and Contiene then test
''' other points against the stored group, which stays empty until DefinisciPunti receives a
''' non-negative index.
''' </summary>
Friend Class IndiciTipologia

    'Punti maglia corrispondenti
    Private m_ipm() As Integer

    Friend Sub New()
        ReDim m_ipm(-1)

    End Sub

    'Ritorna il numero dei punti
    Friend ReadOnly Property NumeroPuntiMaglia() As Integer
        Get
            Return m_ipm.Length
        End Get
    End Property

    Default Friend ReadOnly Property PuntoMaglia(ByVal i As Integer) As Integer
        Get
            Return m_ipm(i)
        End Get
    End Property

    ''' <summary>
    ''' Tests ipm against the first stored index, the smallest after sorting, and returns False
    ''' while the group is empty.
    ''' </summary>
    Friend Function Corrisponde(ByVal db As DBPalificate, ByVal ipm As Integer) As Boolean
        Return Corrisponde(m_ipm, db, ipm)

    End Function

    Friend Function Contiene(ByVal ipm As Integer) As Boolean
        If m_ipm Is Nothing OrElse m_ipm.Length <= 0 Then Return False
        Dim i As Integer = Array.IndexOf(m_ipm, ipm)
        Return (i >= 0)
    End Function

    Friend Sub DefinisciPunti(ByVal db As DBPalificate, ByVal ipmp As Integer)
        ' A negative index clears the group instead of building one.
        If ipmp < 0 Then
            ReDim m_ipm(-1)
            Return
        End If
        Dim lipm As New List(Of Integer)
        lipm.Add(ipmp)

        ' Each candidate is compared with lipm(0), which stays ipmp until the sort below; for
        ' example, ipmp=3 with matches 1 and 5 gives [3,1,5], stored as [1,3,5].
        For i As Integer = 0 To db.pm2_nro - 1
            'Condizione di uguaglianza
            If i <> ipmp AndAlso Corrisponde(lipm, db, i) Then
                lipm.Add(i)
            End If
        Next
        lipm.Sort() ' Cerca di mantenere ordinati i punti precedentemente determinati.
        m_ipm = lipm.ToArray()
    End Sub

    Private Shared Function Corrisponde(ByVal mlipm As IList(Of Integer), ByVal db As DBPalificate, ByVal ipm As Integer) As Boolean
        If mlipm Is Nothing OrElse mlipm.Count <= 0 Then Return False

        'tipologia
        If db.pm2_tpa(mlipm(0)) <> db.pm2_tpa(ipm) Then Return False
        'sistema di riferimento locale
        If db.pm2_ipa(mlipm(0)) <> db.pm2_ipa(ipm) Then Return False
        If db.pm2_beta(mlipm(0)) <> db.pm2_beta(ipm) Then Return False
        If db.pm2_teta(mlipm(0)) <> db.pm2_teta(ipm) Then Return False

        'strati
        If db.pm2_ist(mlipm(0)) <> db.pm2_ist(ipm) Then Return False
        ' The layer count comes from the first point's ist, already checked equal to ipm's, so
        ' both points are read over the same range.
        For i As Integer = 0 To db.st2_strnro(db.pm2_ist(mlipm(0))) - 1
            If db.pm2_isqb(mlipm(0), i) <> db.pm2_isqb(ipm, i) Then Return False

            If db.pm2_isqs(mlipm(0), i) <> db.pm2_isqs(ipm, i) Then Return False
            If db.pm2_isra(mlipm(0), i) <> db.pm2_isra(ipm, i) Then Return False
            If db.pm2_istr(mlipm(0), i) <> db.pm2_istr(ipm, i) Then Return False

            If db.pm2_isks(mlipm(0), i) <> db.pm2_isks(ipm, i) Then Return False
        Next
        'spt
        If db.pm2_nspt(mlipm(0)) <> db.pm2_nspt(ipm) Then Return False
        ' The counts are compared before these loops so that both points' spt and cpt lists are
        ' read over the same length.
        For i As Integer = 0 To db.pm2_nspt(mlipm(0)) - 1
            If db.pm2_ispt(mlipm(0), i) <> db.pm2_ispt(ipm, i) Then Return False
        Next
        'cpt
        If db.pm2_ncpt(mlipm(0)) <> db.pm2_ncpt(ipm) Then Return False
        For i As Integer = 0 To db.pm2_ncpt(mlipm(0)) - 1
            If db.pm2_icpt(mlipm(0), i) <> db.pm2_icpt(ipm, i) Then Return False
        Next


        'risultato vero
        Return True
    End Function


End Class
