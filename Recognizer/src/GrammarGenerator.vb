Namespace Recognizer

    ''' <summary>
    ''' Builds, per input code, a chain of nonterminals that accepts the code even with a character
    ''' skipped, replaced or inserted at a position, plus a Start rule choosing among all codes.
    ''' </summary>
    Public Class GrammarGenerator

        Private maTerminals As New List(Of String) 'Koncové symboly
        Private maRules As New List(Of String) 'Pravidla

        Public ReadOnly Property Terminals As List(Of String)
            Get
                Return maTerminals
            End Get
        End Property

        Public ReadOnly Property Rules As List(Of String)
            Get
                Return maRules
            End Get
        End Property

        Public Property ChainCodes As List(Of String)
        Public Property FullCode As Boolean

        ''' <summary>
        ''' Both steps only append; the lists are never cleared.
        ''' </summary>
        Public Sub Generate()
            GenerateRulesRandomErr()
            GenerateTerminals()
        End Sub

        Private Sub GenerateRulesRandomErr()

            ' The index advances for every line, even an empty one, so i matches the line's
            ' position from 1; an empty line gets no Get alternative.
            Dim i As Integer = 1
            Dim sOr, sFullCode As String
            sOr = "" : sFullCode = ""
            ' Overwritten at the end, once all Get alternatives are known.
            maRules.Add("") 'První pravidlo rezervováno pro Start -> ...

            For Each sCode As String In Me.ChainCodes
                If sCode.Length > 0 Then
                    sOr &= String.Format(" | Get{0}", i)
                    sFullCode &= String.Format("{1}  else if ($Get{0} != null) return $Get{0};", i, vbCrLf)

                    Dim chars() As Char = sCode.ToArray
                    maRules.Add(GetRule("Get" & i, GetSubRule("t" & i, i, "1") & IIf(FullCode, " { return """ & sCode & """; }", "")))
                    ' At position k: the right character, a skipped one (jump to k+2), or any one
                    ' character then N_kX, which takes the next or the same character. For "ABC",
                    ' n=0 gives N1_1 -> (t1_1 N1_2) | (t1_2 N1_3) | (x1 N1_1X).
                    For n = 0 To chars.Length - 3
                        maRules.Add(GetRule(GetNonterminal(i, n + 1), GetSubRule(GetTerminal(i, n + 1), i, n + 2) & " | " & GetSubRule(GetTerminal(i, n + 2), i, n + 3) & " | " & GetSubRule("x" & i, i, n + 1 & "X")))
                        maRules.Add(GetRule(GetNonterminal(i, n + 1 & "X"), GetSubRule(GetTerminal(i, n + 2), i, n + 3) & " | " & GetSubRule(GetTerminal(i, n + 1), i, n + 2)))
                    Next
                    ' A one-character code has no second-to-last position, so only the
                    ' last-position rules follow.
                    If sCode.Length > 1 Then
                        maRules.Add(GetRule(GetNonterminal(i, chars.Length - 1), GetSubRule(GetTerminal(i, chars.Length - 1), i, chars.Length) & " | " & GetSubRule(GetTerminal(i, chars.Length), i, chars.Length & "X2") & " | " & GetSubRule("x" & i, i, chars.Length - 1 & "X")))
                        maRules.Add(GetRule(GetNonterminal(i, chars.Length - 1) & "X", GetSubRule(GetTerminal(i, chars.Length), i, chars.Length & "X2") & " | " & GetSubRule(GetTerminal(i, chars.Length - 1), i, chars.Length)))
                    End If
                    ' After the last character, X2 allows end or one stray character; after a
                    ' stray one, X1 allows end or the real last character.
                    maRules.Add(GetRule(GetNonterminal(i, chars.Length), GetSubRule(GetTerminal(i, chars.Length), i, chars.Length & "X2") & " | " & GetSubRule("x" & i, i, chars.Length & "X1")))
                    maRules.Add(GetRule(GetNonterminal(i, chars.Length) & "X1", "eof | " & GetTerminal(i, chars.Length)))
                    maRules.Add(GetRule(GetNonterminal(i, chars.Length) & "X2", "eof | x" & i))
                End If
                i += 1
            Next
            sFullCode &= String.Format("{0}  else return """";", vbCrLf)
            ' Mid from 9 drops the first line break and "  else", so the chain opens with "if".
            sFullCode = vbCrLf & "{" & vbCrLf & " " & Mid(sFullCode, 9) & vbCrLf & "}"
            ' Mid from 3 drops the leading " | ".
            maRules(0) = String.Format("Start -> ({0} )? eof{1};", Mid(sOr, 3), IIf(FullCode, sFullCode, ""))

        End Sub


        Private Function GetRule(ByVal sL As String, ByVal sR As String) As String
            Return String.Format("{0}{2}->{2}{1};", sL, sR, vbTab)
        End Function

        Private Function GetSubRule(ByVal t As String, ByVal n1 As String, ByVal n2 As String) As String
            Return String.Format("( {0} {1} )", t, GetNonterminal(n1, n2))
        End Function

        Private Function GetNonterminal(ByVal n1 As String, ByVal n2 As String) As String
            Return String.Format("N{0}_{1}", n1, n2)
        End Function

        Private Function GetTerminal(ByVal t1 As String, ByVal t2 As String) As String
            Return String.Format("t{0}_{1}", t1, t2)
        End Function

        Private Sub GenerateTerminals()
            Dim i As Integer = 1
            maTerminals.Add(GenerateTerminal("eof", "^$"))
            For Each sCode As String In Me.ChainCodes
                ' t_i matches the index digits, so every alternative starts with its line number.
                maTerminals.Add(GenerateTerminal("t" & i, i))
                Dim chars() As Char = sCode.ToArray
                For n = 0 To chars.Length - 1
                    ' "+" lets a repeated character, e.g. "AAA" for "A", match one terminal.
                    maTerminals.Add(GenerateTerminal(GetTerminal(i, n + 1), UCase(chars(n)) & "+"))
                Next
                ' Matches any one character or none.
                maTerminals.Add(GenerateTerminal("x" & i, ".?"))
                i += 1
            Next
        End Sub

        Private Function GenerateTerminal(ByVal sL As String, ByVal sR As String) As String
            Return String.Format("{0} -> @""{1}"";", sL, sR)
        End Function

        Public Function Print(Optional ByVal bTerminals As Boolean = True, Optional ByVal bRules As Boolean = True) As String
            Print = ""
            If bTerminals Then Print = String.Join(vbCrLf, maTerminals) & vbCrLf
            If bRules Then Print &= String.Join(vbCrLf, maRules)
        End Function

    End Class

End Namespace
