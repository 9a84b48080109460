' A splash form that shows the application title and version on load. It exposes StatusText and
' Visible setters that may be called from any thread: off the UI thread they are marshalled with
' Invoke, and any exception is discarded.
Namespace belvinia
Friend NotInheritable Class SplashScreen1
    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        ' Initialize text fields
        Version.Text = "Версия " & modMisc.VersionString
    End Sub
    Friend Property StatusText As String
        Get
            Return Status.Text
        End Get
        Set(value As String)
            Try
                ' Invoke blocks until the UI thread has set the text. DoEvents then runs on the
                ' calling thread. Any exception, such as from a form already disposed, is
                ' discarded.
                If Status.InvokeRequired Then
                    Status.Invoke(Sub() Status.Text = value)
                    Windows.Forms.Application.DoEvents()
                Else
                    Status.Text = value
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Overloads hides the base property, so only calls through a SplashScreen1-typed reference use
    ''' this thread-aware setter.
    ''' </summary>
    Friend Overloads Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            Try
                If Me.InvokeRequired Then
                    Me.Invoke(Sub() MyBase.Visible = value)
                    Windows.Forms.Application.DoEvents()
                Else
                    MyBase.Visible = value
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property
End Class
End Namespace
