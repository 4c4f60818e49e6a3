Namespace Recognizer
''' <summary>
''' Parser pro vyhodnocování vyrazu a převedení na wcf
''' </summary>
Public Class Parser

#Region "Attributes"
    Private poScanner As New TinyPG.Scanner
    ''' <summary>
    ''' Instance třídy parseru
    ''' </summary>

    Private poParser As New TinyPG.Parser(poScanner)
#End Region


    ''' <summary>
    ''' Zparsuje zadaný řetězec a rotuje ho
    ''' </summary>
    ''' <param name="sChainCode">Zadaný řetězec</param>
    ''' <param name="sResult">Převedený výraz</param>
    ''' <param name="oResTree">Rozparsovaný výraz do stromu</param>
    ''' <returns>True v případě, že zadaný výraz je validní, jinak false.</returns>
    Public Function ParseWithRotation(ByVal sChainCode As String, ByRef sResult As String, ByRef oResTree As TreeNode()) As Boolean
        ' Rotations are the outer loop and subtypes the inner one, so up to 8 × ComponentCount
        ' parses are tried and the first that succeeds wins.
        For iRotation As Integer = 1 To 8
            For iSub As Integer = 1 To Config.ComponentCount

                ' The subtype number is prefixed to the code, e.g. subtype 2 and code 0123 give
                ' 20123.
                If Parse(iSub & sChainCode, sResult, oResTree) Then
                    Return True
                End If
            Next
            sChainCode = ChainCodeFinder.RotateChainCode(sChainCode)
        Next
        ' On failure sResult is untouched and oResTree holds the tree of the last attempt.
        Return False
    End Function


    ''' <summary>
    ''' Zparsuje zadaný řetězec.
    ''' </summary>
    ''' <param name="sChainCode">Zadaný řetězec</param>
    ''' <param name="sResult">Převedený výraz</param>
    ''' <param name="oResTree">Rozparsovaný výraz do stromu</param>
    ''' <returns>True v případě, že zadaný výraz je validní, jinak false.</returns>
    Public Function Parse(ByVal sChainCode As String, ByRef sResult As String, ByRef oResTree As TreeNode()) As Boolean
        Dim oTree As TinyPG.ParseTree = poParser.Parse(sChainCode)
        oResTree = oTree.Nodes.ConvertAll(Of TreeNode)(New Converter(Of TinyPG.ParseNode, TreeNode)(AddressOf Convert)).ToArray()

        ' The tree is returned even when parsing fails; evaluation runs only on an error-free
        ' tree.
        If IsNothing(oTree.Errors) OrElse oTree.Errors.Count = 0 Then
            sResult = oTree.Eval().ToString()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Převede strom ze standartního typu na treeNode
    ''' </summary>
    ''' <param name="oNode">Node stromu</param>
    ''' <returns>Node tree node</returns>
    Private Function Convert(ByVal oNode As TinyPG.ParseNode) As TreeNode
        If oNode.Nodes.Count = 0 Then
            Return New TreeNode(oNode.Text)
        Else
            Return New TreeNode(oNode.Text, oNode.Nodes.ConvertAll(Of TreeNode)(New Converter(Of TinyPG.ParseNode, TreeNode)(AddressOf Convert)).ToArray())
        End If
    End Function
End Class
End Namespace
