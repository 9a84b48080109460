Imports System.Threading
Imports System.Windows.Forms

Namespace belvinia
Module MyErrorHandlers
    ''' <summary>
    ''' Application.ThreadException only sees exceptions raised on the UI message loop. Other
    ''' threads reach the AppDomain handler.
    ''' </summary>
    Public Sub AddErrorHandlers()
        ' add the event handler for handling UI thread exceptions to the event
        AddHandler Application.ThreadException, AddressOf ThreadException
        ' add the event handler for handling non-UI thread exceptions to the event
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomainException
    End Sub

    ''' <summary>
    ''' Handles thread exceptions
    ''' </summary>
    ''' <param name="sender">standard</param>
    ''' <param name="e">standard</param>
    Private Sub ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            Dim result As New frmMyError
            ' exit the program if the user clicks Quit
            result.ShowErr(e.Exception, "Application.ThreadException")
            If result.ExitApp Then
                Application.Exit()
            End If
            result.Dispose()
        Catch
            ' If the error dialog itself fails, a plain message is shown and the application
            ' always exits.
            Try
                MessageBox.Show("Fatal Error", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                System.Windows.Forms.Application.Exit()
            End Try
        End Try
    End Sub

    'Handles non-UI thread exceptions
    Private Sub AppDomainException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim result As New frmMyError
        ' When the runtime is terminating, the process ends after this handler anyway, so
        ' continuing is not offered.
        result.btnContinue.Enabled = Not e.IsTerminating
        If TypeOf e.ExceptionObject Is System.Exception Then
            Dim ex As System.Exception
            ex = CType(e.ExceptionObject, Exception)
            result.ShowErr(ex, "AppDomainException")
        Else
            Dim eex As Object = e.ExceptionObject
            result.ShowErr(eex.ToString, "AppDomainException", Now)
        End If
        If result.ExitApp Then
            Application.Exit()
        End If
        result.Dispose()
    End Sub
End Module
End Namespace
