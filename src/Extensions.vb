Imports System.Runtime.CompilerServices
Imports System.Xml.Linq

''' <summary>
''' Extension helpers that look up XML elements by a namespace plus a local name.
''' </summary>
Public Module Extensions
    <Extension()> _
    Public Function FirstAncestor(ByVal element As XElement, ByVal ns As XNamespace, ByVal name As String) As XElement
        ' Ancestors walks upward from the parent, so this returns the nearest matching ancestor,
        ' or Nothing when none matches.
        Return element.Ancestors(ns + name).FirstOrDefault
    End Function

    <Extension()> _
    Public Function FirstElement(ByVal element As XElement, ByVal ns As XNamespace, ByVal name As String) As XElement
        ' Only direct children are searched; Nothing when none matches.
        Return element.Element(ns + name)
    End Function
End Module
