Imports BICoreModels.Interfaces
Imports Dratalia.Interfaces
Imports Excel.GartaZo

''' <summary>
''' Base of every DAL: the service manager, the session's state and one client per server service.
''' The clients call GartaZosConfiguration.BaseURL with its LoginToken at the time of each call;
''' loginToken is the token the session held when the DAL was created.
''' </summary>
Public MustInherit Class BaseDAL

    Protected ReadOnly _serviceManager As IServiceManager
    ''' <summary>
    ''' The trace of the DAL's last server call.
    ''' </summary>
    Public EventEntity As IDrataliaTraceEvent

    Protected ReadOnly _isCloud As Boolean
    Protected ReadOnly loginToken As String
    ''' <summary>
    ''' When set, a query result comes in one batch instead of blocks of rows.
    ''' </summary>
    Protected _disableLoadByBlocks As Boolean = False

    Protected ReadOnly securityClient As IDrataliaExcelSecurityClient = New DrataliaExcelSecurityClient()
    Protected ReadOnly authClient As IDrataliaExcelAuthClient = New DrataliaExcelAuthClient()
    Protected ReadOnly authServiceClient As IDrataliaExcelAuthServiceClient = New DrataliaExcelAuthServiceClient()
    Protected ReadOnly centralPointClient As IDrataliaExcelCentralPointClient = New DrataliaExcelCentralPointClient()
    Protected ReadOnly dataAccessClient As IDrataliaExcelDataAccessClient = New DrataliaExcelDataAccessClient()
    Protected ReadOnly processClient As IDrataliaExcelProcessClient = New DrataliaExcelProcessClient()
    Protected ReadOnly resourceClient As IDrataliaExcelResourceClient = New DrataliaExcelResourceClient()
    Protected ReadOnly environmentClient As IDrataliaExcelEnvironmentClient = New DrataliaExcelEnvironmentClient()
    Protected ReadOnly reportingTreeClient As IDrataliaExcelReportingTreeClient = New DrataliaExcelReportingTreeClient()
    Protected ReadOnly viewClient As IDrataliaExcelViewClient = New DrataliaExcelViewClient()
    Protected ReadOnly appLinkClient As IDrataliaExcelAppLinkClient = New DrataliaExcelAppLinkClient()

    Public Sub New(ByVal serviceManager As IServiceManager)
        _serviceManager = serviceManager
        _isCloud = Session.SessionVariables.IsCloud
        loginToken = GartaZosConfiguration.LoginToken
    End Sub

    Protected ReadOnly Property serviceManager As IServiceManager
        Get
            Return _serviceManager
        End Get
    End Property

End Class
