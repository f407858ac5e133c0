''' <summary>
''' Declares an empty public class that defines no fields or methods.
''' </summary>
Public Class frmSaveDialog
End Class
