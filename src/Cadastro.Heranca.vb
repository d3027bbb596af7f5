Partial Public Class Cadastro
    Inherits Quaritix.QuaritixForm

End Class
