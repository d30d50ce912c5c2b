Option Strict Off
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the grid's header row: SN, KANAL1 to KANAL10 in row 0, the columns of the printed
    ''' header. Rows stay as they are, and the current cell is left on the last header cell.
    ''' </summary>
    Private Sub axfbaslik()
        Dim k As Integer
        AxMSFlexGrid1.Cols = 11
        AxMSFlexGrid1.Row = 0
        AxMSFlexGrid1.Col = 0
        AxMSFlexGrid1.Text = "SN"
        For k = 1 To 10
            AxMSFlexGrid1.Col = k
            AxMSFlexGrid1.Text = "KANAL" & k
        Next
    End Sub

    ''' <summary>
    ''' Lists the records of c:\data_talnoro\anlik\ in ComboBox1, without ".txt" because anlikgetir
    ''' and Button9 add it back, gives the grid its header row alone and makes the port switch
    ''' usable.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dosya As String
        dosya = Dir("c:\data_talnoro\anlik\*.txt")
        While dosya <> ""
            ' Dir gives the name alone on Windows. Where "\" is no separator, the folder is part
            ' of the file's own name, so everything up to the last "\" goes too.
            dosya = Mid(dosya, InStrRev(dosya, "\") + 1)
            ComboBox1.Items.Add(Mid(dosya, 1, dosya.Length - 4))
            dosya = Dir()
        End While
        AxMSFlexGrid1.Rows = 1
        axfbaslik()
        ToggleSwitch1.Enabled = True
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        anlikgetir()
    End Sub

    ''' <summary>
    ''' Runs after every change of the port switch, clicked or set through InputValue. Recording
    ''' (ToggleSwitch2, "Kaydet") and the continuous table (ToggleSwitch3) are usable only while
    ''' the port is on.
    ''' </summary>
    Private Sub ToggleSwitch1_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleSwitch1.PostRunBlock
        ToggleSwitch2.Enabled = ToggleSwitch1.OutputValue
        ToggleSwitch3.Enabled = ToggleSwitch1.OutputValue
        Button4.Enabled = ToggleSwitch1.OutputValue
    End Sub

    ''' <summary>
    ''' Runs on each poll before the query goes out. TextBox1 is emptied so that Timer1 parses only
    ''' this poll's reply: when no reply comes, the last one is not read again.
    ''' </summary>
    Private Sub Button1_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.PostRunBlock
        TextBox1.Text = ""
    End Sub

End Class
