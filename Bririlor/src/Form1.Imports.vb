Imports TalroRix.IO.Serial
Imports TalroRix.Timers
Imports TalroRix.Visual.Timer
Imports TalroRix.Arrays.Array
Imports TalroRix.Engine.Wires


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
