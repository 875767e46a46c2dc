' Stand-in for the maker's library p_leggi3D: readers of the files of a 3D structural model in the working
' folder, used by File > Aggiorna sollecitazioni, the seismic import of the code dialog and ImportaEsporta's
' command-line import. The names and format below are this stand-in's own (the structural program's are not
' known). Each file is plain text, one record a line: "key=value" for single values and
' "record;field;field..." for table rows (decimal point, '#' starts a comment line):
'   casi.cas       approccio=1 | caso;name;type(slu, slu_fon, slu_geo, rara, freq, qperm);sextets;seismic(0/1);description
'   struttur.str   localita=..., latitudine, longitudine, VN, ST, suolo, PVRprogetto, PVResercizio, ag_progetto,
'                  F0_progetto, ag_esercizio, F0_esercizio, ag_ProgettoOri, F_ProgettoOri, ag_EsercizioOri, F_EsercizioOri
'                  | nodo;name;x;y;z;constraint index (-1 none) | guscio;name;thickness index;node1;node2;node3[;node4]
'                  | macroguscio;id;shell name;shell name...
'   vincoli.vin    vincolo;type letter;datum 0;datum 1;description
'   spessori.spe   spessore;value
'   <case>.rea     reazione;node name;sextet;Nx;Ny;Nz;Mx;My;Mz
Imports System.Globalization
Imports OmniaIS

Namespace p_leggi3D

    Friend Module LettoreTesto
        Friend ReadOnly IC As CultureInfo = CultureInfo.InvariantCulture

        ' The records of a file: key/value pairs and the split table rows. Nothing when the file is missing.
        Friend Function Leggi(ByVal dir As String, ByVal nome As String, ByRef valori As Dictionary(Of String, String)) As List(Of String())
            Dim nf As String = If(String.IsNullOrEmpty(dir), nome, IO.Path.Combine(dir, nome))
            If Not IO.File.Exists(nf) Then Return Nothing
            valori = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim righe As New List(Of String())
            For Each r As String In IO.File.ReadAllLines(nf)
                Dim t As String = r.Trim()
                If t.Length = 0 OrElse t.StartsWith("#") Then Continue For
                Dim i As Integer = t.IndexOf("="c)
                If i > 0 AndAlso t.IndexOf(";"c) < 0 Then
                    valori(t.Substring(0, i).Trim()) = t.Substring(i + 1).Trim()
                Else
                    righe.Add(t.Split(";"c).Select(Function(s) s.Trim()).ToArray())
                End If
            Next
            Return righe
        End Function

        Friend Function Num(ByVal s As String) As Double
            Dim v As Double
            If s Is Nothing OrElse Not Double.TryParse(s, NumberStyles.Float, IC, v) Then Return 0
            Return v
        End Function

        Friend Function Int(ByVal s As String) As Integer
            Return CInt(Math.Round(Num(s)))
        End Function

        Friend Function Campo(ByVal r As String(), ByVal i As Integer) As String
            If i < r.Length Then Return r(i)
            Return String.Empty
        End Function

        Friend Function Valore(ByVal v As Dictionary(Of String, String), ByVal k As String) As String
            Dim s As String = Nothing
            If v.TryGetValue(k, s) Then Return s
            Return String.Empty
        End Function
    End Module

    ' Load cases of the model.
    Public Class LegCas
        Public approccio_cas As Integer
        Public nomcas_cas As String() = {}
        Public descas_cas As String() = {}
        Public nroses_cas As Integer() = {}
        Friend tipcas_cas As String() = {}
        Friend sismcas_cas As Boolean() = {}

        ' Reads dir\nomefile (casi.cas when empty); mess is 1 when read, 0 otherwise.
        Public Sub legcas(ByVal dir As String, ByVal nomefile As String, ByRef mess As Integer)
            mess = 0
            Dim v As Dictionary(Of String, String) = Nothing
            Dim righe As List(Of String()) = Leggi(dir, If(String.IsNullOrEmpty(nomefile), "casi.cas", nomefile), v)
            If righe Is Nothing Then Return
            approccio_cas = Int(Valore(v, "approccio"))
            Dim casi As List(Of String()) = righe.Where(Function(r) r(0).Equals("caso", StringComparison.OrdinalIgnoreCase)).ToList()
            nomcas_cas = casi.Select(Function(r) Campo(r, 1)).ToArray()
            tipcas_cas = casi.Select(Function(r) Campo(r, 2).ToLowerInvariant()).ToArray()
            nroses_cas = casi.Select(Function(r) Math.Max(1, Int(Campo(r, 3)))).ToArray()
            sismcas_cas = casi.Select(Function(r) Int(Campo(r, 4)) <> 0).ToArray()
            descas_cas = casi.Select(Function(r) Campo(r, 5)).ToArray()
            mess = 1
        End Sub
    End Class

    ' Structure: seismic data, nodes, shells and macro-shells.
    Public Class LegStr
        Public m3d_s8_localita As String = String.Empty
        Public m3d_s8_latitudine, m3d_s8_longitudine, m3d_s8_VN, m3d_s8_ST As Double
        Public m3d_s8_suolo As Char = " "c
        Public m3d_s8_PVRprogetto, m3d_s8_PVResercizio As Double
        Public m3d_s8_ag_progetto, m3d_s8_F0_progetto, m3d_s8_ag_esercizio, m3d_s8_F0_esercizio As Double
        Public m3d_srel_ag_ProgettoOri, m3d_srel_F_ProgettoOri, m3d_srel_ag_EsercizioOri, m3d_srel_F_EsercizioOri As Double
        ' Nodes: name, coordinates, constraint index into LegVin (-1 none).
        Public m3d_nomnod As Integer() = {}
        Friend m3d_coonod As G3dPunto() = {}
        Public m3d_vinnod As Integer() = {}
        ' Shells: name, thickness index into legSpe, node names (3 or 4).
        Friend m3d_nomgus As Integer() = {}
        Public m3d_punspe As Integer() = {}
        Friend m3d_nodgus As Integer()() = {}
        ' Macro-shells: id and the range of their shell names in m3d_gumnom.
        Friend m3d_idmg As Integer() = {}
        Friend m3d_mg0 As Integer() = {}
        Friend m3d_mg1 As Integer() = {}
        Public m3d_gumnom As Integer() = {}

        ' Reads dir\nomefile; mess is 1 when read, 0 otherwise (the last two arguments select nothing here).
        Public Sub legstr(ByVal dir As String, ByVal nomefile As String, ByRef mess As Integer, ByVal opz1 As Integer, ByVal opz2 As Integer)
            mess = 0
            Dim v As Dictionary(Of String, String) = Nothing
            Dim righe As List(Of String()) = Leggi(dir, If(String.IsNullOrEmpty(nomefile), "struttur.str", nomefile), v)
            If righe Is Nothing Then Return
            m3d_s8_localita = Valore(v, "localita")
            m3d_s8_latitudine = Num(Valore(v, "latitudine"))
            m3d_s8_longitudine = Num(Valore(v, "longitudine"))
            m3d_s8_VN = Num(Valore(v, "VN"))
            m3d_s8_ST = Num(Valore(v, "ST"))
            Dim suolo As String = Valore(v, "suolo")
            m3d_s8_suolo = If(suolo.Length > 0, Char.ToUpperInvariant(suolo(0)), " "c)
            m3d_s8_PVRprogetto = Num(Valore(v, "PVRprogetto"))
            m3d_s8_PVResercizio = Num(Valore(v, "PVResercizio"))
            m3d_s8_ag_progetto = Num(Valore(v, "ag_progetto"))
            m3d_s8_F0_progetto = Num(Valore(v, "F0_progetto"))
            m3d_s8_ag_esercizio = Num(Valore(v, "ag_esercizio"))
            m3d_s8_F0_esercizio = Num(Valore(v, "F0_esercizio"))
            m3d_srel_ag_ProgettoOri = Num(Valore(v, "ag_ProgettoOri"))
            m3d_srel_F_ProgettoOri = Num(Valore(v, "F_ProgettoOri"))
            m3d_srel_ag_EsercizioOri = Num(Valore(v, "ag_EsercizioOri"))
            m3d_srel_F_EsercizioOri = Num(Valore(v, "F_EsercizioOri"))
            Dim nodi As List(Of String()) = righe.Where(Function(r) r(0).Equals("nodo", StringComparison.OrdinalIgnoreCase)).ToList()
            m3d_nomnod = nodi.Select(Function(r) Int(Campo(r, 1))).ToArray()
            m3d_coonod = nodi.Select(Function(r) New G3dPunto(Num(Campo(r, 2)), Num(Campo(r, 3)), Num(Campo(r, 4)))).ToArray()
            m3d_vinnod = nodi.Select(Function(r) If(Campo(r, 5).Length = 0, -1, Int(Campo(r, 5)))).ToArray()
            Dim gus As List(Of String()) = righe.Where(Function(r) r(0).Equals("guscio", StringComparison.OrdinalIgnoreCase)).ToList()
            m3d_nomgus = gus.Select(Function(r) Int(Campo(r, 1))).ToArray()
            m3d_punspe = gus.Select(Function(r) Int(Campo(r, 2))).ToArray()
            m3d_nodgus = gus.Select(Function(r) r.Skip(3).Where(Function(s) s.Length > 0).Take(4).Select(Function(s) Int(s)).ToArray()).ToArray()
            Dim mg As List(Of String()) = righe.Where(Function(r) r(0).Equals("macroguscio", StringComparison.OrdinalIgnoreCase)).ToList()
            Dim idmg As New List(Of Integer), mg0 As New List(Of Integer), mg1 As New List(Of Integer), gumnom As New List(Of Integer)
            For Each r As String() In mg
                idmg.Add(Int(Campo(r, 1)))
                mg0.Add(gumnom.Count)
                For Each s As String In r.Skip(2)
                    If s.Length > 0 Then gumnom.Add(Int(s))
                Next
                mg1.Add(gumnom.Count - 1)
            Next
            m3d_idmg = idmg.ToArray() : m3d_mg0 = mg0.ToArray() : m3d_mg1 = mg1.ToArray() : m3d_gumnom = gumnom.ToArray()
            mess = 1
        End Sub
    End Class

    ' Constraints: type letter, two data, description.
    Public Class LegVin
        Public tipvin As Char() = {}
        Public datvin As Double(,) = New Double(-1, 1) {}
        Public desvin As String() = {}

        Public Sub LegVin(ByVal dir As String, ByRef mess As Integer)
            mess = 0
            Dim v As Dictionary(Of String, String) = Nothing
            Dim righe As List(Of String()) = Leggi(dir, "vincoli.vin", v)
            If righe Is Nothing Then Return
            Dim vin As List(Of String()) = righe.Where(Function(r) r(0).Equals("vincolo", StringComparison.OrdinalIgnoreCase)).ToList()
            tipvin = vin.Select(Function(r) If(Campo(r, 1).Length > 0, Char.ToUpperInvariant(Campo(r, 1)(0)), " "c)).ToArray()
            desvin = vin.Select(Function(r) Campo(r, 4)).ToArray()
            ReDim datvin(vin.Count - 1, 1)
            For i As Integer = 0 To vin.Count - 1
                datvin(i, 0) = Num(Campo(vin(i), 2))
                datvin(i, 1) = Num(Campo(vin(i), 3))
            Next
            mess = 1
        End Sub
    End Class

    ' Plate thicknesses.
    Public Class legSpe
        Public spepia As Double() = {}
        Public Sub legspe(ByVal dir As String, ByRef mess As Integer)
            mess = 0
            Dim v As Dictionary(Of String, String) = Nothing
            Dim righe As List(Of String()) = Leggi(dir, "spessori.spe", v)
            If righe Is Nothing Then Return
            spepia = righe.Where(Function(r) r(0).Equals("spessore", StringComparison.OrdinalIgnoreCase)).Select(Function(r) Num(Campo(r, 1))).ToArray()
            mess = 1
        End Sub
    End Class

    ' Constraint reactions of one load case, by node and sextet.
    Public Class LegRea
        Friend nodrea As Integer() = {}
        Friend sesrea As Integer() = {}
        Friend valrea As SdcSestettoSol() = {}

        ' Reads dir\<case>.rea; mess is 1 when read, 0 otherwise.
        Public Sub LegRea(ByVal dir As String, ByVal tipo As Integer, ByVal nomecaso As String, ByRef mess As Integer)
            mess = 0
            Dim v As Dictionary(Of String, String) = Nothing
            Dim righe As List(Of String()) = Leggi(dir, nomecaso & ".rea", v)
            If righe Is Nothing Then Return
            Dim rea As List(Of String()) = righe.Where(Function(r) r(0).Equals("reazione", StringComparison.OrdinalIgnoreCase)).ToList()
            nodrea = rea.Select(Function(r) Int(Campo(r, 1))).ToArray()
            sesrea = rea.Select(Function(r) Int(Campo(r, 2))).ToArray()
            valrea = rea.Select(Function(r) New SdcSestettoSol(Num(Campo(r, 3)), Num(Campo(r, 4)), Num(Campo(r, 5)), Num(Campo(r, 6)), Num(Campo(r, 7)), Num(Campo(r, 8)))).ToArray()
            mess = 1
        End Sub
    End Class

    ' Searches over what the readers hold.
    Public Module EstPLeggi3D
        ' Indices of the cases of the given type(s).
        Public Function Dol3dListaCasiDaTipo(ByVal tipo As String, ByVal lcs As LegCas) As Integer()
            Return Dol3dListaCasiDaTipo(New String() {tipo}, lcs)
        End Function

        Public Function Dol3dListaCasiDaTipo(ByVal tipi As String(), ByVal lcs As LegCas) As Integer()
            Dim l As New List(Of Integer)
            For i As Integer = 0 To lcs.tipcas_cas.Length - 1
                If tipi.Any(Function(t) String.Equals(t, lcs.tipcas_cas(i), StringComparison.OrdinalIgnoreCase)) Then l.Add(i)
            Next
            Return l.ToArray()
        End Function

        Public Function Dol3dCasoSismico(ByVal ic As Integer, ByVal lcs As LegCas) As Boolean
            Return ic >= 0 AndAlso ic < lcs.sismcas_cas.Length AndAlso lcs.sismcas_cas(ic)
        End Function

        ' The reactions of the named node, ordered by sextet (empty when the node has none).
        Public Function Dol3dCercaReazioniVincolari(ByVal nodo As Integer, ByVal fl As LegRea) As SdcSestettoSol()
            Dim l As New List(Of KeyValuePair(Of Integer, SdcSestettoSol))
            For i As Integer = 0 To fl.nodrea.Length - 1
                If fl.nodrea(i) = nodo Then l.Add(New KeyValuePair(Of Integer, SdcSestettoSol)(fl.sesrea(i), fl.valrea(i)))
            Next
            Return l.OrderBy(Function(kv) kv.Key).Select(Function(kv) kv.Value).ToArray()
        End Function

        Public Function Dol3dCercaNodoDaNome(ByVal nome As Integer, ByVal lst As LegStr) As Integer
            Return Array.IndexOf(lst.m3d_nomnod, nome)
        End Function

        Public Function Dol3dCercaGuscioDaNome(ByVal nome As Integer, ByVal lst As LegStr) As Integer
            Return Array.IndexOf(lst.m3d_nomgus, nome)
        End Function

        Public Function Dol3dCercaMacroguscioDaId(ByVal id As Integer, ByVal lst As LegStr) As Integer
            Return Array.IndexOf(lst.m3d_idmg, id)
        End Function

        ' First and last position in m3d_gumnom of the shells of macro-shell k0 (-1, -1 when not found).
        Public Sub Dol3dCercaGusciMacroguscio(ByVal k0 As Integer, ByVal lst As LegStr, ByRef gk0 As Integer, ByRef gk1 As Integer)
            gk0 = -1 : gk1 = -1
            If k0 < 0 OrElse k0 >= lst.m3d_idmg.Length Then Return
            gk0 = lst.m3d_mg0(k0) : gk1 = lst.m3d_mg1(k0)
            If gk1 < gk0 Then gk0 = -1 : gk1 = -1
        End Sub

        ' Node indices of shell c0; returns how many (3 or 4), 0 when the shell or a node is missing.
        Public Function Dol3dCercaNodiGuscio(ByVal c0 As Integer, ByVal lst As LegStr, ByRef c1 As Integer, ByRef c2 As Integer, ByRef c3 As Integer, ByRef c4 As Integer) As Integer
            c1 = -1 : c2 = -1 : c3 = -1 : c4 = -1
            If c0 < 0 OrElse c0 >= lst.m3d_nodgus.Length Then Return 0
            Dim n As Integer() = lst.m3d_nodgus(c0).Select(Function(nm) Dol3dCercaNodoDaNome(nm, lst)).ToArray()
            If n.Length < 3 OrElse n.Any(Function(i) i < 0) Then Return 0
            c1 = n(0) : c2 = n(1) : c3 = n(2)
            If n.Length >= 4 Then c4 = n(3)
            Return n.Length
        End Function

        Public Function Dol3dCoordinateNodo(ByVal i As Integer, ByVal lst As LegStr) As G3dPunto
            If i < 0 OrElse i >= lst.m3d_coonod.Length Then Return New G3dPunto(0, 0, 0)
            Dim p As G3dPunto = lst.m3d_coonod(i)
            Return New G3dPunto(p.x, p.y, p.z)
        End Function
    End Module
End Namespace
