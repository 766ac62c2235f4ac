' Declares a public class inside the namespace with no members, state or behavior.
Namespace ZenveLio
Public Class DMTinterface

End Class
End Namespace
