' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class Cad
        Public Partial Class OpzDisegno
        End Class
        Public Partial Class OpzEsportaDxf
        End Class
    End Class
    Public Partial Class CadElemento
    End Class
    Public Partial Class CadInsStili
    End Class
    Public Partial Class CadStile
    End Class
    Public Partial Class CadStileQuota
    End Class
    Public Partial Class CadStileRetino
    End Class
    Public Partial Class CadStileTesto
    End Class
    Public Partial Class CadStileTratto
    End Class
    Public Partial Class CtrMiniCad
        Inherits UserControl
        Public Partial Class ISCadMouseEventArgs
            Inherits EventArgs
        End Class
    End Class
    Public Partial Class DXFLettore
    End Class
    Public Partial Class DXFLettoreGeometria
    End Class
    Public Partial Class DXFLettoreLivelli
    End Class
    Public Partial Class Dxf
        Public Partial Class DXFBlock
        End Class
        Public Partial Class DXFEntCircle
        End Class
        Public Partial Class DXFEntInsert
        End Class
        Public Partial Class DXFEntLine
        End Class
        Public Partial Class DXFEntity
        End Class
        Public Partial Class DXFLayer
        End Class
    End Class
    Public Partial Class ICadDisegno
    End Class
    Public Partial Interface ICadDxfDisegno
    End Interface
    Public Partial Class WGdiDisegnatore
    End Class
End Namespace
