' Declares local COM interop views of the ADOX Columns and Tables collections, marked
' TypeIdentifier so they are matched to the COM types by GUID rather than through a referenced
' interop assembly. Each extends _Collection and adds only a default indexer.
Imports Fakturka
Namespace Global.ADOX
<Global.System.Runtime.InteropServices.ComImportAttribute(), _
Global.System.Runtime.InteropServices.GuidAttribute("0000061D-0000-0010-8000-00AA006D2EA4"), _
  Global.System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface Columns
    Inherits _Collection

    ''' <summary>
    ''' DispId 0 makes Item the default member; the index is marshalled as a VARIANT, so either a
    ''' position or a name can be passed.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(0)> _
    Default ReadOnly Property Item(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> ByVal Index As Object) As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> Column

End Interface 'Columns
<Global.System.Runtime.InteropServices.ComImportAttribute(), _
Global.System.Runtime.InteropServices.GuidAttribute("00000611-0000-0010-8000-00AA006D2EA4"), _
  Global.System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface Tables
    Inherits _Collection

    <System.Runtime.InteropServices.DispIdAttribute(0)> _
    Default ReadOnly Property Item(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> ByVal Index As Object) As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> Table

End Interface 'Tables

End Namespace
