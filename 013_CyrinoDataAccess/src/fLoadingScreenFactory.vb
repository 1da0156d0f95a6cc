Imports Cyrino.Info.Helper

Public Module fLoadingScreenFactory

    Friend frm As fLoadingScreen = Nothing
    Friend cancelled As Boolean = False

    Private th_lock As Object = New Object

    ''' <summary>
    ''' En mode distribution on ne lance pas le thread mais il renvoi false.
    ''' </summary>
    ''' <returns>True si lancé, false si déjà lancé</returns>
    Public Function StartLoadingScreen() As Boolean

        If DataHelper.IsDistribution Then Return False

        SyncLock th_lock
            If (frm Is Nothing) Then

                Using ev As New System.Threading.ManualResetEvent(False)
                    cancelled = False
                    frm = New fLoadingScreen
                    frm.ev = ev

                    Dim fThread As New Threading.Thread(
                        Sub()
                            Try
                                frm.ShowDialog()
                            Catch ex As ObjectDisposedException
                            End Try
                            Try
                                ev.Set()
                            Catch
                            End Try
                        End Sub)

                    fThread.Start()
                    ' Blocks until ev is set, at the latest when ShowDialog returns on the loading
                    ' thread. Using then disposes ev, so a later Set throws, which the thread
                    ' ignores.
                    ev.WaitOne()
                End Using

                Return True
            Else
                Return False
            End If
        End SyncLock
    End Function

    Public Sub StopLoadingScreen()
        SyncLock th_lock
            Dim frmTemp As fLoadingScreen = frm
            If Not frmTemp Is Nothing Then
                ' Cleared first, so AddLoginScreenCount and a new StartLoadingScreen no longer see
                ' this window.
                frm = Nothing
                frmTemp.closeForm = True
                Try
                    ' Close must run on the thread that owns the form; Invoke throws
                    ' InvalidOperationException if the handle does not exist. A cancelled screen
                    ' closes itself (Stop is its Cancel button), and its thread may be gone by now,
                    ' with nothing left to answer the Invoke.
                    If Not cancelled Then
                        frmTemp.Invoke(
                            Sub()
                                frmTemp.Close()
                            End Sub)
                    End If
                Catch ex As InvalidOperationException
                End Try
                If Not frmTemp.IsDisposed Then
                    Try
                        frmTemp.Dispose()
                    Catch ex As ObjectDisposedException
                    Catch ex As InvalidOperationException
                    End Try
                End If
            End If
        End SyncLock
    End Sub

    Public Sub AddLoginScreenCount(count As Integer)
        SyncLock th_lock
            If Not frm Is Nothing AndAlso Not frm.IsDisposed Then
                Try
                    ' Captured because frm can be set to Nothing before the queued delegate runs.
                    Dim loadingForm As fLoadingScreen = frm
                    frm.BeginInvoke(
                        Sub()
                            loadingForm.UpdateText(count)
                        End Sub)
                Catch ex As Exception

                End Try
            End If
        End SyncLock
    End Sub

End Module
