' Holds the reference shapes loaded from an XML file and looks up a traced component among them.
' Init must run before Data, ComponentCount or FindComponent, because it creates the shared Data
' object they read.
Imports System.Xml.Serialization

Namespace Recognizer
<XmlRoot("Data")>
Public Class Data
    ''' <summary>
    ''' These attribute names are part of the file format, so existing files must use the same
    ''' spelling.
    ''' </summary>
    <XmlAttribute("Treshold")>
    Public Treshold As Single
    <XmlAttribute("MinLength")>
    Public MinLength As Single
    <XmlAttribute("Tolerance")>
    Public Tolerance As Single
    <XmlElement("Component")>
    Public Components As List(Of Component)
End Class

Public NotInheritable Class Config
    Private Shared moData As Data

    Public Shared ReadOnly Property Data As Data
        Get
            Return moData
        End Get
    End Property

    Public Shared ReadOnly Property ComponentCount As Integer
        Get
            Return Component.GetComponentCount(Data.Components)
        End Get
    End Property

    ''' <summary>
    ''' Replaces any earlier data and returns the deserializer's success flag.
    ''' </summary>
    Public Shared Function Init(ByVal sFile As String) As Boolean
        moData = New Data
        Return Serialization.DeserializeFromFile(sFile, moData)
    End Function

    Public Shared Function FindComponent(ByVal oComponent As Component) As String
        Dim oFound As List(Of Component)
        Dim sName As String
        Dim bMatch As Boolean

        sName = "Nenalezeno"
        ' A candidate needs a stored chain code equal to the component's Result and the same
        ' number of children.
        oFound = moData.Components.Where(Function(x) x.ChainCode = oComponent.Result And x.Childs.Count = oComponent.Childs.Count).ToList

        If oFound.Count = 0 Then
            Return sName
        End If

        For Each oItem In oFound
            bMatch = True
            ' Each child only needs some stored child with the same chain code, not a distinct
            ' one. The first candidate that passes wins; otherwise the fixed fallback name is
            ' returned.
            For Each oChild In oComponent.Childs
                If oItem.Childs.Where(Function(x) x.ChainCode = oChild.ChainCode).Count = 0 Then
                    bMatch = False
                    Exit For
                End If
            Next
            If bMatch Then
                Return oItem.Name
            End If
        Next

        Return sName
    End Function
End Class
End Namespace
