''' <summary>
''' Defines a form class whose body adds no members or event handling of its own.
''' </summary>
Public Class FrmFAQ

End Class
