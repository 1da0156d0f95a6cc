' Caches per-user authorization data fetched through Security2BL so that later checks skip
' repeated lookups: the processes a user may run, whether the user is a security officer,
' per-process display levels and per-process SQL restriction text. The shared Instance is built
' once. Its constructor either makes every check a pass-through (True or an empty string), or
' creates the four caches. InitializeUser must run for a user before IsProcessAvailableToUser, and
' it drops that user's lazily filled level and restriction entries so they are fetched again.
' Writes to the process and officer caches take the shared reader-writer lock, while the two lazy
' caches are guarded by SyncLock on themselves.
Imports System.Threading
Imports Cyrino.BusinessLogic
Imports Session.SessionVariables

Friend Class SecurityAppBlock

    Friend Function InitializeUser(userId As String) As Boolean

        If _securityDisabled Then
            Return True
        End If

        Try
            Dim bl As New Security2BL(ServiceManager)

            ' The process list is fetched before the write lock is taken, so the business call
            ' does not hold up other users of the lock.
            Dim processes = bl.GetProcessesAvailableToUser()
            rwlb.EnterWriteLock()
            Dim isSecOff As Boolean = False

            ' Remove then Add replaces any earlier entry; Add alone would throw on a duplicate
            ' key, and Remove on an absent key does nothing.
            _availableProcessesForUsers.Remove(userId)
            _availableProcessesForUsers.Add(userId, processes)

            rwlb.ExitWriteLock()

            ' The branch follows the return value of IsSecurityOfficer; isSecOff is not read
            ' afterwards.
            If bl.IsSecurityOfficer(isSecOff) Then
                rwlb.EnterWriteLock()
                ' Removing first keeps at most one copy of the user in the officer list.
                _securityOfficers.Remove(userId)
                _securityOfficers.Add(userId)
                rwlb.ExitWriteLock()
            Else
                rwlb.EnterWriteLock()
                _securityOfficers.Remove(userId)
                rwlb.ExitWriteLock()
            End If

            ' Dropping these entries makes IsFieldAvailableToUser and
            ' GetSQLRestrictionsOfUserToProcess refetch for this user on their next call.
            SyncLock _sqlRestrictions
                _sqlRestrictions.Remove(userId)
            End SyncLock

            SyncLock _processAuthLevels
                _processAuthLevels.Remove(userId)
            End SyncLock

        Catch ex As Exception
            Throw
        Finally
            ' Releases the write lock if an exception escaped between an EnterWriteLock and its
            ' matching ExitWriteLock.
            If rwlb.IsWriteLockHeld Then rwlb.ExitWriteLock()
        End Try

    End Function
    Friend Function IsSecurityOfficer(userId As String) As Boolean
            If _securityDisabled Then
                Return True
            End If

            ' The purpose of the list below is to maintain a list of "Security Officers" and avoid
            ' going to the database for subsequent requests.
            Return _securityOfficers.Contains(userId)

    End Function

    Friend Function IsProcessAvailableToUser(ByRef userId As String, ByRef processID As String) As Boolean

        If _securityDisabled Then
            Return True
        End If

        Try
            ' The purpose of the list below is to maintain a list of "Security Officers" and avoid
            ' going to the database for subsequent requests.
            If _securityOfficers.Contains(userId) Then Return True
            ' The indexer throws KeyNotFoundException, which is rethrown, when InitializeUser has
            ' not run for this user.
            Return _availableProcessesForUsers(userId).Contains(processID)

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' With security disabled the caches were never created, so the method returns before touching
    ''' them.
    ''' </summary>
    Public Function ResetSecurityCache() As Boolean
        If _securityDisabled Then
            Return True
        End If

        _availableProcessesForUsers.Clear()
        _securityOfficers.Clear()

        _sqlRestrictions.Clear()
        _processAuthLevels.Clear()

        Return True
    End Function
    ''' <summary>
    ''' Unlike the full reset, the CentralPointBL credential call here runs even when security is
    ''' disabled.
    ''' </summary>
    Public Function ResetSecurityCache(userId As String) As Boolean

        If Not _securityDisabled Then
            _availableProcessesForUsers.Remove(userId)
            _securityOfficers.Remove(userId)

            _sqlRestrictions.Remove(userId)
            _processAuthLevels.Remove(userId)
        End If

        Dim bl As New CentralPointBL(ServiceManager)
        bl.SetCredentialKeepMe(String.Empty, String.Empty, String.Empty, String.Empty)

        Return True
    End Function
    ''' <summary>
    ''' Officers see every field. For anyone else, the cached display level must reach the field's
    ''' level: a cached 3 passes a field level of 2 and fails a field level of 5.
    ''' </summary>
    Friend Function IsFieldAvailableToUser(ByRef userId As String, ByRef processId As String, ByRef fieldVisibleLevel As Integer) As Boolean

        Dim dict As Dictionary(Of String, Integer) = Nothing

        If _securityDisabled Then
            Return True
        End If

        Try
            ' The purpose of the list below is to maintain a list of "Security Officers" and avoid
            ' going to the database for subsequent requests.
            If _securityOfficers.Contains(userId) Then Return True

            SyncLock _processAuthLevels
                Dim authlevel As Integer
                If _processAuthLevels.TryGetValue(userId, dict) Then
                    If dict.TryGetValue(processId, authlevel) Then
                        Return authlevel >= fieldVisibleLevel
                    End If
                End If

                ' On a miss, the level is fetched and stored in the user's existing inner
                ' dictionary, or in a new one that is registered under the user.
                Dim bl As New Security2BL(ServiceManager)
                authlevel = bl.GetProcessDisplayLevel(processId)
                If dict IsNot Nothing Then
                    dict.Add(processId, authlevel)
                Else
                    dict = New Dictionary(Of String, Integer)
                    dict.Add(processId, authlevel)
                    _processAuthLevels.Add(userId, dict)
                End If

                Return authlevel >= fieldVisibleLevel
            End SyncLock

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' The integer process id becomes the string key through CStr, so 42 is cached under "42".
    ''' </summary>
    Friend Function GetSQLRestrictionsOfUserToProcess(ByRef userId As String, ByRef processId As Integer) As String

        Dim restriction As String = String.Empty
        Dim userRestrictions As Dictionary(Of String, String) = Nothing

        If _securityDisabled Then
            Return String.Empty
        End If

        Try

            SyncLock _sqlRestrictions
                ' Three cases: an unknown user gets a new inner dictionary, a known user missing
                ' this process gets a fetched entry, and a hit returns the cached text.
                If Not _sqlRestrictions.TryGetValue(userId, userRestrictions) Then
                    restriction = (New Security2BL(ServiceManager)).GetProcessSQLRestrictions(CStr(processId), userId)
                    userRestrictions = New Dictionary(Of String, String)
                    userRestrictions.Add(CStr(processId), restriction)
                    _sqlRestrictions.Add(userId, userRestrictions)

                ElseIf Not userRestrictions.TryGetValue(CStr(processId), restriction) Then
                    restriction = (New Security2BL(ServiceManager)).GetProcessSQLRestrictions(CStr(processId), userId)
                    userRestrictions.Add(CStr(processId), restriction)

                End If
                Return restriction
            End SyncLock

        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Shared ReadOnly Instance As New SecurityAppBlock
    Public Sub New()
        ' Matching the setting against the constant skips creating the caches, and every check
        ' then short-circuits on _securityDisabled.
        If My.Settings.disableSecurity = SECURITY_PASSWORD Then
            _securityDisabled = True
        Else
            _securityDisabled = False
            _availableProcessesForUsers = New Dictionary(Of String, List(Of String))
            _securityOfficers = New List(Of String)

            _sqlRestrictions = New Dictionary(Of String, Dictionary(Of String, String))
            _processAuthLevels = New Dictionary(Of String, Dictionary(Of String, Integer))
        End If
    End Sub
    Private Const SECURITY_PASSWORD As String = "<SECURITY_PASSWORD>"
    Private _securityDisabled As Boolean
    Private _availableProcessesForUsers As Dictionary(Of String, List(Of String)) = Nothing
    ''' <summary>
    ''' The lock is Shared while the caches are per instance, so every instance contends on the same
    ''' lock.
    ''' </summary>
    Private Shared rwlb As New ReaderWriterLockSlim
    Private _securityOfficers As List(Of String) = Nothing
    Private _sqlRestrictions As Dictionary(Of String, Dictionary(Of String, String))
    Private _processAuthLevels As Dictionary(Of String, Dictionary(Of String, Integer))
End Class
