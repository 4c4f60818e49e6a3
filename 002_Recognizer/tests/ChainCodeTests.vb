Namespace Recognizer.Tests
Public Class ChainCodeTests
    <Fact>
    Public Sub RotationTurnsLettersAndKeepsGaps()
        Assert.Equal("BRD", ChainCodeFinder.RotateChainCode("ARC"))
        Assert.Equal("AXB", ChainCodeFinder.RotateChainCode("HXA"))
        Assert.Equal("ARCXH", ChainCodeFinder.RotateChainCode("ARCXH", 8))
    End Sub

    <Fact>
    Public Sub GeneratorPrintsTerminalsAndRules()
        Dim oGenerator As New GrammarGenerator With {.ChainCodes = New List(Of String) From {"CEGA"}, .FullCode = True}

        oGenerator.Generate()
        Dim sGrammar As String = oGenerator.Print()

        Assert.Contains("t1_1 -> @""C+"";", sGrammar)
        Assert.Contains("x1 -> @"".?"";", sGrammar)
        Assert.Contains("N1_3" & vbTab & "->" & vbTab & "( t1_3 N1_4 ) | ( t1_4 N1_4X2 ) | ( x1 N1_3X );", sGrammar)
        Assert.Contains("Start -> ( Get1 )? eof", sGrammar)
        Assert.Contains("return ""CEGA"";", sGrammar)
    End Sub
End Class
End Namespace
