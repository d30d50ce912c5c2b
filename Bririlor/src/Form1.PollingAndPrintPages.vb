' Reads a reply string from TextBox1 on each timer tick, splits its dash-separated numeric fields
' and shows them on display controls; it also renders two printed pages, a line chart of logged
' values and a table copied from a flex grid. On each tick while ToggleSwitch1 is on, the handler
' alternates TextBox2 between A1 and A2, clicks Button1, then parses TextBox1 by its two-character
' prefix: B1 carries eight fields and B2 carries two. Each parsed value is scaled, capped and
' written to a NumericText control, and the matching BarMeter is set. When ToggleSwitch2 is on,
' each value is also copied to a second set of NumericText controls. printtext and printtext1 are
' PrintPage handlers: printtext takes its axis range from TextBox3 and TextBox4 and its points
' from ListBox1, and printtext1 prints every cell of AxMSFlexGrid1.
Imports TalroRix.UI
Imports System.Data.OleDb
Imports TalroRix.VI
Imports TalroRix.Network
Imports System
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing while ToggleSwitch1 is off, not even the counter. Parsing stops at the first
    ''' malformed field with Exit Sub, so fields before it keep their new values and fields after it
    ''' keep the previous tick's values.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ToggleSwitch1.OutputValue Then

            ' sayici counts each tick that ran with the switch on, whether or not the reply later
            ' parses.
            sayici = sayici + 1
            ' TextBox2 flips between A1 and A2 on each active tick, before Button1 is clicked; any
            ' other content, including an empty box, becomes A1.
            If TextBox2.Text <> "A1" Then
                TextBox2.Text = "A1"
            Else
                TextBox2.Text = "A2"
            End If
            Button1.PerformClick()
            ' Only the first two characters pick the layout. A reply with any other prefix, or one
            ' shorter than two characters, updates nothing. The B1 and B2 blocks are separate Ifs,
            ' but a prefix can match at most one of them.
            Dim xx As String = Mid(TextBox1.Text, 1, 2)
            Dim cx As Char
            Dim prevIndex As Integer
            Dim currIndex As Integer


            Dim coolx As Double
            Dim valzx As String
            Dim ifadexx As Integer

            ' B1 layout: the prefix, then eight fields, each preceded by a dash. Mid positions are
            ' 1-based, so the first dash must be at position 3.
            If xx = "B1" Then
                prevIndex = 3
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    ' Scans for the dash that closes this field. That dash must sit within six
                    ' positions of the opening dash, so a field holds at most five characters.
                    ' Past the end of the string Mid returns an empty string, never a dash, so a
                    ' truncated reply also ends the tick here.
                    currIndex = 4
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop
                    ' A field that is empty or not a number also ends the tick there.
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))

                    ' Scales the raw reading by 423.24 and caps it at 100. Nothing bounds it from
                    ' below, so a negative reading stays negative. Example: 2000 gives 4.7254...
                    coolx = coolx / 423.24


                    If coolx > 100 Then
                        coolx = 100
                    End If
                    ' Truncates to one decimal by cutting the text one character after the comma.
                    ' Under a culture whose decimal separator is a comma, 4.7254... becomes the
                    ' string 4,7254...; the comma is at position 2, so Mid keeps 3 characters,
                    ' 4,7, which converts back to 4.7. If no comma is found, the loop leaves
                    ' ifadexx at Length + 1 and the whole string is kept unrounded.
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))

                    ' Field 1 goes to NumericText1, and also to NumericText12 when ToggleSwitch2
                    ' is on. Fields 2 to 7 follow the same pattern with NumericText2-7 and
                    ' NumericText13-18.
                    NumericText1.InputText = coolx
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText12.InputText = (coolx)

                    End If
                    ' This handler only ever sets ControlIn to 1, once for each field that parsed.
                    BarMeter1.ControlIn = 1
                Else
                    Exit Sub
                End If
                ' The closing dash of one field is the opening dash of the next, so prevIndex
                ' moves onto it before the same scan repeats.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    ' Field 2 uses the same five-character limit, 423.24 scale, 100 cap and
                    ' one-decimal cut as field 1.
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))
                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText2.InputText = coolx
                    BarMeter2.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText13.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If
                ' Field 3, parsed the same way, feeding NumericText3, BarMeter3 and NumericText14.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))

                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText3.InputText = coolx
                    BarMeter3.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText14.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If
                ' Field 4, parsed the same way, feeding NumericText4, BarMeter4 and NumericText15.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))
                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText4.InputText = coolx
                    BarMeter4.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText15.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If

                ' Field 5, parsed the same way, feeding NumericText5, BarMeter5 and NumericText16.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))
                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText5.InputText = coolx
                    BarMeter5.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText16.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If

                ' Field 6, parsed the same way, feeding NumericText6, BarMeter6 and NumericText17.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))

                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText6.InputText = coolx
                    BarMeter6.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText17.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If

                ' Field 7, parsed the same way; its closing dash becomes the opening dash of the
                ' last field.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop

                    ifadexx = 0
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    coolx = CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1))

                    coolx = coolx / 423.24

                    If coolx > 100 Then
                        coolx = 100
                    End If
                    valzx = CStr(coolx)

                    For ifadexx = 1 To valzx.Length
                        If Mid(valzx, ifadexx, 1) = "," Then
                            Exit For
                        End If
                    Next
                    coolx = CDbl(Mid(valzx, 1, ifadexx + 1))
                    NumericText7.InputText = coolx
                    BarMeter7.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText18.InputText = (coolx)

                    End If
                Else
                    Exit Sub
                End If
                ' The eighth field has no closing dash: it is everything after the last dash up to
                ' the end of the string. Any trailing non-numeric characters make IsNumeric fail
                ' and skip it.
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    Dim coolz As Integer
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1)) Then Exit Sub
                    ' Offset 10496 and scale 30.7, then assigned to an Integer, which rounds to
                    ' the nearest whole number with halves going to even. Example: 13566 gives
                    ' (13566 - 10496) / 30.7 = 100, and 25846 gives exactly 500, the cap. Readings
                    ' below 10496 give negative values, which are not clamped.
                    coolz = (CDbl(Mid(TextBox1.Text, prevIndex + 1)) - 10496) / 30.7
                    If coolz > 500 Then
                        coolz = 500

                    End If
                    NumericText8.InputText = coolz
                    BarMeter8.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText19.InputText = (coolz)

                    End If

                Else
                    Exit Sub
                End If
            End If

            ' B2 layout: two dash-delimited fields. Unlike the last B1 field, the second field
            ' here still needs a closing dash, and the five-character limit applies to both.
            If xx = "B2" Then
                prevIndex = 3
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = 4
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop
                    Dim coolz As Integer
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    ' Offset 1102 and scale 30.1, rounded to Integer and capped at 500. For
                    ' example, 4112 gives 3010 / 30.1 = 100.
                    coolz = (CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) - 1102) / (30.1)
                    If coolz > 500 Then
                        coolz = 500

                    End If
                    NumericText9.InputText = (coolz)
                    BarMeter9.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText20.InputText = (coolz)

                    End If
                Else
                    Exit Sub
                End If
                prevIndex = currIndex
                cx = Mid(TextBox1.Text, prevIndex, 1)
                If cx = "-" Then
                    currIndex = prevIndex + 1
                    Do
                        cx = Mid(TextBox1.Text, currIndex, 1)
                        If cx = "-" Then
                            Exit Do
                        End If
                        currIndex = currIndex + 1
                        If currIndex > prevIndex + 6 Then
                            Exit Sub
                        End If
                    Loop
                    Dim coolz As Integer
                    If Not IsNumeric(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) Then Exit Sub
                    ' Offset 926 and scale 43.39, with the same rounding and 500 cap. For example,
                    ' 5265 gives 4339 / 43.39 = 100.
                    coolz = (CDbl(Mid(TextBox1.Text, prevIndex + 1, currIndex - prevIndex - 1)) - 926) / (43.39)
                    If coolz > 500 Then
                        coolz = 500

                    End If
                    NumericText10.InputText = (coolz)
                    BarMeter10.ControlIn = 1
                    If ToggleSwitch2.OutputValue = True Then
                        NumericText21.InputText = (coolz)

                    End If
                    ' surekli_kayıt runs only when ToggleSwitch3 is on and both B2 fields parsed;
                    ' a B1 reply or a failed B2 field never reaches it.
                    If ToggleSwitch3.OutputValue = True Then
                        surekli_kayıt()

                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' PrintPage handler that draws a 500 by 500 unit chart with its origin at (200, 600) on the
    ''' page. The plot spans x 200-700 and y 100-600, and y grows upwards because heights are
    ''' subtracted from 600.
    ''' </summary>
    Private Sub printtext(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        Dim v As Integer
        Dim xzeropoint As Integer
        Dim yzeropoint As Integer
        Dim nextxpoint As Integer
        Dim nextypoint As Integer
        Dim myPen As New Pen(Drawing.Color.Gray)
        Dim myFont As New Font("arial", 10)



        ' The header lines come from Label5, Label6 and ComboBox1 at fixed page coordinates,
        ' regardless of the margins in ev.
        ev.Graphics.DrawString("Başlama: " & Label5.Text & "   Bitiş: " & Label6.Text, myFont, System.Drawing.Brushes.Black, 60, 55)
        ev.Graphics.DrawString("Kayıt No: " & ComboBox1.Text, myFont, System.Drawing.Brushes.Black, 60, 70)


        xzeropoint = 200
        yzeropoint = 600

        myPen.Width = 1
        ' Ten vertical grid lines at 50-unit steps, each labelled with the value at that tenth of
        ' the TextBox3-to-TextBox4 range. Example: 0 and 100 give labels 10, 20 ... 100 under x =
        ' 250 ... 700. Val takes the leading number of each box and reads text without one as 0.
        For v = 0 To 9
            nextxpoint = (v + 1) * 50
            ev.Graphics.DrawLine(myPen, xzeropoint + nextxpoint, yzeropoint, xzeropoint + nextxpoint, yzeropoint - 500)
            ev.Graphics.DrawString(Val(TextBox3.Text) + (v + 1) * (Val(TextBox4.Text) - Val(TextBox3.Text)) / 10, myFont, System.Drawing.Brushes.Black, xzeropoint + nextxpoint - 11, yzeropoint + 9)

        Next

        ' Horizontal lines are labelled with their raw height, 50 to 500, so the vertical axis is
        ' not scaled. A list value plots at its own number of units: 500 reaches the top line, and
        ' larger values rise above it.
        For v = 50 To 500 Step 50
            nextypoint = v

            ev.Graphics.DrawLine(myPen, xzeropoint, yzeropoint - v, xzeropoint + 500, yzeropoint - v)
            ev.Graphics.DrawString(v, myFont, System.Drawing.Brushes.Black, xzeropoint - 32, yzeropoint - v - 7)
        Next
        ' The axes are drawn after the grid, with a thicker black pen, so they lie over it. The
        ' same pen, still black and 2 wide, then draws the data line.
        myPen.Width = 2
        myPen.Color = System.Drawing.Color.Black
        ev.Graphics.DrawLine(myPen, xzeropoint, yzeropoint, xzeropoint, yzeropoint - 500)
        ev.Graphics.DrawLine(myPen, xzeropoint, yzeropoint, xzeropoint + 500, yzeropoint)
        ' Joins each pair of consecutive ListBox1 items with a segment, so fewer than two items
        ' draws nothing.
        For v = 0 To ListBox1.Items.Count - 2

            ' Item v sits at 500 * v / (end - start). That is one list item per unit of the range,
            ' so items beyond the range fall right of the chart. An empty range (TextBox4 equal to
            ' TextBox3, or both empty) draws no line.
            If Val(TextBox4.Text) = Val(TextBox3.Text) Then Exit For
            ' Assigning to Integer rounds the positions. With a range of 0 to 100, item 3 lands
            ' 500 * 3 / 100 = 15 units right of the axis and item 4 lands at 20.
            nextxpoint = 500 * v / (Val(TextBox4.Text) - Val(TextBox3.Text))
            nextypoint = 500 * (v + 1) / (Val(TextBox4.Text) - Val(TextBox3.Text))
            Dim intcoordinat1 As Integer
            Dim intcoordinat2 As Integer
            ' Val reads each item as a number, so an item without a leading number plots at height
            ' 0, on the axis.
            intcoordinat1 = Val(Me.ListBox1.Items(v))
            intcoordinat2 = Val(Me.ListBox1.Items(v + 1))

            ev.Graphics.DrawLine(myPen, xzeropoint + nextxpoint, yzeropoint - intcoordinat1, xzeropoint + nextypoint, yzeropoint - intcoordinat2)


        Next
        ' The chart always fits on a single page and is never split.
        ev.HasMorePages = False
        ' Pen and Font hold GDI+ resources and are released once drawing ends.
        myPen.Dispose()
        myFont.Dispose()
    End Sub


    ''' <summary>
    ''' PrintPage handler that prints a date and time line, then every cell of AxMSFlexGrid1 as a
    ''' fixed grid: columns 55 units apart from x = 60, rows 16 units apart from y = 110. Nothing is
    ''' wrapped or paged, so a long cell text overlaps the next column, and rows past the bottom of
    ''' the page are cut off.
    ''' </summary>
    Private Sub printtext1(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        Dim sayi As Integer
        Dim v As Integer
        Dim x As Integer
        Dim y As Integer = 110
        Dim ypos As Single
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim MS As String
        Dim myPen As New Pen(Drawing.Color.Gray)


        sayi = 0

        ' v is still 0 here, so the line starts at x = 60, 22 units above the first row. Day and
        ' month are not zero-padded, so day 5 of month 3 prints as 5/3/ followed by the year, and
        ' TimeString adds the current time.
        ev.Graphics.DrawString("Tarih: " & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & " " & TimeString, New Font("arial", 10), System.Drawing.Brushes.Black, 60 + v * 55, y - 22)


        x = 50

        ypos = 0




        printFont = New Font("Arial", 10)

        ' The grid is read by selecting a cell through Row and Col and then reading Text, so after
        ' printing, the grid's current cell is left on the last cell printed.
        For sayfa = 0 To (AxMSFlexGrid1.Rows - 1)
            AxMSFlexGrid1.Row = sayfa
            ypos = topMargin + (sayi * printFont.GetHeight(ev.Graphics))


            For v = 0 To (AxMSFlexGrid1.Cols - 1)
                AxMSFlexGrid1.Row = sayfa
                AxMSFlexGrid1.Col = v
                MS = AxMSFlexGrid1.Text
                ' Row 0 is drawn 4 units further left than the data rows; all other positions
                ' follow only from the row and column numbers.
                If sayfa = 0 Then
                    ev.Graphics.DrawString(MS, printFont, System.Drawing.Brushes.Black, 60 + v * 55 - 4, y + sayfa * 16)

                Else
                    ev.Graphics.DrawString(MS, printFont, System.Drawing.Brushes.Black, 60 + v * 55, y + sayfa * 16)

                End If
            Next

        Next
        ' The whole grid is drawn in this one call, so printing ends after a single page.
        ev.HasMorePages = False
    End Sub

End Class
