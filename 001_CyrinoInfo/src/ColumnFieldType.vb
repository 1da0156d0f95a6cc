''' <summary>
''' What a process column holds, by the numeric field type code the server sends for it. Codes
''' with no member here (the measure codes 1, 20 and 21 and the user calculations 97 to 99) count as
''' measures where the catalog splits dimensions from measures.
''' </summary>
Public Enum ColumnFieldType
    ''' <summary>
    ''' No field type was given, as for the columns of a prompt.
    ''' </summary>
    None = -1
    Dimension = 0
    DimensionAttribute = 11
    Descriptive = 30
End Enum
