' All tests share Config's catalogue, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Namespace Recognizer.Tests
''' <summary>
''' The catalogue and scenes that the program ships, as copied beside the tests.
''' </summary>
Module TestFiles
    Public ReadOnly Catalogue As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Primitives.xml")

    Public Function Scene(ByVal sName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Scenes", sName)
    End Function
End Module
End Namespace
