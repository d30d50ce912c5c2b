Option Strict Off
Option Explicit On
Imports System.String

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for clipboard, drag-and-drop and common
    ''' dialogs, and Application.Run blocks here until this form closes.
    ''' </summary>
    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' TalroRix.Diagram.Initialize receives the form only after InitializeComponent has created and
    ''' assigned these controls, so that call must stay second.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        TalroRix.Diagram.Initialize(Me)

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and other managed objects must not be
        ' touched then.
        If disposing Then
            ' components stays Nothing when no designer component needed a container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form's own window and child controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
