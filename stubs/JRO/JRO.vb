' Stand-in for Microsoft's JRO (Jet and Replication Objects) library, which does not exist on Linux.
Namespace JRO
    Public Class JetEngine
    End Class
End Namespace
