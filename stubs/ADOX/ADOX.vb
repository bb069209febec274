' Stand-in for Microsoft's ADOX (ADO Extensions for DDL and Security) library, which does not exist on Linux.
Namespace ADOX
    Public Interface _Collection
    End Interface
    Public Class Catalog
    End Class
    Public Class Table
    End Class
    Public Class Column
    End Class
End Namespace
