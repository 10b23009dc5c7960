' Stand-in for the QuaneDex host's utilities. SOSpellCheck checks words against a word list file
' (Debian's wamerican by default; the setting SpellCheckWordList names another) and shows no dialog.
Namespace Utility

    Public Class SOSearchCriteria
        Public FindExpression As String
        Public ReplaceExpression As String
        ''' <summary>Set by the add-in when no more matches are to come.</summary>
        Public EndOfSearch As Boolean
    End Class

    Public Class SOUtility
    End Class

    ''' <summary>
    ''' DoSpellCheck asks the add-in for one control at a time through BeforeNextSpellCheckControl
    ''' and replaces each unknown word of its text by the nearest listed word, raising BeforeChange
    ''' before and AfterChange after each change. It stops when a request adds no control.
    ''' </summary>
    Public Class SOSpellCheck
        Public Event BeforeNextSpellCheckControl()
        Public Event BeforeChange()
        Public Event AfterChange()

        Private Controls As New List(Of Control)
        Private Words As HashSet(Of String)

        Public Shared Function WordListPath() As String
            Dim s As String = System.Configuration.ConfigurationManager.AppSettings("SpellCheckWordList")
            If String.IsNullOrEmpty(s) Then s = "/usr/share/dict/american-english"
            Return s
        End Function

        Public Sub AddControl(ByVal c As Control)
            Controls.Add(c)
        End Sub

        Public Sub ReleaseControls()
            Controls.Clear()
        End Sub

        Public Sub DoSpellCheck(ByVal ReloadControl As Boolean)
            If Words Is Nothing Then
                Words = New HashSet(Of String)(System.IO.File.ReadAllLines(WordListPath), StringComparer.OrdinalIgnoreCase)
            End If
            Do
                Dim Count As Integer = Controls.Count
                RaiseEvent BeforeNextSpellCheckControl()
                If Controls.Count = Count Then Exit Do
                CheckControl(Controls(Controls.Count - 1))
            Loop
        End Sub

        Private Sub CheckControl(ByVal c As Control)
            Dim Found As MatchCollection = Regex.Matches(c.Text, "[A-Za-z']+")
            ' From the last word back, so a correction does not move the words before it.
            For i As Integer = Found.Count - 1 To 0 Step -1
                Dim m As Match = Found(i)
                If Not Words.Contains(m.Value) Then
                    Dim Word As String = Nearest(m.Value)
                    If Char.IsUpper(m.Value(0)) Then Word = Char.ToUpper(Word(0)) & Word.Substring(1)
                    RaiseEvent BeforeChange()
                    c.Text = c.Text.Substring(0, m.Index) & Word & c.Text.Substring(m.Index + m.Length)
                    RaiseEvent AfterChange()
                End If
            Next
        End Sub

        ''' <summary>
        ''' The listed word with the fewest single-letter edits from Word, case ignored; the first
        ''' in the list wins a tie.
        ''' </summary>
        Private Function Nearest(ByVal Word As String) As String
            Dim Best As String = Word
            Dim BestDistance As Integer = Integer.MaxValue
            Dim w As String = Word.ToLower
            For Each Candidate As String In Words
                If Math.Abs(Candidate.Length - w.Length) >= BestDistance Then Continue For
                Dim d As Integer = Distance(w, Candidate.ToLower)
                If d < BestDistance Then
                    Best = Candidate
                    BestDistance = d
                End If
            Next
            Return Best
        End Function

        Private Shared Function Distance(ByVal a As String, ByVal b As String) As Integer
            Dim Previous(b.Length) As Integer
            Dim Current(b.Length) As Integer
            For j As Integer = 0 To b.Length
                Previous(j) = j
            Next
            For i As Integer = 1 To a.Length
                Current(0) = i
                For j As Integer = 1 To b.Length
                    Dim Cost As Integer = If(a(i - 1) = b(j - 1), 0, 1)
                    Current(j) = Math.Min(Math.Min(Previous(j) + 1, Current(j - 1) + 1), Previous(j - 1) + Cost)
                Next
                Dim t() As Integer = Previous
                Previous = Current
                Current = t
            Next
            Return Previous(b.Length)
        End Function
    End Class
End Namespace
