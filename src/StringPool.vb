' The program's own strings are hidden in the original and are not decoded here: every lookup
' gives String.Empty, so the code that uses them falls into its own Catch blocks.
Namespace StringPool
    Public Class ResourceLookup
        Public Shared Function GetString(ByVal n As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace
