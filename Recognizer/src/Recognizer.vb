Namespace Recognizer
''' <summary>
''' Třída, která obstarává rozpoznávání komponent
''' </summary>
Public Class Recognizer

#Region "Attributes"

    ''' <summary>
    ''' StopWatch
    ''' </summary>
    Private StopWatch As New System.Diagnostics.Stopwatch

    ''' <summary>
    ''' Hledač komponent
    ''' </summary>
    Private Finder As New ChainCodeFinder

    ''' <summary>
    ''' Parser pro výraz.
    ''' </summary>
    Private Parser As New Parser
#End Region

    ''' <summary>
    ''' Nalezne a rozpozná zadanou bitmapu
    ''' </summary>
    ''' <param name="oBmp">Bitmapa se scénou</param>
    ''' <param name="bSubs">Povolení náhrad</param>
    ''' <param name="iLength"></param>
    ''' <param name="iTolerance"></param>
    ''' <param name="aoStopWatchData"></param>
    ''' <param name="aoComponents"></param>
    ''' <param name="aoTrees"></param>
    Public Sub Recognize(ByVal oBmp As Bitmap, ByVal bSubs As Boolean, ByVal iLength As Integer, ByVal iTolerance As Integer, ByVal aoStopWatchData As List(Of StopWatchData), ByVal aoComponents As List(Of Component), ByVal aoTrees As List(Of TreeNode()))
        'VYHLEDÁNÍ KOMPONENT
        StopWatch.Reset()
        StopWatch.Restart()

        ' Černá monochromatická
        ImageFunctions.ImageTreshold(oBmp, Config.Data.Treshold)

        StopWatch.Stop()
        aoStopWatchData.Add(New StopWatchData("Předzpracování scény" & vbTab & vbTab, StopWatch.Elapsed))
        StopWatch.Restart()

        ' All finder settings are assigned before the border matrix and the search run, so both
        ' use this call's values.
        Finder.Picture = oBmp
        Finder.Tolerance = iTolerance
        Finder.MinLength = iLength
        Finder.Substitute = bSubs
        Finder.SetImageBorderMatrix()
        Finder.SearchComponents()
        StopWatch.Stop()
        aoStopWatchData.Add(New StopWatchData("Nalezení komponent" & vbTab & vbTab, StopWatch.Elapsed))

        ' Parsing and naming times are appended after the two entries above.
        Recognize(Finder.Components, aoStopWatchData, aoComponents, aoTrees)
    End Sub

    ''' <summary>
    ''' Rozpozná zadané komponenty
    ''' </summary>
    ''' <param name="aoInput">Pole komponent</param>
    ''' <param name="aoStopWatchData"></param>
    ''' <param name="aoComponents"></param>
    ''' <param name="aoTrees"></param>
    Public Sub Recognize(ByVal aoInput As List(Of Component), ByVal aoStopWatchData As List(Of StopWatchData), ByVal aoComponents As List(Of Component), ByVal aoTrees As List(Of TreeNode()))
        'ROZPOZNAVÁNÍ KOMONENTY
        StopWatch.Restart()
        Dim sRes As String = ""
        ' Declared outside the loop: a component that fails every parse keeps its Result, while
        ' its tree entry is whatever the last attempt produced.
        Dim oTree As TreeNode() = Nothing
        For Each oComp As Component In aoInput
            If Parser.ParseWithRotation(oComp.ChainCode, sRes, oTree) Then
                oComp.Result = sRes
            End If

            ' One tree per input component, including non-main and unparsed ones, so indices
            ' follow aoInput, not aoComponents.
            aoTrees.Add(oTree)
            If oComp.Main Then
                aoComponents.Add(oComp)
            End If
        Next
        StopWatch.Stop()
        aoStopWatchData.Add(New StopWatchData("Parsování komponent" & vbTab & vbTab, StopWatch.Elapsed))
        StopWatch.Restart()

        ' This also renames any components the caller already had in aoComponents.
        For Each oComp As Component In aoComponents
            oComp.Name = Config.FindComponent(oComp)
        Next
        StopWatch.Stop()
        aoStopWatchData.Add(New StopWatchData("Rozpoznání komponent" & vbTab & vbTab, StopWatch.Elapsed))

    End Sub

End Class

''' <summary>
''' Třída pro vedení dat do výpisu, co trvalo časově dlouho.
''' </summary>
Public Class StopWatchData

#Region "Attributes"

    ''' <summary>
    ''' Jméno časovače.
    ''' </summary>
    Public Name As String

    ''' <summary>
    ''' Jak dlouho trvalo provádění.
    ''' </summary>
    Public Elapsed As TimeSpan
#End Region

    Sub New(ByVal sName As String, ByVal oElapsed As TimeSpan)
        Me.Name = sName
        Me.Elapsed = oElapsed
    End Sub

    ''' <summary>
    ''' Převod do stringu
    ''' </summary>
    ''' <returns>Převedený string</returns>
    Public Overrides Function ToString() As String
        ' Name comes first and already carries its tab padding; the whole time prints in
        ' milliseconds with at least two digits, e.g. 7 gives 07 ms and 1.5 s gives 1500 ms.
        Return String.Format("{1}{0:00} ms", Elapsed.TotalMilliseconds, Name)
    End Function
End Class

End Namespace
