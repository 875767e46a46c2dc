Partial Class DBPalificate
End Class
