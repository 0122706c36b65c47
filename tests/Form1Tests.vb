Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' Drives Form1 as its user does. One class, so that xunit runs these one at a time while
' Console.SetOut catches the console lines.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1
    Private ReadOnly console As New StringWriter

    Public Sub New()
        System.Console.SetOut(console)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Control(ByVal name As String) As Control
        Return form.Controls(name)
    End Function

    Private Sub Click(ByVal name As String)
        DirectCast(Control(name), Button).PerformClick()
    End Sub

    <Fact()> _
    Public Sub StartChoosesXmlFile1And100()
        Assert.Equal("XmlFile1", Control("fileComboBox").Text)
        Assert.Equal("100", Control("iterationComboBox").Text)
    End Sub

    <Fact()> _
    Public Sub ClearEmptiesTheTextBox()
        Control("outputTextBox").Text = "old run"
        Click("clearButton")
        Assert.Equal(String.Empty, Control("outputTextBox").Text)
    End Sub

    <Fact()> _
    Public Sub TestButtonTimesGetAgainstCast()
        Click("Button11")
        Assert.Matches("^Get: \S+Cast\S+$", Control("outputTextBox").Text)
    End Sub
End Class
