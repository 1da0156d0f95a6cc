''' <summary>
''' Bundles SQL text and column descriptions as public fields, both initially Nothing.
''' </summary>
<Serializable()>
Public Class SqlStatementInfo

    Public _sql As String
    Public _columnDescritpions As List(Of String)
End Class
