Module Schema
    ''' <summary>
    ''' Module-wide map from a name to a DataTable, starting empty.
    ''' </summary>
    Public SchemaList As New Dictionary(Of String, DataTable)
End Module
