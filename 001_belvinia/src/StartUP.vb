' Routes unhandled exceptions to an error form. AddErrorHandlers hooks both UI-thread exceptions
' and those from other threads, and frmMyError decides through ExitApp whether the application
' quits.
Namespace belvinia
Module StartUP
	Sub AddErrorHandlers()
		AddHandler Application.ThreadException, AddressOf ThreadException
		AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomainException
	End Sub

	Private Sub ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
		Try
			Dim errFomr As New frmMyError
			errFomr.ShowErr(e.Exception, "Application.ThreadException")
			If errFomr.ExitApp Then Application.Exit()
			errFomr.Dispose()
		Catch
			' Reached when showing the error form itself fails; the application then exits
			' whatever happens.
			Try
				MessageBox.Show("Fatal Error", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Finally
				Application.Exit()
			End Try
		End Try
	End Sub

	Private Sub AppDomainException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
		Dim errFomr As New frmMyError
		' Continuing is offered only when the runtime is not already terminating the process.
		errFomr.btnContinue.Enabled = Not e.IsTerminating
		If TypeOf e.ExceptionObject Is System.Exception Then
			Dim ex As System.Exception = e.ExceptionObject
			errFomr.ShowErr(ex, "AppDomainException")
		Else
			Dim str = e.ExceptionObject
			errFomr.ShowErr(str.ToString, "AppDomainException", Now)
		End If
		If errFomr.ExitApp Then Application.Exit()
		errFomr.Dispose()
	End Sub
End Module
End Namespace
