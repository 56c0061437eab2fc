Imports System.IO.Ports
Imports System.Reflection
Imports Xunit

' Drives Form1 through its controls, as the program joins them, on an Xvfb display, with the
' device stand-in on /dev/ttyUSB0 and units of other kinds on /dev/ttyUSB1 and /dev/ttyUSB2
' (run.sh test).
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts from a freshly
    ''' constructed form that Dispose closes again.
    ''' </summary>
    Private ReadOnly form As New OPM.Form1()

    Public Sub New()
        ' Showing the form and pumping events once lets its Load handling finish before a test
        ' touches the controls.
        form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Boxes() As CheckBox()
        ' The six boxes, in order, stand for 1310, 1490, 1550, 1625, 850 and 1300 nm, the same
        ' list that the device steps through.
        Return {form.CheckBox1, form.CheckBox2, form.CheckBox3, form.CheckBox4, form.CheckBox5, form.CheckBox6}
    End Function

    Private Sub Pick(port As String)
        ' Setting SelectedItem raises the selection change at once, so the port is already open
        ' and queried when Pick returns.
        form.portComboBox.SelectedItem = port
    End Sub

    ' Picks the port, chooses SM, checks the boxes and presses Start with the interval at 15 s.
    Private Sub Measure(port As String, ParamArray checked As CheckBox())
        Pick(port)
        form.RadioButton1.Checked = True
        For Each box As CheckBox In checked
            box.Checked = True
        Next
        form.TextBox2.Text = "15"
        form.Button2.PerformClick()
    End Sub

    Private Shared Function Rows(table As TextBox) As Integer
        ' Text ending in a line break leaves an empty last entry in Lines, so only non-empty lines
        ' count as rows.
        Return table.Lines.Count(Function(line) line <> "")
    End Function

    ' Lets the form's timer run until the condition holds or the seconds have passed.
    Private Shared Function Within(seconds As Integer, condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        ' DoEvents lets the form's timer ticks run on this thread between checks, and the
        ' condition is checked again on return so a result reached at the deadline still counts.
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condition()
    End Function

    ' Runs the action while a timer hands each dialog that it opens to answer.
    Private Sub WhileDialogs(action As Action, answer As Action(Of Form))
        ' A message box runs its own message loop, so this timer keeps ticking while the action is
        ' blocked inside the dialog.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' The open forms are copied first because answering a
                                       ' dialog closes it and changes Application.OpenForms while
                                       ' it is being walked.
                                       For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If dialog IsNot form AndAlso dialog.Visible Then answer(dialog)
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ' Presses the button on each message box that the action opens, and returns their texts (Mono's
    ' message box keeps its text in the field msgbox_text).
    Private Function Answer(button As String, action As Action) As List(Of String)
        Dim texts As New List(Of String)
        WhileDialogs(action, Sub(dialog)
                                 texts.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
                                 Press(dialog, button)
                             End Sub)
        Return texts
    End Function

    ' Runs the action, and the step once at the first point where the round it starts lets
    ' events be handled (the DoEvents in onewave, after "l" is sent).
    Private Shared Sub InTheRound(action As Action, stepInRound As Action)
        ' This timer only ticks once the round pumps messages, and it stops itself before the step
        ' so the step runs exactly once.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       stepInRound()
                                   End Sub
            timer.Start()
            action()
        End Using
    End Sub

    Private Shared Sub Press(dialog As Form, button As String)
        ' First throws if the dialog has no button with that text, so a wrong button name fails
        ' the test.
        dialog.Controls.OfType(Of Button)().First(Function(control) control.Text = button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartListsThePortsAndLocksAllButThePortChoice()
        ' The combo box must list the system's serial ports in the same order.
        Assert.Equal(SerialPort.GetPortNames(), form.portComboBox.Items.Cast(Of String)())
        Assert.True(form.portComboBox.Enabled And form.Button1.Enabled)
        For Each locked As Control In New Control() {form.Button2, form.TextBox2, form.RadioButton1, form.RadioButton2}.Concat(Boxes())
            Assert.False(locked.Enabled, locked.Name)
        Next
    End Sub

    <Fact>
    Public Sub SmAndMmUnlockOnlyTheirOwnWavelengths()
        form.RadioButton2.Checked = True
        form.CheckBox5.Checked = True
        form.RadioButton1.Checked = True
        ' SM unlocks 1310 to 1625, and switching modes unchecks a box of the other mode.
        Assert.Equal({True, True, True, True, False, False}, Boxes().Select(Function(box) box.Enabled))
        Assert.False(form.CheckBox5.Checked)
        form.CheckBox1.Checked = True
        form.RadioButton2.Checked = True
        Assert.Equal({False, False, False, False, True, True}, Boxes().Select(Function(box) box.Enabled))
        Assert.False(form.CheckBox1.Checked)
    End Sub

    <Fact>
    Public Sub CheckedWavelengthsSizeTheTablesAndTheForm()
        form.RadioButton1.Checked = True
        form.CheckBox1.Checked = True
        Assert.True(form.Button2.Enabled And form.TextBox2.Enabled)
        Assert.Equal(870, form.TextBox1.Width)
        Assert.False(form.TextBox3.Visible)
        form.CheckBox2.Checked = True
        ' With a second table, the first table's width drops from 870 to 430 so the tables can sit
        ' side by side.
        Assert.Equal(430, form.TextBox1.Width)
        Assert.True(form.TextBox3.Visible And form.Button6.Visible And form.Button7.Visible)
        form.CheckBox3.Checked = True
        Assert.Equal(1335, form.Width)
        form.CheckBox4.Checked = True
        ' The fourth table widens the form by 442, from 1335 to 1777.
        Assert.Equal(1777, form.Width)
        For Each box As CheckBox In Boxes()
            box.Checked = False
        Next
        Assert.False(form.Button2.Enabled Or form.TextBox2.Enabled)
        Assert.Equal(893, form.Width)
    End Sub

    <Fact>
    Public Sub PickingAPortShowsTheDeviceNameAndUnlocksSmAndMm()
        Pick("/dev/ttyUSB0")
        Assert.Equal("OPM device stand-in", form.Label1.Text)
        Assert.False(form.portComboBox.Enabled)
        Assert.True(form.RadioButton1.Enabled And form.RadioButton2.Enabled)
    End Sub

    <Fact>
    Public Sub StartPutsEachCheckedWavelengthsReadingInItsTable()
        Measure("/dev/ttyUSB0", form.CheckBox1, form.CheckBox3)
        ' The row is a numbered entry, some text, the wavelength and the reading, separated by
        ' tabs. For 1310 the device gives -3.0 - 0.7 = -3.70, and the table shows it with a comma.
        Assert.Matches("^\d+\.\d+\. .+\t1310\t-3,70\r\n$", form.TextBox1.Text)
        Assert.Matches("^\d+\.\d+\. .+\t1550\t-3,40\r\n$", form.TextBox3.Text)
        ' A reply cut short loses its row, and the next wavelength still goes into its own table.
        form.Button3.PerformClick()
        ' Reading 3 characters takes away part of the "1310" reply, so that round adds no row to
        ' TextBox1 while TextBox3 still gets its second row.
        InTheRound(AddressOf form.Button2.PerformClick, Sub() form.SerialPort1.Read(New Char(2) {}, 0, 3))
        Assert.Equal(1, Rows(form.TextBox1))
        Assert.Equal(2, Rows(form.TextBox3))
    End Sub

    <Fact>
    Public Sub StartRefusesAnIntervalUnder15SecondsOrNotANumber()
        form.RadioButton1.Checked = True
        form.CheckBox1.Checked = True
        For Each interval As String In {"5", ""}
            form.TextBox2.Text = interval
            ' "5" is under the minimum and an empty box is not a number. Both raise the same
            ' message and reset the interval to 15.
            Assert.Equal({"min 15 sec"}, Answer("OK", AddressOf form.Button2.PerformClick))
            Assert.Equal("15", form.TextBox2.Text)
        Next
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    ' /dev/ttyUSB1 answers a wrong number, /dev/ttyUSB2 no reading at all.
    <Theory>
    <InlineData("/dev/ttyUSB1")>
    <InlineData("/dev/ttyUSB2")>
    Public Sub StartOnAUnitOfAnotherKindReportsBothUnitsAndWritesNoRow(port As String)
        Dim messages As List(Of String) = Answer("OK", Sub() Measure(port, form.CheckBox1))
        ' Both messages come in this order on either port, one per unit.
        Assert.Equal({"NOT COMPATIBLE LS UNIT CONNECTED", "NOT COMPATIBLE PM UNIT CONNECTED"}, messages)
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub TheTimerRepeatsTheRoundUntilThePortIsClosed()
        Measure("/dev/ttyUSB0", form.CheckBox1)
        ' With the interval at 15 s, a second row should appear within 20 s from the timer's next
        ' round.
        Assert.True(Within(20, Function() Rows(form.TextBox1) = 2))
        form.Button1.PerformClick()
        ' Once the port is closed, the timer's next round shows this message and disables the
        ' timer.
        Assert.Equal({"check connections.."}, Answer("OK", Sub() Within(20, Function() Not form.Timer1.Enabled)))
        Assert.True(form.portComboBox.Enabled)
        Assert.Contains("/dev/ttyUSB0", form.portComboBox.Items.Cast(Of String)())
        Assert.False(form.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub StopEndsTheRoundsAndUnlocksStart()
        ' Stop and Start pressed while a round runs start no second round inside it.
        Assert.Empty(Answer("OK", Sub() InTheRound(Sub() Measure("/dev/ttyUSB0", form.CheckBox1, form.CheckBox3),
                                                   Sub()
                                                       ' Stop and then Start are pressed inside the running
                                                       ' round. Answer must collect no message box from
                                                       ' them.
                                                       form.Button3.PerformClick()
                                                       form.Button2.PerformClick()
                                                   End Sub)))
        ' The round already under way still finishes and writes both tables.
        Assert.Matches("^\d+\.\d+\. .+\t1310\t-3,70\r\n$", form.TextBox1.Text)
        Assert.Matches("^\d+\.\d+\. .+\t1550\t-3,40\r\n$", form.TextBox3.Text)
        form.Button3.PerformClick()
        Assert.True(form.Button2.Enabled And form.TextBox2.Enabled)
        ' 17 s is longer than the 15 s interval, so no further row may appear after Stop.
        Assert.False(Within(17, Function() Rows(form.TextBox1) > 1))
    End Sub

    <Fact>
    Public Sub RefreshPortsClosesThePortSoThatItCanBePickedAgain()
        Pick("/dev/ttyUSB0")
        ' Refreshing closes the port and clears the choice, which is why the same port can be
        ' picked again below.
        form.Button1.PerformClick()
        Assert.Equal("No device connected", form.Label1.Text)
        Assert.True(form.portComboBox.Enabled)
        Assert.Equal("", form.portComboBox.Text)
        Pick("/dev/ttyUSB0")
        Assert.Equal("OPM device stand-in", form.Label1.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheTableToAFileNamedForItsWavelength()
        Dim opened As Boolean = False
        ' With an empty table, Save must open no dialog at all.
        WhileDialogs(AddressOf form.Button6.PerformClick, Sub(dialog)
                                                              opened = True
                                                              Press(dialog, "Cancel")
                                                          End Sub)
        Assert.False(opened)
        Measure("/dev/ttyUSB0", form.CheckBox1, form.CheckBox3)
        Dim preset As String = Nothing
        ' A GUID name keeps runs from overwriting each other's file.
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        WhileDialogs(AddressOf form.Button6.PerformClick, Sub(dialog)
                                                              ' The preset name is read from the form's dialog
                                                              ' before it is replaced. TextBox3 holds the second
                                                              ' checked box, 1550 nm, so the name starts with
                                                              ' "1550nm ".
                                                              preset = form.SaveFileDialog1.FileName
                                                              ' The file name box is found by its current text,
                                                              ' the preset, and is pointed at the temporary file.
                                                              dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Text = preset).Text = saved
                                                              Press(dialog, "Save")
                                                          End Sub)
        Assert.StartsWith("1550nm ", preset)
        Assert.Equal(form.TextBox3.Text, IO.File.ReadAllText(saved))
        IO.File.Delete(saved)
    End Sub

    <Fact>
    Public Sub DeleteClearsTheTableOnlyWhenAnsweredYes()
        form.TextBox1.Text = "row"
        ' Answering No must leave the text unchanged. Only Yes clears it, on the same prompt.
        Assert.Equal({"Delete content?"}, Answer("No", AddressOf form.Button5.PerformClick))
        Assert.Equal("row", form.TextBox1.Text)
        Answer("Yes", AddressOf form.Button5.PerformClick)
        Assert.Equal("", form.TextBox1.Text)
    End Sub
End Class
