' Marks a VstPlugin as a side channel by reporting vType 1.
Namespace belvinia
Friend Class VstSideChannel
    Inherits VstPlugin


    Public Overrides ReadOnly Property vType As Integer
        Get
            Return 1
        End Get
    End Property
End Class
End Namespace
