Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

' Drives Form1 as its user does. One class, so that xunit runs these one at a time while
' Console.SetOut catches the console lines.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xunit builds a new instance for each test, so every test gets its own form.
    ''' </summary>
    Private ReadOnly form As New Form1
    Private ReadOnly console As New StringWriter

    Public Sub New()
        ' Anything written to Console during the test goes to this writer, which ConsoleLines
        ' reads.
        System.Console.SetOut(console)
        ' Showing the form raises its Load event before any test reads a control.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Control(ByVal name As String) As Control
        ' Looks up only controls placed directly on the form, by their Name.
        Return form.Controls(name)
    End Function

    Private Sub Click(ByVal name As String)
        ' PerformClick runs the handler on this thread, so the run has finished before the next
        ' assertion.
        DirectCast(Control(name), Button).PerformClick()
    End Sub

    Private Function ConsoleLines() As String()
        ' Splits on line feeds only, and drops the empty entry after the final newline: "a" &
        ' vbCrLf & "b" & vbCrLf gives two entries, each still ending in a carriage return.
        Return console.ToString().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact()> _
    Public Sub StartChoosesXmlFile1And100()
        Assert.Equal("XmlFile1", Control("fileComboBox").Text)
        Assert.Equal("100", Control("iterationComboBox").Text)
    End Sub

    <Fact()> _
    Public Sub ClearEmptiesTheTextBox()
        ' Puts text in first, so an empty box after the click comes from Clear.
        Control("outputTextBox").Text = "old run"
        Click("clearButton")
        Assert.Equal(String.Empty, Control("outputTextBox").Text)
    End Sub

    <Fact()> _
    Public Sub TestButtonTimesGetAgainstCast()
        Click("Button11")
        ' The anchors require the whole box to be "Get: " followed by a single run of non-space
        ' characters that contains "Cast".
        Assert.Matches("^Get: \S+Cast\S+$", Control("outputTextBox").Text)
    End Sub

    <Fact()> _
    Public Sub Button10RunsTest()
        Click("Button10")
        Assert.StartsWith("XmlFile1.xml: 100 times Test: ", Control("outputTextBox").Text)
    End Sub

    ' Only Button1 and Button2 write the company name; XmlFile1's one customer with an order
    ' shipped to OR is not its first customer.
    <Theory()> _
    <InlineData("Button1", "TestXmlDocument", "Kestrel Goods")> _
    <InlineData("Button2", "TestXDocument", ">Kestrel Goods<")> _
    <InlineData("Button3", "TestLinqJoin", "")> _
    <InlineData("Button4", "TestLinqNested", "")> _
    <InlineData("Button5", "TestLinqJoinExtensions", "")> _
    <InlineData("Button6", "TestLinqNestedExtensions", "")> _
    <InlineData("Button7", "TestLinqSplitJoin", "")> _
    <InlineData("Button8", "TestLinqSplitNested", "")> _
    <InlineData("Button9", "TestLinqSplitNested2", "")> _
    Public Sub RunWritesItsLineAndOneConsoleLineAPass(ByVal button As String, ByVal testName As String, ByVal company As String)
        Click(button)
        Assert.StartsWith("XmlFile1.xml: 100 times " & testName & ": ", Control("outputTextBox").Text)
        ' The run writes one console line per pass, and 100 is the starting iteration count.
        Assert.Equal(100, ConsoleLines().Length)
        ' An empty company makes Contains true for every line, so for Buttons 3 to 9 only the line
        ' count is checked.
        Assert.All(ConsoleLines(), Sub(line) Assert.Contains(company, line))
    End Sub

    <Theory()> _
    <InlineData("XmlFileBig")> _
    <InlineData("XmlFileBigger")> _
    Public Sub EveryRunReadsTheChosenFile(ByVal file As String)
        Control("fileComboBox").Text = file
        Control("iterationComboBox").Text = "1"
        For number As Integer = 1 To 9
            Click("Button" & number)
        Next
        ' Multiline lets ^ match at each line start, so a count of 9 means each click added its
        ' own line naming the chosen file.
        Assert.Equal(9, Regex.Matches(Control("outputTextBox").Text, "^" & file & "\.xml: 1 times \w+: ", RegexOptions.Multiline).Count)
    End Sub

    <Fact()> _
    Public Sub PreloadRunsOneUntimedPassMore()
        DirectCast(Control("preLoadCheckBox"), CheckBox).Checked = True
        Control("iterationComboBox").Text = "3"
        Click("Button3")
        ' Three timed passes plus the one extra pass give 4 console lines.
        Assert.Equal(4, ConsoleLines().Length)
    End Sub

    <Fact()> _
    Public Sub RunsThrowOnAFileWithNoOrderShippedToOR()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' The one customer's only order ships to WA, so no order matches OR.
        File.WriteAllText(Path.Combine(folder, "XmlFile1.xml"), "<Root xmlns=""http:CustomersAndOrder""><Customer CustomerID=""A""><CompanyName>A Co</CompanyName></Customer><Order><CustomerID>A</CustomerID><ShipInfo><ShipRegion>WA</ShipRegion></ShipInfo></Order></Root>")
        Dim before As String = Environment.CurrentDirectory
        ' The runs find XmlFile1.xml in this folder once it is the current directory.
        Environment.CurrentDirectory = folder
        Try
            For number As Integer = 1 To 9
                Dim button As String = "Button" & number
                ' Assert.Throws(Of Exception) passes only for exactly Exception, not for a
                ' subclass.
                Assert.Equal("Wrong number of elements", Assert.Throws(Of Exception)(Sub() Click(button)).Message)
            Next
        Finally
            ' Restored in Finally, so later tests find their files even after a failed assertion.
            Environment.CurrentDirectory = before
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact()> _
    Public Sub TypedIterationsThatAreNoNumberRunNoTimes()
        Control("iterationComboBox").Text = "ten"
        Click("Button1")
        ' Text that is not a number leaves zero passes.
        Assert.StartsWith("XmlFile1.xml: 0 times TestXmlDocument: ", Control("outputTextBox").Text)
        Assert.Empty(ConsoleLines())
    End Sub
End Class
