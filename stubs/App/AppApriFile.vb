' Stand-in for the maker's library (OmniaIS.AppApriFile): reads back, one value at a time, a project
' file written by AppSalvaFile (format described there): the header into InfoProgramma, then each
' key with its indices and value into InfoDato, converted to the type the caller asks for.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace OmniaIS

    Public NotInheritable Class AppApriFile

        ''' <summary>What the file says about the program that wrote it.</summary>
        Public Class InfoProgramma
            Public Property Programma As String = String.Empty
            Public Property Release As String = String.Empty
        End Class

        ''' <summary>One stored value: its key, its indices and its text, readable as any simple type.</summary>
        Public Class InfoDato
            Private m_nome As String = String.Empty
            Private m_indici As Integer() = New Integer() {}
            Private m_tipo As String = "N"
            Private m_testo As String = String.Empty

            Friend Sub Imposta(ByVal nome As String, ByVal indici As Integer(), ByVal tipo As String, ByVal testo As String)
                m_nome = nome : m_indici = indici : m_tipo = tipo : m_testo = testo
            End Sub

            Public ReadOnly Property Nome As String
                Get
                    Return m_nome
                End Get
            End Property

            ''' <summary>The k-th array index the value was saved with.</summary>
            Public ReadOnly Property Indice(ByVal k As Integer) As Integer
                Get
                    If k < 0 OrElse k >= m_indici.Length Then
                        Throw New IndexOutOfRangeException(String.Format("Il dato '{0}' ha {1} indici, chiesto l'indice {2}.", m_nome, m_indici.Length, k))
                    End If
                    Return m_indici(k)
                End Get
            End Property

            ''' <summary>The value as text, exactly as it was saved.</summary>
            Public ReadOnly Property Valore As String
                Get
                    Return m_testo
                End Get
            End Property

            Public ReadOnly Property ValoreDouble As Double
                Get
                    Select Case m_tipo
                        Case "N" : Return 0
                        Case "B" : Return If(m_testo = "1", 1.0, 0.0)
                    End Select
                    ' An empty text (an empty string saved) reads as zero.
                    If m_testo.Trim() = String.Empty Then Return 0
                    Dim d As Double
                    If Double.TryParse(m_testo, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
                    Throw New FormatException(String.Format("Il dato '{0}' non è un numero: '{1}'.", m_nome, m_testo))
                End Get
            End Property

            Public ReadOnly Property ValoreInteger As Integer
                Get
                    Select Case m_tipo
                        Case "N" : Return 0
                        Case "B" : Return If(m_testo = "1", 1, 0)
                        Case "I"
                            Dim l As Long
                            If Long.TryParse(m_testo, NumberStyles.Integer, CultureInfo.InvariantCulture, l) Then Return CInt(l)
                    End Select
                    Return CInt(Math.Round(ValoreDouble, MidpointRounding.AwayFromZero))
                End Get
            End Property

            Public ReadOnly Property ValoreBoolean As Boolean
                Get
                    Select Case m_tipo
                        Case "N" : Return False
                        Case "B" : Return m_testo = "1"
                        Case "S"
                            Dim b As Boolean
                            If Boolean.TryParse(m_testo, b) Then Return b
                    End Select
                    Return ValoreDouble <> 0
                End Get
            End Property
        End Class

        Private Shared s_lettore As StreamReader
        Private Shared s_nomefile As String
        Private Shared s_riga As Integer

        Private Sub New()
        End Sub

        ''' <summary>Opens a project file and reads its header into <paramref name="info"/>.</summary>
        Public Shared Sub IniziaLettura(ByVal nomefile As String, ByVal info As InfoProgramma)
            TerminaLettura()
            Dim r As New StreamReader(nomefile, New UTF8Encoding(False), True)
            Dim prima As String = r.ReadLine()
            If prima Is Nothing OrElse Not prima.StartsWith(AppSalvaFile.FIRMA & vbTab, StringComparison.Ordinal) Then
                r.Close()
                Throw New InvalidDataException(String.Format("'{0}' non è un file dati del programma.", nomefile))
            End If
            s_lettore = r
            s_nomefile = nomefile
            s_riga = 1
            ' Header lines start with '#'; the first line that does not is the first value.
            While s_lettore.Peek() = AscW("#"c)
                Dim h As String = s_lettore.ReadLine()
                s_riga += 1
                If h = AppSalvaFile.FINE Then Exit While
                Dim p As Integer = h.IndexOf(ControlChars.Tab)
                Dim chiave As String = If(p < 0, h, h.Substring(0, p))
                Dim val As String = If(p < 0, String.Empty, AppSalvaFile.Decodifica(h.Substring(p + 1)))
                If info IsNot Nothing Then
                    Select Case chiave
                        Case "#Programma" : info.Programma = val
                        Case "#Release" : info.Release = val
                    End Select
                End If
            End While
        End Sub

        ''' <summary>Reads the next value into <paramref name="dato"/>; False at the end of the values.</summary>
        Public Shared Function LeggiValore(ByVal dato As InfoDato) As Boolean
            If s_lettore Is Nothing Then Return False
            Do
                Dim riga As String = s_lettore.ReadLine()
                If riga Is Nothing OrElse riga = AppSalvaFile.FINE Then Return False
                s_riga += 1
                If riga.Length = 0 OrElse riga.StartsWith("#") Then Continue Do
                Dim c As String() = riga.Split(ControlChars.Tab)
                If c.Length < 4 Then
                    Throw New InvalidDataException(String.Format("{0}, riga {1}: dato non valido.", s_nomefile, s_riga))
                End If
                Dim ind As Integer()
                If c(1) = String.Empty Then
                    ind = New Integer() {}
                Else
                    ind = c(1).Split(","c).Select(Function(x) Integer.Parse(x, CultureInfo.InvariantCulture)).ToArray()
                End If
                dato.Imposta(c(0), ind, c(2), AppSalvaFile.Decodifica(c(3)))
                Return True
            Loop
        End Function

        ''' <summary>Closes the file opened by IniziaLettura.</summary>
        Public Shared Sub TerminaLettura()
            If s_lettore IsNot Nothing Then s_lettore.Close()
            s_lettore = Nothing
        End Sub

    End Class

End Namespace
