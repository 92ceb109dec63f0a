''' <summary>
''' In the tests, the confirmation opened instead when eudc files exist without the install mark.
''' </summary>
Public Class frmConfirm2

End Class
