''' <summary>
''' Progress notice for loading a web page. MDIParent1 reaches it through its default instance and
''' hides it whenever a child window is activated, so it never stays on screen behind a child.
''' </summary>
Public Class frmWebPageProgress

End Class
