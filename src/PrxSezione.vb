''' <summary>
''' Base of the program's section shapes (PrxSezCircolare): a CAD element that the section editor
''' draws and edits.
''' </summary>
Friend MustInherit Class PrxSezione
    Inherits OmniaIS.CadElemento
End Class
