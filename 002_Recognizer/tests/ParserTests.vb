Namespace Recognizer.Tests
Public Class ParserTests
    Private ReadOnly moParser As New Parser

    Public Sub New()
        Config.Init(Catalogue)
    End Sub

    <Fact>
    Public Sub CatalogueCodeEvaluatesToItself()
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Assert.True(moParser.ParseWithRotation("DACEDEGAB", sResult, oTree))
        Assert.Equal("DACEDEGAB", sResult)
        Assert.Equal("Start", oTree(0).Text)
    End Sub

    ' A letter wrong, one left out in the middle and at the end, and one added.
    <Theory>
    <InlineData("CEGBFGHAGA")>
    <InlineData("CEGFGHAGA")>
    <InlineData("CEGEFGHAG")>
    <InlineData("CEGEFGDHAGA")>
    Public Sub CodeWithOneErrorGivesItsCatalogueCode(ByVal sChainCode As String)
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Assert.True(moParser.ParseWithRotation(sChainCode, sResult, oTree))
        Assert.Equal("CEGEFGHAGA", sResult)
    End Sub

    <Fact>
    Public Sub RepeatedLettersReadAsOne()
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Assert.True(moParser.ParseWithRotation("CCEEEGGAA", sResult, oTree))
        Assert.Equal("CEGA", sResult)
    End Sub

    <Fact>
    Public Sub RotatedCodeIsFound()
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Assert.True(moParser.ParseWithRotation(ChainCodeFinder.RotateChainCode("DACEDEGAB", 3), sResult, oTree))
        Assert.Equal("DACEDEGAB", sResult)
    End Sub

    <Fact>
    Public Sub FarCodeFailsAndKeepsItsTree()
        Dim sResult As String = "unchanged"
        Dim oTree As TreeNode() = Nothing

        Assert.False(moParser.ParseWithRotation("RRRRRRRR", sResult, oTree))
        Assert.Equal("unchanged", sResult)
        Assert.Equal("Start", oTree(0).Text)
    End Sub

    <Fact>
    Public Sub SubtypeFixesTheGrammar()
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Assert.True(moParser.Parse("5DFAGHACA", sResult, oTree))
        Assert.Equal("DFAGHACA", sResult)
        Assert.False(moParser.Parse("1DFAGHACA", sResult, oTree))
    End Sub
End Class
End Namespace
