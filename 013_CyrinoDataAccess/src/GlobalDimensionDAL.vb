' Loads one global dimension row by key through the generic single-object SQL load and turns its
' positional columns into a GlobalDimensionInfo. The method returns Nothing when no row matches
' and throws with the last reported error message when the load fails.
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Dratalia.ResourcesManager
Imports BICoreModels.ServiceModels
Imports BICoreModels.Interfaces

Public Class GlobalDimensionDAL
	Inherits BaseDAL

	Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
		MyBase.New(serviceManager)
	End Sub

#Region "OperationMethodsObject"

#Region "Utility Functions"
	''' <summary>
	''' Columns by position: 0 ID, 1 code, 2 description, 3 record type, 4 data type, 5 script ID, 6
	''' column header, 7 group header, 8 parent ID, 9 order. Columns 4, 6, 7 and 8 may be null; the
	''' others must not be.
	''' </summary>
	Private Function FillObjectInfo(ByVal values As List(Of Object)) As GlobalDimensionInfo
           Dim info As New GlobalDimensionInfo
           info.GlobalDimensionID = values(0).ToString()
           info.Code = values(1).ToString()
           info.Description = values(2).ToString()
           ' "0" maps to STAR_DIM and "1" to STAR_ELEM; any other value leaves RecordType at its
           ' default.
           Select Case values(3).ToString()
               Case "0" : info.RecordType = GlobalDimensionInfo.ebieGlobalDimensionTypes.STAR_DIM
               Case "1" : info.RecordType = GlobalDimensionInfo.ebieGlobalDimensionTypes.STAR_ELEM
           End Select
           If values(4) IsNot Nothing Then info.DataType = values(4).ToString()
           Long.TryParse(values(5).ToString(), info.ScriptID)
           If values(6) IsNot Nothing Then info.ColumnHeader = values(6).ToString()
           If values(7) IsNot Nothing Then info.GroupHeader = values(7).ToString()
           If values(8) IsNot Nothing Then info.ParentID = values(8).ToString()
           Integer.TryParse(values(9).ToString(), info.Order)
		Return info
	End Function
#End Region

	''' <summary>
	''' DimensionDAL caches the results of this call per global dimension ID, including a Nothing
	''' result.
	''' </summary>
	Public Function GetSingleObject(ByVal psKey As String, loginToken As String) As GlobalDimensionInfo
		Dim loRet As GlobalDimensionInfo
		Dim response = dataAccessClient.SQLLoadGetSingleObject(New SQLLoadGetSingleObjectRequest(loginToken, psKey))
		eventEntity = response.EventEntity
		If response.SQLLoadResult Then
			Dim data As Object()() = DataHelper.GetData(response.Json)
			If data.Count > 0 Then
				loRet = FillObjectInfo(data(0).ToList())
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
