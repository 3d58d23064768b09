Imports System.Text.RegularExpressions

''' <summary>
''' Turns third-person scene text into first person, word by word: he/she become I, him me,
''' his my, her my (before a word) or me, hers mine, himself/herself myself, and the verbs right
''' after the new "I" agree with it. The result still needs editing by hand.
''' </summary>
Public Class clsThirdToFirst

    Private Shared ReadOnly Pronouns As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"he", "I"}, {"she", "I"}, {"him", "me"}, {"his", "my"}, {"hers", "mine"},
        {"himself", "myself"}, {"herself", "myself"},
        {"he's", "I'm"}, {"she's", "I'm"}, {"he'd", "I'd"}, {"she'd", "I'd"},
        {"he'll", "I'll"}, {"she'll", "I'll"}}

    Private Shared ReadOnly Verbs As New Dictionary(Of String, String)(StringComparer.Ordinal) From {
        {"is", "am"}, {"has", "have"}, {"does", "do"}, {"doesn't", "don't"}, {"isn't", "am not"}}

    Public Function ThirdToFirst(Text As String) As String
        ' "her" before another word is possessive (her hand: my hand), otherwise it is the object.
        Text = Regex.Replace(Text, "\b[Hh]er\b(?=\s+[A-Za-z])", Function(m) KeepCase(m.Value, "my"))
        Text = Regex.Replace(Text, "\b[Hh]er\b", Function(m) KeepCase(m.Value, "me"))
        Text = Regex.Replace(Text, "\b(he|she|him|his|hers|himself|herself)('s|'d|'ll)?\b", AddressOf Pronoun, RegexOptions.IgnoreCase)
        Text = Regex.Replace(Text, "\bI (is|has|does|doesn't|isn't)\b", Function(m) "I " & Verbs(m.Groups(1).Value))
        Return Text
    End Function

    Private Function Pronoun(m As Match) As String
        If Not Pronouns.ContainsKey(m.Value) Then Return m.Value
        Return KeepCase(m.Value, Pronouns(m.Value))
    End Function

    ''' <summary>
    ''' The new word starts with a capital when the old one did; I is always a capital.
    ''' </summary>
    Private Function KeepCase(OldWord As String, NewWord As String) As String
        If Char.IsUpper(OldWord(0)) Then Return Char.ToUpper(NewWord(0)) & NewWord.Substring(1)
        Return NewWord
    End Function

End Class
