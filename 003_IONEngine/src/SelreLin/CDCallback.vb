' Declares an empty public class with no members or behavior.
Namespace SelreLin

    Public Class CDCallback

    End Class

End Namespace
