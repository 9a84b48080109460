Namespace belvinia.Jacobi.Vst
   ''' <summary>
   ''' The host side of a loaded plug-in: the plug-in's calls back to the program. A plug-in that
   ''' resizes its editor asks through SizeWindow; cSizeWindow passes the new size on to the
   ''' editor form.
   ''' </summary>
   Class HostCommandStub
      Implements Global.Jacobi.Vst.Core.Host.IVstHostCommandStub

      Public Event cSizeWindow(ByVal width As Integer, ByVal height As Integer)

      Public Function SizeWindow(ByVal width As Integer, ByVal height As Integer) As Boolean Implements Global.Jacobi.Vst.Core.Host.IVstHostCommandStub.SizeWindow
         RaiseEvent cSizeWindow(width, height)
         Return True
      End Function
   End Class

End Namespace
