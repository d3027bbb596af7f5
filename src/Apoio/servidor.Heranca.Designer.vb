Namespace Apoio
Partial Class servidor
    Inherits seguros.Quaritix.QuaritixForm

End Class
End Namespace
