Namespace Recognizer.Tests
Public Class ParserTests
    Private ReadOnly moParser As New Parser

    Public Sub New()
        Config.Init(Catalogue)
    End Sub

    ''' <summary>
    ''' The catalogue code ParseWithRotation gives, or Nothing when it fails.
    ''' </summary>
    Private Function ResultOf(ByVal sChainCode As String) As String
        Dim sResult As String = Nothing
        Dim oTree As TreeNode() = Nothing

        Return If(moParser.ParseWithRotation(sChainCode, sResult, oTree), sResult, Nothing)
    End Function

    <Fact>
    Public Sub CatalogueCodeEvaluatesToItself()
        Assert.Equal("DACEDEGAB", ResultOf("DACEDEGAB"))
    End Sub

    ' A letter wrong, one left out in the middle and at the end, and one added.
    <Theory>
    <InlineData("CEGBFGHAGA")>
    <InlineData("CEGFGHAGA")>
    <InlineData("CEGEFGHAG")>
    <InlineData("CEGEFGDHAGA")>
    Public Sub CodeWithOneErrorGivesItsCatalogueCode(ByVal sChainCode As String)
        Assert.Equal("CEGEFGHAGA", ResultOf(sChainCode))
    End Sub

    ' A wrong last-but-one letter still lets one letter follow the last, as the right one does.
    <Fact>
    Public Sub WrongLetterBeforeTheLastTakesOneAfterIt()
        Assert.Equal("DACEDEGAB", ResultOf("DACEDEGXBX"))
    End Sub

    <Fact>
    Public Sub RepeatedLettersReadAsOne()
        Assert.Equal("CEGA", ResultOf("CCEEEGGAA"))
    End Sub

    <Fact>
    Public Sub RotatedCodeIsFound()
        Assert.Equal("DACEDEGAB", ResultOf(ChainCodeFinder.RotateChainCode("DACEDEGAB", 3)))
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
        Assert.Equal("Get5", oTree(0).Nodes(0).Text)
        Assert.False(moParser.Parse("1DFAGHACA", sResult, oTree))
    End Sub
End Class
End Namespace
