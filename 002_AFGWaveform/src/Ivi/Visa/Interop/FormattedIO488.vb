' Declares an empty assembly-internal class; Global puts its namespace at the root, bypassing the
' project's root namespace.
Namespace Global.Ivi.Visa.Interop
    Friend Class FormattedIO488
    End Class
End Namespace
