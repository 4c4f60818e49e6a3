Imports System.Xml.Serialization

Namespace Recognizer
''' <summary>
''' A part: a catalogue entry read from XML, or an outline found in a scene. Only Name, ChainCode
''' and Childs are read from the catalogue; the rest is what the program computes.
''' </summary>
Public Class Component
    <XmlAttribute("Name")>
    Public Name As String
    <XmlAttribute("ChainCode")>
    Public ChainCode As String
    ''' <summary>
    ''' The catalogue code the parser gave for ChainCode.
    ''' </summary>
    <XmlIgnore>
    Public Result As String
    ''' <summary>
    ''' True for an outline that lies inside no other.
    ''' </summary>
    <XmlIgnore>
    Public Main As Boolean
    <XmlElement("Child")>
    Public Childs As New List(Of Component)
    ''' <summary>
    ''' The lowest, rightmost, topmost and leftmost points of the outline.
    ''' </summary>
    <XmlIgnore>
    Public Borders As Point()

    ''' <summary>
    ''' The number of subtypes the parser tries: one for each catalogue component.
    ''' </summary>
    Public Shared Function GetComponentCount(ByVal aoComponents As List(Of Component)) As Integer
        Return aoComponents.Count
    End Function

    ''' <summary>
    ''' One line for each component with its name, chain code and recognised code, followed by an
    ''' indented line for each child.
    ''' </summary>
    Public Shared Function PrintComponentList(ByVal aoComponents As List(Of Component)) As String
        Dim oLines As New List(Of String)

        For Each oComponent In aoComponents
            ' Catalogue entries have no recognised code.
            If IsNothing(oComponent.Result) Then
                oLines.Add(String.Format("{0}: kód {1}", oComponent.Name, oComponent.ChainCode))
            Else
                oLines.Add(String.Format("{0}: kód {1}, rozpoznáno {2}", oComponent.Name, oComponent.ChainCode, oComponent.Result))
            End If
            For Each oChild In oComponent.Childs
                oLines.Add(String.Format("    potomek: kód {0}", oChild.ChainCode))
            Next
        Next

        Return String.Join(vbNewLine, oLines)
    End Function
End Class
End Namespace
