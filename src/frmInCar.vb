''' <summary>
''' Declares an empty form class with no fields, handlers or drawing code.
''' </summary>
Public Class frmInCar

End Class
