''' <summary>
''' Declares a class whose body here holds no members or behavior.
''' </summary>
Public Class DataViewer

End Class
