' Drives a light source and a power meter over one serial port from a Windows form, and logs timed
' readings for each chosen wavelength into up to four text tables. The user picks a port, a mode
' and a set of wavelength boxes. Start runs onerun at once and then on every Timer1 tick. onerun
' sets both units to each checked wavelength through lssetlam and pmsetlam, then calls onewave,
' which reads the wavelength and value and appends a row to the table numbered by tabulka. The
' shared flag allok stops the rest of a run when a unit fails to confirm its wavelength or the
' port is found closed, and only Start sets it again.
Imports System.IO.Ports

Public Class Form1
    ''' <summary>
    ''' Port names from GetPortNames, read again whenever the port list is refilled.
    ''' </summary>
    Dim myPort As Array
    Dim returnList As String
    ''' <summary>
    ''' Index of the next table to fill, 1 to 4. onerun resets it and onewave advances it for each
    ''' wavelength, row or no row, so a wavelength's table is its position among the checked boxes.
    ''' </summary>
    Dim tabulka As Integer = 1
    ''' <summary>
    ''' Set while onerun runs, so a Start or tick handled in its DoEvents starts no second run.
    ''' </summary>
    Dim inrun As Boolean
    Dim btn2clc As Boolean
    ''' <summary>
    ''' Selected index of ComboBoxsmmm held as text; VB converts it to a number when it is compared
    ''' with 0, 1 and 2.
    ''' </summary>
    Dim mode As String
    ''' <summary>
    ''' Number of checked wavelength boxes, counted again by adjmysize on every box change.
    ''' </summary>
    Dim chckd As Integer = 0
    ''' <summary>
    ''' Cleared by a failed wavelength check in pmsetlam or lssetlam, or by a tick that finds the
    ''' port closed. Set only by Start.
    ''' </summary>
    Dim allok As Boolean

    ''' <summary>
    ''' Everything stays locked until a port is chosen. adjmysize with no box checked gives the
    ''' narrow one-table layout and keeps Start disabled.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        myPort = IO.Ports.SerialPort.GetPortNames
        portComboBox.Items.AddRange(myPort)

        Button2.Enabled = False
        ComboBoxsmmm.Enabled = False


        CheckBox1.Enabled = False
        CheckBox2.Enabled = False
        CheckBox3.Enabled = False
        CheckBox4.Enabled = False
        CheckBox5.Enabled = False
        CheckBox6.Enabled = False
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        TextBox2.Enabled = False
        adjmysize()

    End Sub

    ''' <summary>
    ''' Closes the current port before scanning again, so a device plugged in later can be picked.
    ''' Enabling the list lets a new selection open a port.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        portComboBox.Items.Clear()
        portComboBox.Text = ""
        SerialPort1.Close()
        Label1.Text = "No device connected"
        myPort = IO.Ports.SerialPort.GetPortNames
        portComboBox.Items.AddRange(myPort)
        portComboBox.Enabled = True
    End Sub

    ''' <summary>
    ''' Selecting a port opens it, sends "n" and shows whatever arrives within 500 ms, trimmed, as
    ''' the device name. The list is then locked so the open port is not renamed; only Button1 or a
    ''' failed tick unlock it.
    ''' </summary>
    Private Sub portComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles portComboBox.SelectedIndexChanged
        SerialPort1.PortName = portComboBox.Text
        SerialPort1.Open()
        SerialPort1.Write("n")
        System.Threading.Thread.Sleep(500)
        Dim devname As String = SerialPort1.ReadExisting
        devname = devname.Trim
        Label1.Text = devname
        portComboBox.Enabled = False
        ' The mode radio buttons unlock only when the port is actually open.
        If SerialPort1.IsOpen Then RadioButton1.Enabled = True
        If SerialPort1.IsOpen Then RadioButton2.Enabled = True
    End Sub

    ''' <summary>
    ''' The interval must be a number of at least 15 seconds; for example "20" gives a
    ''' Timer1.Interval of 20000 ms. Any other entry resets the box to 15 and starts nothing. allok
    ''' is set to True so that a run stopped by a failed check can be started again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not IsNumeric(TextBox2.Text) OrElse CLng(TextBox2.Text) < 15 Then
            MessageBox.Show("min 15 sec")
            TextBox2.Focus()
            TextBox2.Text = 15
            Exit Sub
        End If
        TextBox2.Enabled = False
        Button2.Enabled = False
        ComboBoxsmmm.Enabled = False
        allok = True
        Timer1.Interval = CLng(TextBox2.Text) * 1000
        Timer1.Start()
        ' The first run happens immediately; the first tick comes one interval later.
        Call onerun()

    End Sub

    ''' <summary>
    ''' Walks the six boxes in a fixed order. For each checked box it sets the light source by its
    ''' index 1 to 6 and the meter by the wavelength in nm, then reads one row. allok is tested
    ''' before each box, so a failed check skips every later box in that run. Table numbers follow
    ''' this order among the checked boxes, the same order getname counts in.
    ''' </summary>
    Private Sub onerun()
        If inrun Then Exit Sub
        inrun = True
        tabulka = 1

        If CheckBox1.Checked And allok Then
            lssetlam(1)     'LS 1310
            pmsetlam(1310)  'PM 1310
            Call onewave()
        End If
        If CheckBox2.Checked And allok Then
            lssetlam(2)     'LS 1490
            pmsetlam(1490)  'PM 1490
            Call onewave()
        End If

        If CheckBox3.Checked And allok Then
            lssetlam(3)     'LS 1550
            pmsetlam(1550)  'PM 1550
            Call onewave()
        End If
        If CheckBox4.Checked And allok Then
            lssetlam(4)     'LS 1625
            pmsetlam(1625)  'PM 1625
            Call onewave()
        End If

        If CheckBox5.Checked And allok Then
            lssetlam(5)     'LS 850
            pmsetlam(850)   'PM 850
            Call onewave()
        End If
        If CheckBox6.Checked And allok Then
            lssetlam(6)     'LS 1300
            pmsetlam(1300)  'PM 1300
            Call onewave()
        End If

        inrun = False
    End Sub

    'allok is checked here as well because onerun() calls onewave for every wavelength
    Private Sub onewave()
        ' Asks for the wavelength with "l" and for the reading with "v", waiting 300 ms for each.
        ' DoEvents keeps the form responsive during these waits, and inrun stops a tick or Start
        ' in that time from starting a second run.
        If allok Then
            Dim line As String
            Dim meas As String

            Try
                SerialPort1.Write("l")
                System.Threading.Thread.Sleep(300)
                Application.DoEvents()
                line = SerialPort1.ReadExisting
                ' Only the first four characters of the "l" reply are kept as the wavelength
                ' column. A shorter reply throws and its table is left without a row.
                line = line.Substring(0, 4)
                SerialPort1.Write("v")
                System.Threading.Thread.Sleep(300)
                Application.DoEvents()
                meas = SerialPort1.ReadExisting.Trim
                ' A row is day.month., the time, a tab, the wavelength, a tab and the value with
                ' points turned into commas; for example a reply "-12.34" is written as "-12,34".
                meas = Date.Today.Day & "." & Date.Today.Month & ". " & TimeOfDay & vbTab & line & vbTab & meas.Replace(".", ",") & vbCrLf
                ' A tabulka above 4 matches no table and the row is dropped. Either mode enables
                ' at most four boxes, so the number stays within 1 to 4.
                If tabulka = 1 Then
                    TextBox1.AppendText(meas)
                ElseIf tabulka = 2 Then
                    TextBox3.AppendText(meas)
                ElseIf tabulka = 3 Then
                    TextBox4.AppendText(meas)
                ElseIf tabulka = 4 Then
                    TextBox5.AppendText(meas)
                End If
            Catch
            End Try
            ' Advanced even when the read failed, so later wavelengths keep their table positions.
            tabulka = tabulka + 1
        End If


    End Sub


    ''' <summary>
    ''' Stops only the timer; a run already in progress still finishes. Interval, Start and mode
    ''' become editable again.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Timer1.Stop()
        Button2.Enabled = True
        TextBox2.Enabled = True
        ComboBoxsmmm.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves table 1 only if it has text. getname(1) proposes a file name from the first checked
    ''' wavelength before the dialog opens.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox1.Text.Length > 0 Then
            getname(1)
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, TextBox1.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Table 1 is cleared only when the user answers Yes.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim mydltquestion As String
        mydltquestion = MsgBox("Delete content?", vbYesNo)
        If mydltquestion = vbYes Then
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Counts checked boxes in onerun's order, and when the count reaches okno, that box's
    ''' wavelength becomes the prefix of the timestamp. Example: with boxes 2 and 3 checked and okno
    ''' 2, box 1 leaves the count at 0, box 2 makes it 1 and box 3 makes it 2, so the name starts
    ''' "1550nm ". After a match the count jumps to 9, which is past any okno, so no later box
    ''' overwrites the name. The timestamp is Now as text with '.', ':' and '/' replaced by '-'.
    ''' </summary>
    Private Sub getname(okno As Integer)
        Dim myname As String
        Dim mycntr As Integer = 0
        myname = Now()
        myname = myname.Replace(".", "-")
        myname = myname.Replace(":", "-")
        myname = myname.Replace("/", "-")

        If CheckBox1.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "1310nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If

        If CheckBox2.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "1490nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If


        If CheckBox3.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "1550nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If


        If CheckBox4.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "1625nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If


        If CheckBox5.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "850nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If


        If CheckBox6.Checked Then
            mycntr = mycntr + 1
        End If
        If okno = mycntr Then
            SaveFileDialog1.FileName = "1300nm " & myname
            mycntr = 9 ' aj tak pride menej ako 4 takze vyskoci
        End If


    End Sub


    ''' <summary>
    ''' A tick runs a measurement while the port reports open. Otherwise it stops the timer, warns,
    ''' closes the port, refills the port list, disables Start and clears allok, so the user must
    ''' choose a port again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If SerialPort1.IsOpen Then
            Call onerun()
            Exit Sub
        End If
        Timer1.Stop()
        MsgBox("check connections..")
        TextBox2.Enabled = True
        ComboBoxsmmm.Enabled = True
        portComboBox.Items.Clear()
        SerialPort1.Close()
        Label1.Text = "No device connected"
        myPort = IO.Ports.SerialPort.GetPortNames
        portComboBox.Items.AddRange(myPort)
        portComboBox.Enabled = True
        Button2.Enabled = False
        allok = False
    End Sub

    ''' <summary>
    ''' Mode 2 widens the form to 1335 and the other modes set 893. Mode 0 sets both units to 850
    ''' nm, and modes 1 and 2 set them to 1310 nm: the meter first, then a 200 ms pause, then the
    ''' source. Start is enabled even if a check cleared allok, because Start sets allok again.
    ''' </summary>
    Private Sub ComboBoxsmmm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxsmmm.SelectedIndexChanged
        mode = ComboBoxsmmm.SelectedIndex

        If mode = 2 Then
            Me.Width = 1335
        Else
            Me.Width = 893
        End If

        If mode = 1 Or mode = 2 Then
            pmsetlam(1310)
            System.Threading.Thread.Sleep(200)
            lssetlam(1)     'LS 1310 - -  1310 nm
        ElseIf mode = 0 Then
            pmsetlam(850)
            System.Threading.Thread.Sleep(200)
            lssetlam(5)     'LS 850 - - 850 nm
        End If
        TextBox2.Focus()
        Button2.Enabled = True

    End Sub
    ''' <summary>
    ''' Reads the meter's wavelength with "l", keeping the first four characters. If it differs, the
    ''' loop sends "1" and reads again, up to 10 rounds of about 600 ms each, so a mismatch can take
    ''' about 6 s. Write and read errors are swallowed and leave the last value read. If the value
    ''' still differs, the timer stops, a warning shows and allok is cleared.
    ''' </summary>
    Private Sub pmsetlam(pmlambda As Integer)
        Dim lambda As String
        Dim cntr As Integer = 0

        Try
            SerialPort1.Write("l")
        Catch ex As Exception
        End Try
        System.Threading.Thread.Sleep(300)
        Try
            lambda = SerialPort1.ReadExisting
            lambda = lambda.Substring(0, 4)
        Catch ex As Exception
        End Try
        ' Val reads the leading digits, so "1310" equals 1310. Text that does not start with a
        ' number gives 0 and matches no wavelength.
        If Val(lambda) <> pmlambda Then
            Do
                Try
                    SerialPort1.Write("1")
                Catch ex As Exception
                End Try
                System.Threading.Thread.Sleep(300)
                Try
                    SerialPort1.Write("l")
                Catch ex As Exception
                End Try
                System.Threading.Thread.Sleep(300)
                Try
                    lambda = SerialPort1.ReadExisting
                    lambda = lambda.Substring(0, 4)
                Catch ex As Exception
                End Try
                cntr = cntr + 1
            Loop Until Val(lambda) = pmlambda Or cntr = 10
        End If
        If Val(lambda) <> pmlambda Then
            Timer1.Stop()
            MessageBox.Show("NOT COMPATIBLE PM UNIT CONNECTED")
            allok = False
        End If

    End Sub

    ''' <summary>
    ''' The Integer index from callers arrives as text; for example 3 becomes "3". The code sends
    ''' "X" and then that index, and 1.5 s later the trimmed reply must equal the same text. A
    ''' failed write or read leaves no matching reply, so it counts as a mismatch, which stops the
    ''' timer, warns and clears allok.
    ''' </summary>
    Private Sub lssetlam(lslambda As String)
        Dim lambda As String

        Try
            SerialPort1.Write("X")
            System.Threading.Thread.Sleep(100)
            SerialPort1.Write(lslambda)
            System.Threading.Thread.Sleep(1500)
            lambda = SerialPort1.ReadExisting
            lambda = lambda.Trim
        Catch ex As Exception
        End Try
        If lambda <> lslambda Then
            Timer1.Stop()
            MessageBox.Show("NOT COMPATIBLE LS UNIT CONNECTED")
            allok = False
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both radio buttons when the mode switches. This mode offers boxes 1
    ''' to 4 (1310 to 1625 nm) and turns off and unchecks boxes 5 and 6. Unchecking fires their
    ''' handlers, so adjmysize counts again.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        CheckBox1.Enabled = True
        CheckBox2.Enabled = True
        CheckBox3.Enabled = True
        CheckBox4.Enabled = True
        CheckBox5.Enabled = False
        CheckBox6.Enabled = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
    End Sub

    ''' <summary>
    ''' This mode offers only boxes 5 and 6 (850 and 1300 nm), so at most two tables fill.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        CheckBox1.Enabled = False
        CheckBox2.Enabled = False
        CheckBox3.Enabled = False
        CheckBox4.Enabled = False
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Enabled = True
        CheckBox6.Enabled = True
    End Sub

    ''' <summary>
    ''' Each box handler only redoes the layout through adjmysize.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Call adjmysize()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Call adjmysize()
    End Sub

    ''' <summary>
    ''' Table 1 takes the full width when fewer than two boxes are checked and half the width from
    ''' two on. Table 2 and its save and clear buttons show from two boxes. The form is 893 wide up
    ''' to two boxes, 1335 at three and 1777 at four; five or six leave the width as it is. With no
    ''' box checked, Start and the interval are disabled.
    ''' </summary>
    Private Sub adjmysize()
        chckd = 0
        If CheckBox1.Checked Then chckd = chckd + 1
        If CheckBox2.Checked Then chckd = chckd + 1
        If CheckBox3.Checked Then chckd = chckd + 1
        If CheckBox4.Checked Then chckd = chckd + 1
        If CheckBox5.Checked Then chckd = chckd + 1
        If CheckBox6.Checked Then chckd = chckd + 1


        If chckd < 2 Then
            TextBox1.Width = 870
        Else
            TextBox1.Width = 430
        End If

        If chckd < 2 Then
            TextBox3.Visible = False
        Else
            TextBox3.Visible = True
        End If
        If chckd < 2 Then
            Button6.Visible = False
        Else
            Button6.Visible = True
        End If

        If chckd < 2 Then
            Button7.Visible = False
        Else
            Button7.Visible = True
        End If


        If chckd < 3 Then
            Me.Width = 893
        End If

        If chckd = 3 Then
            Me.Width = 1335
        End If

        If chckd = 4 Then
            Me.Width = 1777
        End If
        If chckd = 0 Then
            Button2.Enabled = False
            TextBox2.Enabled = False
            Exit Sub
        End If
        Button2.Enabled = True
        TextBox2.Enabled = True
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Call adjmysize()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        Call adjmysize()
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        Call adjmysize()
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        Call adjmysize()
    End Sub

    ''' <summary>
    ''' Table 2 is cleared only when the user answers Yes.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim mydltquestion As String
        mydltquestion = MsgBox("Delete content?", vbYesNo)
        If mydltquestion = vbYes Then
            TextBox3.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Table 3 is cleared only when the user answers Yes.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim mydltquestion As String
        mydltquestion = MsgBox("Delete content?", vbYesNo)
        If mydltquestion = vbYes Then
            TextBox4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 4 is cleared only when the user answers Yes.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim mydltquestion As String
        mydltquestion = MsgBox("Delete content?", vbYesNo)
        If mydltquestion = vbYes Then
            TextBox5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves table 2 if it has text, named after the second checked wavelength.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If TextBox3.Text.Length > 0 Then
            getname(2)
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, TextBox3.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves table 3 if it has text, named after the third checked wavelength.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If TextBox4.Text.Length > 0 Then
            getname(3)
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, TextBox4.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves table 4 if it has text, named after the fourth checked wavelength.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If TextBox5.Text.Length > 0 Then
            getname(4)
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, TextBox5.Text)
            End If
        End If
    End Sub
End Class
