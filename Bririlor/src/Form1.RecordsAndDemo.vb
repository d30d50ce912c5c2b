' Shows, prints and adds ten-channel semicolon-separated records in the MSFlexGrid, and fills the
' channel displays with generated demo values. anlikgetir loads the file named by ComboBox1 from
' the anlik folder into grid rows. Button9 prints that same file, and pd_Printpage formats each
' line through str_ayar into 16-character columns. The print path shares streamToPrint, printFont
' and the yazmi flag across pages, so Button9 must reset yazmi and open the stream before Print
' starts. surekli_kayıt adds one grid row from the current NumericText values, which Timer3 writes
' while ToggleSwitch4 is on.
Imports Microsoft.Win32
Imports System.IO.Directory
Imports System.IO
Imports System.data.odbc
Imports System.data.oledb
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a semicolon-separated line into fixed-width text for printing. Each field ending at
    ''' one of the first 11 semicolons is right-padded with spaces to 16 characters and appended.
    ''' Longer fields are kept whole, so later columns shift. Text after the last semicolon, or past
    ''' the 11th, is dropped, and a line with no semicolon gives an empty string. Example: "3;12.5;"
    ''' gives "3" plus 15 spaces, then "12.5" plus 12 spaces, 32 characters in all.
    ''' </summary>
    Private Function str_ayar(ByVal satir As String) As String
        Dim i, uz As Integer
        Dim karekter As String
        Dim onceki_yer As Integer
        Dim son As Integer
        Dim onceki_kisi As String
        str_ayar = ""
        onceki_kisi = ""
        son = 0
        uz = satir.Length
        For i = 1 To uz
            karekter = Mid(satir, i, 1)
            If karekter = ";" Then son = son + 1
            ' The first field is cut from position 1 because no earlier semicolon exists. From
            ' here on, onceki_yer marks where the next field starts.
            If karekter = ";" And son = 1 Then
                onceki_kisi = Mid(satir, 1, i - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = onceki_kisi
                onceki_yer = i
            End If

            ' Branches 2 to 11 differ only in the count. Two adjacent semicolons give an empty
            ' field, which becomes 16 spaces.
            If karekter = ";" And son = 2 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If

            If karekter = ";" And son = 3 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If

            If karekter = ";" And son = 4 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If

            If karekter = ";" And son = 5 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If

            If karekter = ";" And son = 6 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If

            If karekter = ";" And son = 7 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If
            If karekter = ";" And son = 8 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If
            If karekter = ";" And son = 9 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If
            If karekter = ";" And son = 10 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If
            If karekter = ";" And son = 11 Then
                onceki_kisi = Mid(satir, onceki_yer + 1, i - onceki_yer - 1)
                While onceki_kisi.Length < 16
                    onceki_kisi = onceki_kisi & " "
                End While
                str_ayar = str_ayar & onceki_kisi
                onceki_yer = i
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the grid with one file line per row and one semicolon-terminated field per column,
    ''' columns 0 to 10. The splitting matches str_ayar, so only the first 11 fields appear and text
    ''' after the last semicolon is not shown.
    ''' </summary>
    Private Sub anlikgetir()
        If Panel2.Visible = False Then Panel2.Visible = True
        Dim str As String
        Dim i, f, satir_no As Integer, sn As Integer

        ' Val reads only a leading number. Empty or non-numeric text such as "abc" ends here
        ' before the grid is touched. "7x" passes as 7, but the file name still uses the full text
        ' "7x".
        If Val(ComboBox1.Text) = 0 Then Exit Sub
        satir_no = 0
        f = 1
        ' The reset runs before the existence check, so a name with no file leaves the previous
        ' records cleared.
        AxMSFlexGrid1.Clear()
        AxMSFlexGrid1.Rows = 1
        axfbaslik()
        If System.IO.File.Exists("c:\data_talnoro\anlik\" & ComboBox1.Text & ".txt") = False Then Exit Sub
        FileOpen(1, "c:\data_talnoro\anlik\" & ComboBox1.Text & ".txt", OpenMode.Input)
        Dim okunan_yer As String
        While Not EOF(1)
            okunan_yer = LineInput(1)
            satir_no = satir_no + 1
            ' Row 0 stays for the header, so the third file line lands in row 3.
            AxMSFlexGrid1.Rows = satir_no + 1
            AxMSFlexGrid1.Row = satir_no
            sn = 0
            For f = 1 To okunan_yer.Length
                str = Mid(okunan_yer, f, 1)
                If str = ";" Then sn = sn + 1
                If str = ";" And sn = 1 Then
                    ' Col is sn - 1, so the field closed by the first semicolon goes to column 0
                    ' and the eleventh to column 10. i keeps the position of the previous
                    ' semicolon.
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, 1, f - 1)
                    i = f
                End If
                If str = ";" And sn = 2 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 3 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 4 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 5 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 6 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 7 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 8 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 9 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 10 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
                If str = ";" And sn = 11 Then
                    AxMSFlexGrid1.Col = sn - 1
                    AxMSFlexGrid1.Text = Mid(okunan_yer, i + 1, f - i - 1)
                    i = f
                End If
            Next
        End While
        FileClose(1)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    End Sub

    Private Sub Button10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        AxMSFlexGrid1.Clear()
        AxMSFlexGrid1.Rows = 1
    End Sub

    ''' <summary>
    ''' Runs once per page and draws lines from streamToPrint at successive font heights below the
    ''' top margin. Lines per page is the margin height divided by the font height. A 900-unit
    ''' margin with a 12.5-unit line gives 72.
    ''' </summary>
    Private Sub pd_Printpage(ByVal sender As Object, _
            ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        ' Calculate the number of lines per page.
        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        ' Print each line of the file.
        line = streamToPrint.ReadLine()
        ' yazmi is 0 only until the first page is drawn, so the date and channel header appear on
        ' the first page alone.
        If yazmi <> 1 Then
            ev.Graphics.DrawString("Tarih: " & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & " " & TimeString, New Font("arial", 10, Drawing.FontStyle.Regular), Brushes.Black, 85, 50)
            ev.Graphics.DrawString("SN        KANAL1    KANAL2    KANAL3    KANAL4    KANAL5    KANAL6    KANAL7    KANAL8    KANAL9    KANAL10", New Font("arial", 8, Drawing.FontStyle.Regular), Brushes.Black, 85, 72)
        End If
        yazmi = 1

        ' A String compared with Nothing counts Nothing as empty, so both end of file and an empty
        ' line in the file stop the loop.
        While count < linesPerPage And line <> Nothing
            yPos = topMargin + count * printFont.GetHeight(ev.Graphics)
            ev.Graphics.DrawString(str_ayar(line), printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
            ' When the page is full, the next line is not read, so it stays in the stream for the
            ' next page. line still holds the last printed text, so Peek tells whether more follows.
            If count < linesPerPage Then line = streamToPrint.ReadLine()
        End While

        ' More pages follow only when the page filled up and the stream still has characters. If
        ' the file's last line exactly fills a page, Peek is -1 and printing ends.
        If line <> Nothing AndAlso streamToPrint.Peek() <> -1 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' pd_Printpage reads the reader and font from fields on every page. PrintDocument.Print raises
    ''' PrintPage for all pages before returning, so Finally closes the reader after printing ends.
    ''' A missing file or a printer error is reported in a message box.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        yazmi = 0
        Try
            streamToPrint = New StreamReader("c:\data_talnoro\anlik\" & ComboBox1.Text & ".txt")
            Try
                printFont = New Font("Arial", 8)
                Dim pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf pd_Printpage
                pd.Print()
            Finally
                streamToPrint.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show("An error occurred printing the file - " & ex.Message)
        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Adds a row with half of sayici in column 0 and the ten channel readings in columns 1 to 10.
    ''' / divides as floating point, so a sayici of 5 shows as 2.5.
    ''' </summary>
    Private Sub surekli_kayıt()
        axfbaslik()
        ' Rows grows before Row is set, so the new bottom row exists when it is selected.
        AxMSFlexGrid1.Rows = AxMSFlexGrid1.Rows + 1
        AxMSFlexGrid1.Row = AxMSFlexGrid1.Rows - 1
        AxMSFlexGrid1.Col = 0
        AxMSFlexGrid1.Text = sayici / 2
        AxMSFlexGrid1.Col = 1
        AxMSFlexGrid1.Text = NumericText1.Text
        AxMSFlexGrid1.Col = 2
        AxMSFlexGrid1.Text = NumericText2.Text
        AxMSFlexGrid1.Col = 3
        AxMSFlexGrid1.Text = NumericText3.Text
        AxMSFlexGrid1.Col = 4
        AxMSFlexGrid1.Text = NumericText4.Text
        AxMSFlexGrid1.Col = 5
        AxMSFlexGrid1.Text = NumericText5.Text
        AxMSFlexGrid1.Col = 6
        AxMSFlexGrid1.Text = NumericText6.Text
        AxMSFlexGrid1.Col = 7
        AxMSFlexGrid1.Text = NumericText7.Text
        AxMSFlexGrid1.Col = 8
        AxMSFlexGrid1.Text = NumericText8.Text
        AxMSFlexGrid1.Col = 9
        AxMSFlexGrid1.Text = NumericText9.Text
        AxMSFlexGrid1.Col = 10
        AxMSFlexGrid1.Text = NumericText10.Text

    End Sub

    Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If Me.Panel2.Visible = False Then Panel2.Visible = True
    End Sub

    Private Sub Button2_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.PostRunBlock
        AxMSFlexGrid1.Clear()
        AxMSFlexGrid1.Rows = 1
    End Sub

    ''' <summary>
    ''' While ToggleSwitch4 is on, each tick advances demo and writes ten derived values. demo wraps
    ''' from 101 to 0, so it cycles 0 to 100. Channel n above 1 gets demo plus demo divided by 12 -
    ''' n. At demo 20, channel 2 shows 22 and channel 10 shows 30.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If ToggleSwitch4.OutputValue = True Then
            demo = demo + 1
            If demo > 100 Then demo = 0
            NumericText1.InputText = demo
            NumericText2.InputText = demo + demo / 10
            NumericText3.InputText = demo + demo / 9
            NumericText4.InputText = demo + demo / 8
            NumericText5.InputText = demo + demo / 7
            NumericText6.InputText = demo + demo / 6
            NumericText7.InputText = demo + demo / 5
            NumericText8.InputText = demo + demo / 4
            NumericText9.InputText = demo + demo / 3
            NumericText10.InputText = demo + demo / 2
            ' This is demo mod 5 through integer division. At every multiple of 5, including 0,
            ' channels 5 and 10 are forced to 0. So demo 35 zeroes both, while demo 36 gives about
            ' 41.14 and 54.
            If 0 = demo - 5 * (demo \ 5) Then
                NumericText5.InputText = 0
                NumericText10.InputText = 0
            End If

        End If
    End Sub

    Private Sub NumericText1_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericText1.PostRunBlock
    End Sub

    Private Sub Button4_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.PostRunBlock
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
    End Sub

    Private Sub ToggleSwitch4_PostRunBlock(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleSwitch4.PostRunBlock
    End Sub

End Class
