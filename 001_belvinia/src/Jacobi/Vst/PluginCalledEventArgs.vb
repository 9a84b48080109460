' Carries one text message as event data; the message is set only by the constructor because the
' property setter is private.
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Interop.Host
Imports Jacobi.Vst.Core.Plugin

Namespace belvinia.Jacobi.Vst
   Class PluginCalledEventArgs
      Inherits EventArgs
      Public Sub New(ByVal message As String)
         Me.Message = message
      End Sub
      Public Property Message() As String
         Get
            Return m_Message
         End Get
         Private Set(value As String)
            m_Message = value
         End Set
      End Property
      Private m_Message As String
   End Class

End Namespace
