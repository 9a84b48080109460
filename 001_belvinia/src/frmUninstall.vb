Namespace belvinia
''' <summary>
''' The uninstaller's form (003, WindowsApplication1) under this program's namespace. A form from
''' another assembly gets no default instance in My.Forms; this class gives it one, so the
''' "/uninstall" start in MyApplication can show it.
''' </summary>
Friend Class frmUninstall
    Inherits WindowsApplication1.frmUninstall
End Class
End Namespace
