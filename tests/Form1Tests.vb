Imports System.IO.Ports
Imports Xunit

' Drives Form1 through its controls, as the program joins them, on an Xvfb display.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New OPM.Form1()

    Public Sub New()
        form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Boxes() As CheckBox()
        Return {form.CheckBox1, form.CheckBox2, form.CheckBox3, form.CheckBox4, form.CheckBox5, form.CheckBox6}
    End Function

    <Fact>
    Public Sub StartListsThePortsAndLocksAllButThePortChoice()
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
        Assert.Equal(430, form.TextBox1.Width)
        Assert.True(form.TextBox3.Visible And form.Button6.Visible And form.Button7.Visible)
        form.CheckBox3.Checked = True
        Assert.Equal(1335, form.Width)
        form.CheckBox4.Checked = True
        Assert.Equal(1777, form.Width)
        For Each box As CheckBox In Boxes()
            box.Checked = False
        Next
        Assert.False(form.Button2.Enabled Or form.TextBox2.Enabled)
        Assert.Equal(893, form.Width)
    End Sub
End Class
