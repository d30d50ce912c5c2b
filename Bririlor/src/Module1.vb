''' <summary>
''' Holds project-wide Friend fields for a Form2 and a Form1 instance.
''' </summary>
Module Module1
    Friend F2 As Form2
    Friend F1 As Form1
End Module
