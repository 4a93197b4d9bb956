''' <summary>
''' Form class with no members of its own here; modGlobal.Main runs it.
''' </summary>
Public Class frmMaster

End Class
