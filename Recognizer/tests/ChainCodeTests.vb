Namespace Recognizer.Tests
Public Class ChainCodeTests
    <Fact>
    Public Sub RotationTurnsLettersAndKeepsGaps()
        ' Each direction letter turns one step clockwise and gaps stay put: ARC gives BRD, H wraps
        ' round to A, the default turn is one step, and eight steps return ARCXH unchanged.
        Assert.Equal("BRD", ChainCodeFinder.RotateChainCode("ARC"))
        Assert.Equal("AXB", ChainCodeFinder.RotateChainCode("HXA"))
        Assert.Equal("ARCXH", ChainCodeFinder.RotateChainCode("ARCXH", 8))
        Assert.Equal("B", ChainCodeFinder.RotateChainCode("A"))
    End Sub

    ' Each edge of a diamond is an exact diagonal, so even tolerance zero finds all four strokes.
    <Fact>
    Public Sub DiagonalStrokesNeedNoTolerance()
        Dim oBmp As New Bitmap(40, 40)
        For x = 0 To 39
            For y = 0 To 39
                oBmp.SetPixel(x, y, If(Math.Abs(x - 20) + Math.Abs(y - 20) <= 12, Color.Black, Color.White))
            Next
        Next
        ' The diamond has a radius of 12, so each diagonal edge is about 12 pixels long, well
        ' above a MinLength of 5.
        Dim oFinder As New ChainCodeFinder With {.Picture = oBmp, .Tolerance = 0, .MinLength = 5}

        oFinder.SetImageBorderMatrix()
        oFinder.SearchComponents()

        ' Read clockwise from the top corner, the outline runs down-right, down-left, up-left and
        ' up-right, which are the letters D, F, H and B.
        Assert.Equal("DFHB", oFinder.Components.Single.ChainCode)
    End Sub

    <Fact>
    Public Sub GeneratorPrintsTerminalsAndRules()
        Dim oGenerator As New GrammarGenerator With {.ChainCodes = New List(Of String) From {"CEGA"}, .FullCode = True}

        oGenerator.Generate()
        Dim sGrammar As String = oGenerator.Print()

        ' With FullCode on, each letter becomes a terminal matching one or more repeats of it, and
        ' x1 matches any single character or none.
        Assert.Contains("t1_1 -> @""C+"";", sGrammar)
        Assert.Contains("x1 -> @"".?"";", sGrammar)
        ' The third position may take its own letter, skip to the fourth letter, or take one stray
        ' character by way of x1 into N1_3X.
        Assert.Contains("N1_3" & vbTab & "->" & vbTab & "( t1_3 N1_4 ) | ( t1_4 N1_4X2 ) | ( x1 N1_3X );", sGrammar)
        Assert.Contains("Start -> ( Get1 )? eof", sGrammar)
        Assert.Contains("return ""CEGA"";", sGrammar)
        ' N1_3X offers no x1, so a second stray character in a row cannot match.
        Assert.Contains("N1_3X" & vbTab & "->" & vbTab & "( t1_4 N1_4X2 ) | ( t1_3 N1_4 );", sGrammar)
    End Sub

    <Fact>
    Public Sub GeneratorOffersNoRuleForAnEmptyLine()
        Dim oGenerator As New GrammarGenerator With {.ChainCodes = New List(Of String) From {"CEGA", "", "DGB"}}

        oGenerator.Generate()

        ' Get numbers follow list positions, so the empty second line leaves a gap between Get1
        ' and Get3.
        Assert.Contains("Start -> ( Get1 | Get3 )? eof;", oGenerator.Print())
    End Sub
End Class
End Namespace
