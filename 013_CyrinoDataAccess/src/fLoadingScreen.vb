' Loading dialog that sets its ManualResetEvent once loaded and translated, shows a running record
' total, and reports cancellation through fLoadingScreenFactory.cancelled. Other code sets
' closeForm; the AutoClose timer then closes the form and clears fLoadingScreenFactory.frm. A
' close while closeForm is still False counts as cancellation.
Imports Dratalia.SharedResources

Friend Class fLoadingScreen
    Private _count As Long = 0
    Public ev As System.Threading.ManualResetEvent
    Public closeForm As Boolean = False

    Private Sub LoadingScreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        TranslateForm()
        ' ev must be assigned before the form loads; setting it tells a waiting thread the form is
        ' ready.
        ev.Set()
    End Sub

    Private Sub TranslateForm()
        Me.Text = SharedResourceManager.GetString("STR_LOADING_2")
        Me.BtnCancel.Text = SharedResourceManager.GetString("STR_STOP_LOADING")
        Me.lblMessage.Text = SharedResourceManager.GetString("STR_LOADING_2")
    End Sub

    Public Sub UpdateText(dataCount As Long)
        ' Counts of zero or less are ignored; calls with 500 then 300 show a total of 800.
        If dataCount > 0 Then
            _count += dataCount
            Me.lblMessage.Text = SharedResourceManager.GetString("STR_LOADING_2") & " " & _count.ToString & " " & SharedResourceManager.GetString("STR_RECORDS")
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        fLoadingScreenFactory.cancelled = True
    End Sub

    Private Sub TM_AutoClose_Tick(sender As Object, e As EventArgs) Handles TM_AutoClose.Tick
        If closeForm Then
            Try
                Invoke(Sub()
                           Try
                               TM_AutoClose.Enabled = False
                               fLoadingScreenFactory.frm = Nothing
                               Me.Close()
                           Catch
                           End Try
                       End Sub)
            Catch
            End Try
        End If
    End Sub

    Private Sub fLoadingScreen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not closeForm Then
            fLoadingScreenFactory.cancelled = True
        End If
    End Sub

End Class
