' Base class whose overridable IsValid accepts every instance unless a subclass overrides it.
Namespace Abstracts
Public Class AbstractBase

    Public Overridable Function IsValid() As Boolean
        Return True
    End Function

End Class
End Namespace
