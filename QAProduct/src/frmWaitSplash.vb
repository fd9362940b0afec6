''' <summary>
''' "Please wait" notice. The export code declares a variable of this type in each export
''' method but never shows one.
''' </summary>
Public Class frmWaitSplash

End Class
