''' <summary>
''' Declares the confirmation form class, which has no members of its own here.
''' </summary>
Public Class frmConfirm

End Class
