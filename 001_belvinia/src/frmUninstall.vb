Namespace belvinia
''' <summary>
''' The uninstaller's form (003, WindowsApplication1) under this program's namespace. A form from
''' another assembly gets no default instance in My.Forms; this class gives it one, so the
''' "/uninstall" start in MyApplication can show it.
''' </summary>
Friend Class frmUninstall
    Inherits WindowsApplication1.frmUninstall

    Public Sub New()
        ' The uninstaller's own search knows only the older unversioned layout; it is handed the
        ' data folder this program found.
        _appPath = ScanAppFolder()
    End Sub
End Class
End Namespace
