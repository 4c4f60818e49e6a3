' Form that turns the lines typed into txtInput into a grammar by passing them as chain codes to a
' GrammarGenerator and writing its printed result into txtResult. Empty input or any exception
' writes a message there instead.
Namespace Recognizer

    Public NotInheritable Class GrammarGeneratorForm

        Private Sub cmdGenerate_Click(sender As Object, e As EventArgs) Handles cmdGenerate.Click
            Try
                ' Empty input stops before a generator is built and puts focus back on the input
                ' box.
                If txtInput.Text = "" Then
                    Print(txtResult, "Zadejte řetězcové kódy komponent.", True)
                    txtInput.Focus()
                    Exit Sub
                End If
                Dim oGen As New GrammarGenerator
                ' Each line becomes one chain code, in order, blank lines included.
                oGen.ChainCodes = txtInput.Lines.ToList
                oGen.FullCode = False
                oGen.Generate()
                Print(txtResult, oGen.Print, True)
            Catch ex As Exception
                ' Any failure is reported with a fixed message and no exception details.
                Print(txtResult, "Nastala chyba při generování gramatiky.", True)
            End Try
        End Sub

        Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' A CRLF always follows the text, and with bClear set the earlier output is wiped first.
        ''' </summary>
        Private Sub Print(ByVal txtBox As RichTextBox, ByVal sText As String, ByVal bClear As Boolean)
            If bClear Then
                txtBox.Clear()
            End If
            txtBox.AppendText(sText & vbCrLf)
        End Sub

    End Class

End Namespace
