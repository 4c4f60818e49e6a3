' Loads a bitmap scene or takes a typed chain code, passes it to a Recognizer and shows what it
' found. Load fills the scenes menu from a folder, initialises Config from an app setting, prints
' the grammar and known components, and only then creates the Recognizer. The Recognize handler
' branches on optScene, and both branches fill the same lists of timings, components and trees,
' which the Print helpers then render. Bmp is shared between SetPicture and recognition, while
' picBox shows either Bmp itself or a marked copy of it.
Imports System.Configuration
Imports System.IO

Namespace Recognizer
Public Class Main
    ''' <summary>
    ''' The scene as loaded from disk; recognition and marking always work on copies, so it is never
    ''' drawn on here.
    ''' </summary>
    Dim Bmp As System.Drawing.Bitmap
    Dim Recognizer As Recognizer

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblErr.Text = ""
        ToolTip1.SetToolTip(cmdImage, "Vložit testovací scénu")
        ToolTip2.SetToolTip(cmdRecognize, "Rozpoznat komponenty v testovací scéně")
        ToolTip3.SetToolTip(cmdHelp, "Nápověda")

        FillScenes()

        ' If Init reports failure, only a red message appears; loading carries on and still reads
        ' Config.Data below.
        If Config.Init(ConfigurationManager.AppSettings("PrimitivesConfig")) = False Then
            SetMessage("Inicializace se nezdařila, prosím restartujte program.", True)
        End If

        txtLength.Text = Config.Data.MinLength
        txtTolerance.Text = Config.Data.Tolerance

        Call PrintGrammar()
        Call PrintComponents()

        ' Created last, after Config.Init and the printing, so it exists before any click handler
        ' can use it.
        Recognizer = New Recognizer
    End Sub

    Private Sub cmdRecognize_Click(sender As Object, e As EventArgs) Handles cmdRecognize.Click
        Try
            ' Filled by whichever Recognize overload runs and printed after the If; the early Exit
            ' Sub paths print nothing and keep earlier output.
            Dim oStopWatchData As New List(Of StopWatchData)
            Dim oComponents As New List(Of Component)
            Dim oTrees As New List(Of TreeNode())

            If optScene.Checked = True Then
                If IsNothing(Bmp) Then
                    SetMessage("Zvolte testovací scénu.", True)
                    cmdImage.Focus()
                    Exit Sub
                Else
                    Dim iMinLength As Integer
                    Dim iTolerance As Integer

                    ' Unparseable text such as "12a" falls back to the configured value, which is
                    ' written back so the box shows what was actually used.
                    If Integer.TryParse(txtLength.Text, iMinLength) = False Then
                        iMinLength = Config.Data.MinLength
                        txtLength.Text = iMinLength
                    End If

                    If Integer.TryParse(txtTolerance.Text, iTolerance) = False Then
                        iTolerance = Config.Data.Tolerance
                        txtTolerance.Text = iTolerance
                    End If

                    ' Recognize gets its own throwaway copy, disposed right after, so Bmp stays
                    ' unchanged; FinalBmp is a second fresh copy that receives the marks for the
                    ' found components.
                    Dim OriginalBmp As System.Drawing.Bitmap = New Drawing.Bitmap(Bmp)

                    Recognizer.Recognize(OriginalBmp, chkSubs.Checked, iMinLength, iTolerance, oStopWatchData, oComponents, oTrees)
                    OriginalBmp.Dispose()

                    Dim FinalBmp As System.Drawing.Bitmap = New Drawing.Bitmap(Bmp)
                    ImageFunctions.SetRecognizerResult(FinalBmp, oComponents)
                    ' The marked copy of the previous run is released; the loaded scene is kept.
                    If picBox.Image IsNot Bmp Then picBox.Image.Dispose()
                    picBox.Image = FinalBmp
                End If
            Else
                If Trim(txtInput.Text) = "" Then
                    SetMessage("Zadejte řetězcový kód.", True)
                    txtInput.Focus()
                    Exit Sub
                Else
                    SetMessage("", False)

                    Dim AllComponents As New List(Of Component)

                    ' In text mode the trimmed input becomes a single main component with an empty
                    ' child list, and the list is passed to the other Recognize overload.
                    AllComponents.Add(
                        New Component With {
                            .ChainCode = Trim(txtInput.Text),
                            .Main = True,
                            .Childs = New List(Of Component)
                        }
                    )

                    Recognizer.Recognize(AllComponents, oStopWatchData, oComponents, oTrees)

                    ' A non-empty Name on the first component is shown as the result; otherwise
                    ' "Nenalezeno" is shown.
                    If AllComponents.Count > 0 And Not String.IsNullOrEmpty(AllComponents.First.Name) Then
                        SetMessage(AllComponents.First.Name, False)
                    Else
                        SetMessage("Nenalezeno", False)
                    End If
                End If
            End If

            Call PrintStopWatch(oStopWatchData)
            Call PrintComponents(oComponents)
            Call PrintTrees(oTrees)

        Catch ex As Exception
            ' The Print calls sit inside the Try, so after any exception none of this run's
            ' timings, components or trees are printed.
            SetMessage("Vyskytla se neočekávaná chyba.", True)
        End Try
    End Sub

    Private Sub cmdImage_Click(sender As Object, e As EventArgs) Handles cmdImage.Click
        If OpenFileDialog.ShowDialog() <> DialogResult.Cancel Then
            Call SetPicture(OpenFileDialog.FileName)
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Call ShowHelp()
    End Sub

    Private Sub GeneratorGramatikToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneratorGramatikToolStripMenuItem.Click
        Call New GrammarGeneratorForm().ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' End stops the application at once.
    ''' </summary>
    Private Sub ZavřítToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZavřítToolStripMenuItem.Click
        End
    End Sub

    Private Sub NápovědaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NápovědaToolStripMenuItem1.Click
        Call ShowHelp()
    End Sub

    Private Sub ScenesMenu_OnClick(sender As Object, e As EventArgs)
        ' A ToolStripItem's ToString returns its Text, which FillScenes set to the bare file name,
        ' so it is joined back onto the scenes folder.
        Call SetPicture(Path.Combine(ConfigurationManager.AppSettings("ScenesPath"), sender.ToString))
    End Sub

    Private Sub ShowHelp()
        Call New Help().ShowDialog(Me)
    End Sub

    Private Sub PrintGrammar()
        ' Builds the grammar from the chain codes of all configured components, with FullCode off.
        Dim GrammarGenerator = New GrammarGenerator With {
            .ChainCodes = (From x In Config.Data.Components Select x.ChainCode).ToList(),
            .FullCode = False
        }

        GrammarGenerator.Generate()

        Call Print(txtBox1, GrammarGenerator.Print(True, True), True)
    End Sub

    Private Sub PrintTrees(oTrees As List(Of TreeNode()))
        tabTrees.TabPages.Clear()
        Dim i As Integer = 1
        For Each aoTreeNodes As TreeNode() In oTrees

            ' The integer is converted to the tab text, so pages are labelled 1, 2, 3 in the order
            ' of oTrees.
            tabTrees.TabPages.Add(i)
            Dim TreeView As TreeView = New TreeView
            TreeView.Size = New Drawing.Size(364, 454)
            TreeView.Nodes.AddRange(aoTreeNodes)
            TreeView.ExpandAll()
            tabTrees.TabPages(tabTrees.TabPages.Count - 1).Controls.Add(TreeView)

            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Called without arguments from Load, it lists only the known components; after a run, the
    ''' scene's components are listed first.
    ''' </summary>
    Private Sub PrintComponents(Optional aoComponents As List(Of Component) = Nothing)
        txtBox2.Clear()

        If Not IsNothing(aoComponents) AndAlso aoComponents.Count > 0 Then
            Call Print(txtBox2, "Komponenty testovací scény:", False)
            Call Print(txtBox2, Component.PrintComponentList(aoComponents), False)
            Call Print(txtBox2, "", False)
        End If

        Call Print(txtBox2, "Známé komponenty:", False)
        Call Print(txtBox2, Component.PrintComponentList(Config.Data.Components), False)
    End Sub

    Private Sub PrintStopWatch(aoStopWatchData As List(Of StopWatchData))
        Call Print(txtBox3, "Doba trvání jednotlivých částí programu:" & vbNewLine, True)

        Call Print(txtBox3, String.Join(vbNewLine, (From x In aoStopWatchData Select sLine = x.ToString)), False)
        ' The total row is a StopWatchData whose elapsed time is the sum of all ticks, for example
        ' 2 ms and 3 ms give 5 ms.
        Call Print(txtBox3, (New StopWatchData("Celkem" & vbTab & vbTab & vbTab & vbTab, New TimeSpan(aoStopWatchData.Sum(Function(x) x.Elapsed.Ticks)))).ToString(), False)
    End Sub

    Private Sub SetPicture(sPath As String)
        Try
            ' A file that does not load as a Bitmap lands in the Catch, and Bmp keeps its previous
            ' image. Once the new one is shown, the previous scene and its marked copy are released.
            Dim oOldImage As Image = picBox.Image
            Dim oOldBmp As System.Drawing.Bitmap = Bmp
            ' DirectCast throws when the file loads as an image that is not a Bitmap, which also
            ' lands in the Catch; Image.FromFile keeps the file open until the image is disposed.
            Bmp = DirectCast(Image.FromFile(sPath), System.Drawing.Bitmap)
            picBox.Image = Bmp
            ' When picBox showed the old scene itself, only the next line disposes it, so the same
            ' object is not disposed twice.
            If oOldImage IsNot Nothing AndAlso oOldImage IsNot oOldBmp Then oOldImage.Dispose()
            If oOldBmp IsNot Nothing Then oOldBmp.Dispose()
            Call SetMessage(sPath, False)
        Catch ex As Exception
            SetMessage("Nepodařilo se načíst obrázek.", True)
        End Try
    End Sub

    Private Sub SetMessage(sMessage As String, bError As Boolean)
        lblErr.Text = sMessage
        ' Errors are red and plain messages black.
        lblErr.ForeColor = If(bError = True, Color.Red, Color.Black)
    End Sub

    Private Sub Print(txtBox As RichTextBox, sText As String, bClear As Boolean)
        If bClear = True Then
            txtBox.Clear()
        End If

        ' Each call adds a line break after the text, so an empty string yields a blank line.
        txtBox.AppendText(sText & vbNewLine)
    End Sub

    Private Sub FillScenes()
        Try
            ' Only .bmp files directly in the folder are listed; a missing folder or setting
            ' throws into the empty Catch and leaves the menu without scenes.
            Dim folder() As String = Directory.GetFiles(ConfigurationManager.AppSettings("ScenesPath"), "*.bmp")

            For Each file As String In folder
                ScényToolStripMenuItem.DropDownItems.Add(
                    Path.GetFileName(file),
                    Nothing,
                    New EventHandler(AddressOf ScenesMenu_OnClick)
                )
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
