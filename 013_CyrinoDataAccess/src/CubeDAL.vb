' Loads one cube row through the data-access client and turns its positional columns into a
' CubeInfo, optionally attaching the cube's calculated dimensions through DimensionDAL. Both
' GetSingleObject overloads store the response's event entity on the instance before checking for
' success. They return Nothing when no row comes back and throw with the last reported error
' message when the load fails.
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Dratalia.ResourcesManager
Imports BICoreModels.ServiceModels
Imports BICoreModels.Interfaces
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ViewModels

Public Class CubeDAL
    Inherits BaseDAL
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub

#Region "OperationMethodsObject"

#Region "Utility Functions"
    ''' <summary>
    ''' Columns are read by fixed position: 0 ID, 1 description, 2 active flag, 5 slice field, 6
    ''' table-name prefix and 9 database type, so columns 3, 4, 7 and 8 are ignored. Each of these
    ''' columns must be non-null, since ToString is called on it. Active stays 0 when column 2 does
    ''' not parse as an integer.
    ''' </summary>
    Private Function FillObjectInfo(ByVal values As List(Of Object)) As CubeInfo
        Dim loRet As New CubeInfo
        loRet.CubeID = values(0).ToString()
        loRet.Description = values(1).ToString()
        loRet.CubeTableNamePrefix = values(6).ToString()
        loRet.SliceFieldName = values(5).ToString()
        loRet.DatabaseType = values(9).ToString()
        Integer.TryParse(values(2).ToString(), loRet.Active)
        Return loRet
    End Function

    ''' <summary>
    ''' Builds the plain object first, then asks DimensionDAL for the cube's ebiCalcul dimensions,
    ''' keyed by field name; Dimensions is Nothing when the cube has none.
    ''' </summary>
    Private Function FillObjectInfo(ByVal values As List(Of Object), IncludeDimensionList As Boolean, loginToken As String) As CubeInfo
        Dim loRet As CubeInfo = FillObjectInfo(values)
        If IncludeDimensionList Then
            Dim loDimensionDAL As New DimensionDAL(_serviceManager)
            loRet.Dimensions = loDimensionDAL.GetAllObjectsDictionnary(DimensionInfo.ebieDimensionTypes.ebiCalcul, loRet.CubeID, loginToken)
        End If
        Return loRet
    End Function
#End Region

    Public Function GetSingleObject(ByVal psKey As String, loginToken As String) As CubeInfo
        Dim loRet As CubeInfo
        Dim request As New SQLLoadGetSingleObjectCubeRequest(loginToken, psKey)
        Dim result = dataAccessClient.SQLLoadGetSingleObjectCube(request)
        eventEntity = result.EventEntity
        If result.SQLLoadResult Then
            Dim data As Object()() = DataHelper.GetData(result.Json)
            If data.Count > 0 Then
                loRet = FillObjectInfo(data(0).ToList())
            Else
                loRet = Nothing
            End If
        Else
            ' If the error list is empty, the exception is created with a Nothing message.
            Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        End If
        Return loRet
    End Function

    Public Function GetSingleObject(ByVal psKey As String, loginToken As String, IncludeDimensionList As Boolean) As CubeInfo
        Dim loRet As CubeInfo
        Dim request As New SQLLoadGetSingleObjectCubeRequest(loginToken, psKey)
        Dim result = dataAccessClient.SQLLoadGetSingleObjectCube(request)
        eventEntity = result.EventEntity
        If result.SQLLoadResult Then
            Dim data As Object()() = DataHelper.GetData(result.Json)
            If data.Count > 0 Then
                ' This differs from the first overload only here, where the dimension list can be
                ' loaded with the same login token.
                loRet = FillObjectInfo(data(0).ToList(), IncludeDimensionList, loginToken)
            Else
                loRet = Nothing
            End If
        Else
            Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        End If
        Return loRet
    End Function
#End Region


End Class
