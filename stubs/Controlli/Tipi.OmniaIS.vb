' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class CtlProvaCpt
        Inherits UserControl
    End Class
    Public Partial Class CtlProvaSpt
        Inherits UserControl
    End Class
    Public Partial Class CtlPuntaTriangolarePalo
        Inherits UserControl
    End Class
    Public Partial Class CtlPuntazzePali
        Inherits UserControl
    End Class
    Public Partial Class CtlStratigrafia
        Inherits UserControl
    End Class
    Public Partial Class CtlStrato
        Inherits UserControl
    End Class
    Public Partial Class CtlTubiElicaPali
        Inherits UserControl
    End Class
    Public Partial Class CtlTuboConElicaPalo
        Inherits UserControl
    End Class
    Public Partial Class CtrGriStringhe
        Inherits UserControl
        Public Partial Class ISGriClipboardEventArgs
            Inherits EventArgs
        End Class
        Public Partial Class ISGriIndexEventArgs
            Inherits EventArgs
        End Class
        Public Partial Class ISGriSelectedIndexChangedEventArgs
            Inherits EventArgs
        End Class
        Public Partial Class ISGriTextChangingEventArgs
            Inherits EventArgs
        End Class
    End Class
    Public Partial Class CtrNumero
        Inherits UserControl
        Public Partial Class ISNumTextChangingEventArgs
            Inherits EventArgs
        End Class
    End Class
    Public Partial Class CtrPaloKs
        Inherits UserControl
    End Class
    Public Partial Class CtrPaloQb
        Inherits UserControl
    End Class
    Public Partial Class CtrPaloQs
        Inherits UserControl
    End Class
    Public Partial Class CtrPaloRa
        Inherits UserControl
    End Class
    Public Partial Class CtrPaloTr
        Inherits UserControl
    End Class
    Public Partial Class CtrPanColonna
        Inherits UserControl
    End Class
    Public Partial Class CtrPanMappaImmagine
        Inherits UserControl
        Public Partial Class ISPanMouseClickEventArgs
            Inherits EventArgs
        End Class
    End Class
    Public Partial Class CtrPanTendina
        Inherits UserControl
    End Class
    Public Partial Class CtrTipoTerreno
        Inherits UserControl
    End Class
    Public Partial Class EstCtrImportaAzioniCsv
        Inherits UserControl
    End Class
End Namespace
