Namespace Recognizer.Tests
Public Class RecognizerTests
    Private ReadOnly moRecognizer As New Recognizer

    Public Sub New()
        ' Each test gets a new instance, so the shared catalogue is loaded again before every
        ' test.
        Config.Init(Catalogue)
    End Sub

    ''' <summary>
    ''' Recognizes a typed chain code the way Main does and returns the name it shows.
    ''' </summary>
    Private Function RecognizeTyped(ByVal sChainCode As String) As String
        Dim oComponents As New List(Of Component)
        ' The typed component is marked Main and has an empty child list, as an outline with
        ' nothing inside it would be.
        Dim oInput As New List(Of Component) From {New Component With {.ChainCode = sChainCode, .Main = True, .Childs = New List(Of Component)}}

        moRecognizer.Recognize(oInput, New List(Of StopWatchData), oComponents, New List(Of TreeNode()))
        ' The name is read back from the input component, which Recognize names in place.
        Return oInput.First.Name
    End Function

    ''' <summary>
    ''' Recognizes a scene the way Main does, with the catalogue's MinLength and Tolerance.
    ''' </summary>
    Private Function RecognizeScene(ByVal oBmp As Bitmap, ByVal oStopWatchData As List(Of StopWatchData), ByVal oTrees As List(Of TreeNode())) As List(Of Component)
        Dim oComponents As New List(Of Component)

        ' A new Bitmap built from the scene is passed in, so the caller's bitmap is not the one
        ' Recognize receives.
        moRecognizer.Recognize(New Bitmap(oBmp), False, CInt(Config.Data.MinLength), CInt(Config.Data.Tolerance), oStopWatchData, oComponents, oTrees)
        Return oComponents
    End Function

    <Theory>
    <InlineData("DFAGHACA", "Šipka")>
    <InlineData("DFAGHBCA", "Šipka")>
    <InlineData("RRRRRRRR", "Nenalezeno")>
    Public Sub TypedCodeIsNamed(ByVal sChainCode As String, ByVal sName As String)
        ' DFAGHBCA differs from the catalogue arrow in its sixth letter, B instead of A, and is
        ' still named. An unmatched code is named Nenalezeno.
        Assert.Equal(sName, RecognizeTyped(sChainCode))
    End Sub

    ' A typed code has no children, so it cannot be a catalogue entry that has some.
    <Fact>
    Public Sub TypedCodeOfEntryWithChildrenIsNotFound()
        Assert.Equal("Nenalezeno", RecognizeTyped("CEGA"))
    End Sub

    <Fact>
    Public Sub FindComponentComparesChildren()
        Dim oWasher As New Component With {.Result = "CEGA", .Childs = New List(Of Component) From {New Component With {.ChainCode = "CEGA"}}}
        Dim oOtherChild As New Component With {.Result = "CEGA", .Childs = New List(Of Component) From {New Component With {.ChainCode = "DGB"}}}

        ' Both have the same Result, so only the child's chain code decides between Podložka and
        ' Nenalezeno.
        Assert.Equal("Podložka", Config.FindComponent(oWasher))
        Assert.Equal("Nenalezeno", Config.FindComponent(oOtherChild))
    End Sub

    <Fact>
    Public Sub InitOnMissingFileFails()
        ' A missing catalogue file makes Init return False.
        Assert.False(Config.Init(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "missing.xml")))
    End Sub

    <Theory>
    <InlineData("scena1.bmp", "T-profil|U-profil|Střecha", 3)>
    <InlineData("scena2.bmp", "Domek|Nenalezeno|Šipka|Podložka", 6)>
    Public Sub SceneIsNamedAsDrawn(ByVal sScene As String, ByVal sNames As String, ByVal iOutlines As Integer)
        Dim oStopWatchData As New List(Of StopWatchData)
        Dim oTrees As New List(Of TreeNode())

        Dim oComponents = RecognizeScene(New Bitmap(Scene(sScene)), oStopWatchData, oTrees)

        Assert.Equal(sNames.Split("|"c), oComponents.Select(Function(x) x.Name))
        ' Each scene records four timed steps.
        Assert.Equal(4, oStopWatchData.Count)
        ' There is one tree for each parsed outline: scena2 gives six trees but only four named
        ' components.
        Assert.Equal(iOutlines, oTrees.Count)
    End Sub

    <Fact>
    Public Sub StepTimeKeepsWholeSeconds()
        ' 1.5 seconds prints as 1500 ms, placed straight after the step name.
        Assert.Equal("Parsování1500 ms", New StopWatchData("Parsování", TimeSpan.FromMilliseconds(1500)).ToString())
    End Sub

    ' Gray parts on a gray ground are split by the catalogue's threshold.
    <Fact>
    Public Sub ThresholdSplitsGrayScene()
        Dim oBmp As New Bitmap(300, 300)
        Using oGraphics = Graphics.FromImage(oBmp)
            oGraphics.Clear(Color.FromArgb(190, 190, 190))
            ' The ring's gray has a brightness of about 0.27 (70/255) and the ground about 0.75
            ' (190/255), so the threshold turns the ring black and leaves the rest white.
            oGraphics.FillRectangle(New SolidBrush(Color.FromArgb(70, 70, 70)), 50, 50, 140, 120)
            oGraphics.FillRectangle(New SolidBrush(Color.FromArgb(190, 190, 190)), 90, 80, 60, 60)
        End Using

        Dim oComponents = RecognizeScene(oBmp, New List(Of StopWatchData), New List(Of TreeNode()))

        Assert.Equal("Podložka", oComponents.Single.Name)
        ' The square hole becomes one child outline traced right, down, left and up.
        Assert.Equal("CEGA", oComponents.Single.Childs.Single.ChainCode)
    End Sub

    ' A stroke one pixel wide has no way back along its outline, so it gives no component.
    <Fact>
    Public Sub OpenStrokeGivesNoComponent()
        Dim oBmp As New Bitmap(100, 100)
        Using oGraphics = Graphics.FromImage(oBmp)
            oGraphics.Clear(Color.White)
            oGraphics.FillRectangle(Brushes.Black, 20, 50, 40, 1)
        End Using
        Dim oTrees As New List(Of TreeNode())

        Assert.Empty(RecognizeScene(oBmp, New List(Of StopWatchData), oTrees))
        ' Since no outline is found, nothing is parsed and no tree is added.
        Assert.Empty(oTrees)
    End Sub
End Class
End Namespace
