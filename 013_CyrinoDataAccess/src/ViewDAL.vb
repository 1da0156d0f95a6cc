' Loads the views of one process through the view client, stores the response's EventEntity, and
' returns the results as a list without checking any result flag or errors.
Imports BICoreModels.BusinessEntities


Public Class ViewDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

    Public Function GetAllObjectsByProcessId(processId As String) As List(Of ViewEntity)
        Dim LoadDrataliaViewsByProcessResponse = viewClient.LoadDrataliaViewsByProcess(processId)

        Me.EventEntity = LoadDrataliaViewsByProcessResponse.EventEntity
        Return LoadDrataliaViewsByProcessResponse.LoadDrataliaViewsByProcessResult.ToList

    End Function

End Class
