''' <summary>
''' Each class wraps a DBPalificate and the index of one item (a pile, a stratigraphy, an SPT or CPT
''' test, or a calculation sheet), and its ToString asks that database for the item's name, so an
''' instance shows a readable name wherever it is turned into text. No name is copied at
''' construction; the name is fetched again on every ToString call, so it follows later changes in
''' the database. Type and index come from the constructor or the properties and are passed on
''' unchecked, so a caller must keep them in range for the database.
''' </summary>
Friend Class PrxLstPalo
    Private m_db As DBPalificate
    Private m_tp As TipoPalo
    ''' <summary>
    ''' Index of the pile within the group given by m_tp; the pair (m_tp, m_ip) identifies the pile
    ''' in every database call.
    ''' </summary>
    Private m_ip As Int32

    Friend Sub New(ByVal db As DBPalificate, ByVal tp As TipoPalo, ByVal ip As Int32)
        m_db = db
        m_tp = tp
        m_ip = ip
    End Sub

    Friend Property Tipo() As TipoPalo
        Get
            Return m_tp
        End Get
        Set(ByVal value As TipoPalo)
            m_tp = value
        End Set
    End Property

    Friend Property Indice() As Int32
        Get
            Return m_ip
        End Get
        Set(ByVal value As Int32)
            m_ip = value
        End Set
    End Property

    ''' <summary>
    ''' Converts between the per-type index pair and a single global index by calling the database
    ''' in both directions; nothing is cached here.
    ''' </summary>
    Friend Property IndiceGlobale() As Int32
        Get
            Return m_db.tp3_indice_globale_(m_tp, m_ip)
        End Get
        Set(ByVal value As Int32)
            ' The setter assigns no field of this object directly; it hands the value with the
            ' current type and index to tp3_indice_parziale.
            m_db.tp3_indice_parziale(value, m_tp, m_ip)
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return m_db.tp3_nome_palo_(m_tp, m_ip, True, False)
    End Function
End Class

''' <summary>
''' Works like the pile wrapper but keeps an index alone, since a stratigraphy is looked up without
''' a type.
''' </summary>
Friend Class PrxLstStratigrafia
    Private m_db As DBPalificate
    Private m_is As Int32


    Friend Sub New(ByVal db As DBPalificate, ByVal ist As Int32)
        m_db = db
        m_is = ist
    End Sub

    Friend Property Indice() As Int32
        Get
            Return m_is
        End Get
        Set(ByVal value As Int32)
            m_is = value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return m_db.st3_nome_stratigrafia_(m_is, True, False)
    End Function
End Class

Friend Class PrxLstProvaSpt
    Private m_db As DBPalificate
    Private m_is As Int32


    Friend Sub New(ByVal db As DBPalificate, ByVal ist As Int32)
        m_db = db
        m_is = ist
    End Sub

    Friend Property Indice() As Int32
        Get
            Return m_is
        End Get
        Set(ByVal value As Int32)
            m_is = value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return m_db.ps3_nome_prova_(m_is, True, False)
    End Function
End Class

Friend Class PrxLstProvaCpt
    Private m_db As DBPalificate
    Private m_is As Int32


    Friend Sub New(ByVal db As DBPalificate, ByVal ist As Int32)
        m_db = db
        m_is = ist
    End Sub

    Friend Property Indice() As Int32
        Get
            Return m_is
        End Get
        Set(ByVal value As Int32)
            m_is = value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return m_db.pc3_nome_prova_(m_is, True, False)
    End Function
End Class

Friend Class PrxLstSchedaCalcolo
    Private m_db As DBPalificate
    Private m_ts As TipoSchedaCalcolo
    Private m_is As Int32

    Friend Sub New(ByVal db As DBPalificate, ByVal tsc As TipoSchedaCalcolo, ByVal isc As Int32)
        m_db = db
        m_ts = tsc
        m_is = isc
    End Sub

    Friend Property Tipo() As TipoSchedaCalcolo
        Get
            Return m_ts
        End Get
        Set(ByVal value As TipoSchedaCalcolo)
            m_ts = value
        End Set
    End Property

    Friend Property Indice() As Int32
        Get
            Return m_is
        End Get
        Set(ByVal value As Int32)
            m_is = value
        End Set
    End Property


    Public Overrides Function ToString() As String
        ' Picks the database name function that matches the sheet type; each one receives the same
        ' index and the same two flags.
        Select Case m_ts
            Case TipoSchedaCalcolo.Qb
                Return m_db.qb3_nome_scheda_(m_is, True, False)
            Case TipoSchedaCalcolo.Qs
                Return m_db.qs3_nome_scheda_(m_is, True, False)
            Case TipoSchedaCalcolo.Ra
                Return m_db.ra3_nome_scheda_(m_is, True, False)
            Case TipoSchedaCalcolo.Tr
                Return m_db.tr3_nome_scheda_(m_is, True, False)
            Case TipoSchedaCalcolo.Ks
                Return m_db.ks3_nome_scheda_(m_is, True, False)
            ' Any type other than the five handled yields this fixed text rather than an error.
            Case Else
                Return "Nessuna scheda"

        End Select
    End Function

End Class
