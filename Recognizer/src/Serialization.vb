Imports System.IO
Imports System.Xml.Serialization

Namespace Recognizer
''' <summary>
''' Třída starající se o serializaci XML
''' </summary>
Public Class Serialization

    ''' <summary>
    ''' Uloží zadaný objekt do XML souboru
    ''' </summary>
    ''' <param name="sFile">Jméno souboru</param>
    ''' <param name="oObject">Objekt k serializaci</param>
    ''' <returns>True v případě úspěchu, jinak false</returns>
    Public Shared Function SerializeToFile(ByVal sFile As String, ByVal oObject As Object) As Boolean
        Dim oSerializer As XmlSerializer
        Dim oWriter As StreamWriter = Nothing

        Try
            ' The type comes from the object itself, so Nothing raises an error and returns False
            ' like any other failure.
            oSerializer = New XmlSerializer(oObject.GetType)
            ' An existing file is overwritten.
            oWriter = New StreamWriter(sFile)

            oSerializer.Serialize(oWriter, oObject)
            oWriter.Close()
            Return True
        Catch e As Exception
            If oWriter IsNot Nothing Then oWriter.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Načte XML soubor do zadaného objektu
    ''' </summary>
    ''' <param name="sFile">Jméno souboru</param>
    ''' <param name="oObject">Objekt pro načtení</param>
    ''' <returns>True v případě úspěchu, jinak false</returns>
    Public Shared Function DeserializeFromFile(ByVal sFile As String, ByRef oObject As Object) As Boolean
        Dim oSerializer As XmlSerializer
        Dim oReader As StreamReader = Nothing

        Try
            oReader = New StreamReader(sFile)
            ' oObject only supplies the type; on success it is replaced by a new instance, on
            ' failure it is left unchanged.
            oSerializer = New XmlSerializer(oObject.GetType)

            oObject = oSerializer.Deserialize(oReader)
            oReader.Close()
            Return True
        Catch e As Exception
            If oReader IsNot Nothing Then oReader.Close()
            Return False
        End Try
    End Function
End Class
End Namespace
