Option Strict Off
Option Explicit On

''' <summary>
''' The program's second form. Module1 declares F2 for it, but nothing creates or shows it.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

End Class
