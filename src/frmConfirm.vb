''' <summary>
''' In the tests, the modal confirmation opened when no unmarked eudc files exist.
''' </summary>
Public Class frmConfirm

End Class
