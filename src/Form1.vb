' Benchmarks several ways of finding the company names of customers that have at least one order
' shipped to a given region in an XML file. Each numbered button loads the file named in
' fileComboBox and runs its test once untimed if the preload box is checked. It then times
' iterationComboBox's count of runs with Date.Now and appends the elapsed span through Output. The
' two XPath tests share the xPath field with an XmlNamespaceManager, while the LINQ tests use the
' state constant and an XNamespace for the same namespace URI. Button11 instead times two ways of
' building an XName.
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.XPath

Public Class Form1
    ''' <summary>
    ''' XPath 1.0 compares the CustomerID attribute against a node set, so a Customer matches when
    ''' its attribute equals the CustomerID of any Order that is an ancestor of a ShipRegion whose
    ''' text is OR. The region is written into this string, so changing the state constant does not
    ''' affect the two XPath tests.
    ''' </summary>
    Private xPath As String = "//co:Customer[@CustomerID = //co:ShipRegion[. = 'OR']//ancestor::co:Order/co:CustomerID]/co:CompanyName"

    Private Sub clearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearButton.Click
        outputTextBox.Text = String.Empty
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These combo boxes need at least one and three items respectively, or setting the index
        ' throws.
        fileComboBox.SelectedIndex = 0
        iterationComboBox.SelectedIndex = 2
    End Sub

    Const state As String = "OR"

    Private ReadOnly Property xmlFileName() As String
        Get
            ' The name is relative, so the file is resolved from the process's current directory;
            ' a missing file makes each button's Load call throw before any timing starts.
            Return fileComboBox.Text + ".xml"
        End Get
    End Property

    Private ReadOnly Property iterations() As Int32
        Get
            ' iterationComboBox is editable, so typed non-numeric text counts as no iterations and
            ' the run writes "0 times".
            Try
                Return CInt(iterationComboBox.Text)
            Catch ex As InvalidCastException
                Return 0
            End Try
        End Get
    End Property

    Private ReadOnly Property preLoad() As Boolean
        Get
            Return preLoadCheckBox.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only the query runs are timed: loading the document and building the namespace manager
    ''' happen before start is taken. The manager shares the document's name table and binds the co
    ''' prefix used in xPath.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(xmlFileName)

        Dim nsmgr As New XmlNamespaceManager(xmlDoc.NameTable)
        nsmgr.AddNamespace("co", "http:CustomersAndOrder")

        ' The warm-up run happens before start is read, so one-time costs of the first execution
        ' fall outside the measured span.
        If preLoad Then
            TestXmlDocument(xmlDoc, nsmgr)
        End If
        Dim start As Date = Date.Now
        ' The upper bound is read once when the loop starts; zero or a negative count runs nothing
        ' but still reports a time.
        For Count As Int32 = 0 To iterations - 1
            TestXmlDocument(xmlDoc, nsmgr)
        Next
        Output("TestXmlDocument: ", Date.Now - start)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)

        ' XDocument has no name table of its own, so a fresh NameTable backs the manager that
        ' XPathSelectElements uses to resolve the co prefix.
        Dim nt As New NameTable
        Dim nsmgr As New XmlNamespaceManager(nt)
        nsmgr.AddNamespace("co", "http:CustomersAndOrder")

        If preLoad Then
            TestXDocument(xDoc, nsmgr)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestXDocument(xDoc, nsmgr)
        Next
        Output("TestXDocument: ", Date.Now - start)
    End Sub

    ''' <summary>
    ''' Buttons 3 through 10 repeat the same load, warm-up, timed loop and report steps, differing
    ''' only in the test method and the label passed to Output.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        ' The string converts implicitly to an XNamespace, which the LINQ tests combine with local
        ' names through +.
        Dim ns As XNamespace = "http:CustomersAndOrder"
        If preLoad Then
            TestLinqJoin(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqJoin(xDoc, ns)
        Next
        Output("TestLinqJoin: ", Date.Now - start)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"
        If preLoad Then
            TestLinqNested(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqNested(xDoc, ns)
        Next
        Output("TestLinqNested: ", Date.Now - start)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"

        If preLoad Then
            TestLinqJoinExtensions(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqJoinExtensions(xDoc, ns)
        Next
        Output("TestLinqJoinExtensions: ", Date.Now - start)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"

        If preLoad Then
            TestLinqNestedExtensions(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqNestedExtensions(xDoc, ns)
        Next
        Output("TestLinqNestedExtensions: ", Date.Now - start)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"

        If preLoad Then
            TestLinqSplitJoin(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqSplitJoin(xDoc, ns)
        Next
        Output("TestLinqSplitJoin: ", Date.Now - start)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"

        If preLoad Then
            TestLinqSplitNested(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqSplitNested(xDoc, ns)
        Next
        Output("TestLinqSplitNested: ", Date.Now - start)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"

        If preLoad Then
            TestLinqSplitNested2(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            TestLinqSplitNested2(xDoc, ns)
        Next
        Output("TestLinqSplitNested2: ", Date.Now - start)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim xDoc As XDocument = XDocument.Load(xmlFileName)
        Dim ns As XNamespace = "http:CustomersAndOrder"
        If preLoad Then
            Test(xDoc, ns)
        End If

        Dim start As Date = Date.Now
        For Count As Int32 = 0 To iterations - 1
            Test(xDoc, ns)
        Next
        Output("Test: ", Date.Now - start)
    End Sub

    ''' <summary>
    ''' Both loops run 1,000,001 times, because i is incremented before the test and the loop stops
    ''' only once i exceeds 1,000,000.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim ns As XNamespace = "http:CustomersAndOrder"
        Dim ss As New System.Text.StringBuilder()
        Dim start = DateTime.Now
        Dim i As Integer = 0
        Do
            ' Append takes the XName as an Object, so each pass appends its ToString, the expanded
            ' form with the namespace in braces before Fred.
            ss.Append(XName.Get("Fred", "http:CustomersAndOrder"))
            i = i + 1
        Loop Until i > 1000000
        ' marker closes the first timing before the console write, so printing is not part of the
        ' Get span.
        Dim marker = DateTime.Now
        Console.WriteLine(ss.ToString().Substring(1, 100))

        ss = New System.Text.StringBuilder()
        Dim castStart = DateTime.Now
        i = 0
        Do
            ss.Append(ns + "Fred")
            i = i + 1
        Loop Until i > 1000000

        ' Both spans are appended to the existing text, without the file name or iteration count
        ' that Output adds.
        outputTextBox.Text = outputTextBox.Text & "Get: " & (marker - start).ToString() & "Cast" & (DateTime.Now - castStart).ToString()
        Console.WriteLine(ss.ToString().Substring(1, 100))

    End Sub
    ''' <summary>
    ''' xmlFileName and iterations are read again here; they match the run because the UI thread
    ''' stays busy until the handler returns.
    ''' </summary>
    Private Sub Output(ByVal name As String, ByVal timespan As TimeSpan)
        Const spacing As String = vbNewLine

        With outputTextBox
            ' Example output: "XmlFile1.xml: 100 times TestXmlDocument: 00:00:01.2500000".
            .Text += String.Format("{0}: {1} times {2}{3}" + spacing, xmlFileName, iterations, name, timespan.ToString())
        End With
    End Sub

    Private Sub Test(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        Dim found As IEnumerable(Of XElement) = From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder")) Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state
    End Sub

    ''' <summary>
    ''' Writes the inner XML of the first CompanyName node the xPath selects.
    ''' </summary>
    Private Sub TestXmlDocument(ByVal xmlDoc As XmlDocument, ByVal nsmgr As XmlNamespaceManager)
        Dim orderList As XmlNodeList = xmlDoc.SelectNodes(xPath, nsmgr)

        ' An empty match throws out of the click handler, so no time is reported and later
        ' iterations do not run.
        If orderList.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(orderList(0).InnerXml)
    End Sub

    Private Sub TestXDocument(ByVal xDoc As XDocument, ByVal nsmgr As XmlNamespaceManager)
        ' found is lazy, so Count evaluates the whole XPath expression and FirstOrDefault
        ' evaluates it again up to the first match.
        Dim found As IEnumerable(Of XElement) = xDoc.XPathSelectElements(xPath, nsmgr)

        If found.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(found.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqJoin(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        ' Pairs every ShipRegion with the customer whose CustomerID attribute equals the
        ' CustomerID child of that region's Order ancestor; Value on a sequence of elements gives
        ' the first element's text. The state filter runs after the join, so regions outside state
        ' are still matched before being dropped.
        Dim query As IEnumerable(Of IEnumerable(Of XElement)) = (From region In xDoc.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")) Join customer In xDoc.Descendants(XName.Get("Customer", "http:CustomersAndOrder")) On region.Ancestors(ns + "Order").Elements(XName.Get("CustomerID", "http:CustomersAndOrder")).Value Equals customer.@CustomerID Where region.Value = state Select customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))).Distinct

        ' Count forces the deferred query, and FirstOrDefault below enumerates it a second time;
        ' the same holds for every LINQ test here.
        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqNested(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        ' For each Customer the inner query rescans all Order elements, so work grows with
        ' customers times orders. And evaluates both comparisons for every order, and Count > 0
        ' counts all matches instead of stopping at the first. Example: 90 customers and 800
        ' orders give 72,000 inner checks per pass.
        Dim query As IEnumerable(Of IEnumerable(Of XElement)) = From customer In xDoc.Descendants(XName.Get("Customer", "http:CustomersAndOrder")) Where (From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder")) Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state And order.Elements(XName.Get("CustomerID", "http:CustomersAndOrder")).Value = customer.@CustomerID Select 1).Count > 0 Select customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqJoinExtensions(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        ' Method-syntax form of TestLinqJoin: the anonymous type carries each joined region and
        ' customer, so Where can test the region and Select can read the customer. The Order
        ' ancestor comes from FirstAncestor instead of the Ancestors axis.
        Dim query = xDoc.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Join(xDoc.Descendants(XName.Get("Customer", "http:CustomersAndOrder")), Function(region) region.FirstAncestor(ns, "Order").Elements(XName.Get("CustomerID", "http:CustomersAndOrder")).Value, Function(customer) customer.@CustomerID, Function(region, customer) New With {.region = region, .customer = customer}).Where(Function(t) t.region.Value = state).Select(Function(t) t.customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))).Distinct

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqNestedExtensions(ByVal xDoc As XDocument, ByVal ns As XNamespace)

        ' Method-syntax form of TestLinqNested; the order's CustomerID comes from
        ' Extensions.FirstElement, and the outer sequence is named with ns + Customer rather than
        ' XName.Get.
        Dim query = xDoc.Descendants(ns + "Customer").Where(Function(customer) (From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder")) Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state And Extensions.FirstElement(order, ns, "CustomerID").Value = customer.@CustomerID Select 1).Count > 0).Select(Function(customer) customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder")))

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqSplitJoin(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        ' Holds the customer IDs of orders whose first ShipRegion descendant equals state. The
        ' query stays deferred and is evaluated whenever the code below enumerates it. A customer
        ' with several such orders appears once per order.
        Dim selectedCustIds As IEnumerable(Of String) = From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder")) Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state Select order.Descendants(XName.Get("CustomerID", "http:CustomersAndOrder")).Value

        ' Join buffers selectedCustIds into a lookup once per enumeration and then streams the
        ' customers, so each Customer is checked against that lookup rather than against every
        ' order.
        Dim query As IEnumerable(Of IEnumerable(Of XElement)) =
            (From customer In xDoc.Descendants(ns + "Customer")
            Join selectedCustId In selectedCustIds
            On customer.@CustomerID Equals
                selectedCustId
            Select customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))).Distinct

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqSplitNested(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        ' Same deferred ID query as in TestLinqSplitJoin.
        Dim selectedCustIds As IEnumerable(Of String) =
            From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder"))
            Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state
            Select order.Descendants(XName.Get("CustomerID", "http:CustomersAndOrder")).Value

        ' Contains on the deferred selectedCustIds reruns the order scan for every Customer,
        ' stopping at the first matching ID; with 90 customers and 800 orders that is up to 72,000
        ' order checks per pass.
        Dim query As IEnumerable(Of IEnumerable(Of XElement)) =
            From customer In xDoc.Descendants(XName.Get("Customer", "http:CustomersAndOrder"))
            Where selectedCustIds.Contains(customer.@CustomerID)
            Select customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub

    Private Sub TestLinqSplitNested2(ByVal xDoc As XDocument, ByVal ns As XNamespace)
        Dim selectedCustIds As IEnumerable(Of String) =
            From order In xDoc.Descendants(XName.Get("Order", "http:CustomersAndOrder"))
            Where order.Descendants(XName.Get("ShipRegion", "http:CustomersAndOrder")).Value = state
            Select order.Descendants(XName.Get("CustomerID", "http:CustomersAndOrder")).Value

        ' FirstOrDefault returns the first matching ID or Nothing, so IsNot Nothing acts as an
        ' existence test. Like Contains, it evaluates the deferred order query again for each
        ' Customer.
        Dim query As IEnumerable(Of IEnumerable(Of XElement)) =
            From customer In xDoc.Descendants(XName.Get("Customer", "http:CustomersAndOrder"))
            Where selectedCustIds.FirstOrDefault(Function(custId) custId = customer.@CustomerID) IsNot Nothing
            Select customer.Elements(XName.Get("CompanyName", "http:CustomersAndOrder"))

        If query.Count = 0 Then
            Throw New Exception("Wrong number of elements")
        End If

        Console.WriteLine(query.FirstOrDefault.ToString)
    End Sub
End Class
