Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.SJSpell
Imports Xunit

Public Class SpellTests
    Private Shared Function NewSpeller(ByRef DataPath As String) As clsSpell
        DataPath = NetServer.TempFolder()
        Directory.CreateDirectory(Path.Combine(DataPath, "Dict"))
        File.WriteAllLines(Path.Combine(DataPath, "Dict", "english.txt"), {"the", "cat", "sat", "on", "mat", "Paris", "don't"})
        Dim Speller As New clsSpell
        Speller.OverridePath(Path.Combine(DataPath, "Dict"))
        Assert.True(Speller.InitDict(DataPath))
        Return Speller
    End Function

    ' The editor marks words the Dict folder's word lists do not hold.
    <Fact>
    Public Sub WordOK_KnownAndUnknownWords()
        Dim Speller As clsSpell = NewSpeller(Nothing)
        Assert.True(Speller.DictAvailable)
        Assert.True(Speller.WordOK("cat"))
        Assert.True(Speller.WordOK("The"))
        Assert.True(Speller.WordOK("don’t"))
        Assert.True(Speller.WordOK("Paris"))
        Assert.False(Speller.WordOK("paris"))
        Assert.False(Speller.WordOK("cta"))
    End Sub

    ' An unticked dictionary in the settings dialog is no longer consulted.
    <Fact>
    Public Sub InactiveDictionary_IsNotConsulted()
        Dim DataPath As String = Nothing
        Dim Speller As clsSpell = NewSpeller(DataPath)
        Dim Key As String = Speller.DictKey(Path.Combine(DataPath, "Dict", "english.txt"))
        Speller.Dicts.ByKey(Key).Active = False
        Assert.False(Speller.DictAvailable)
    End Sub

    ' "Add to dictionary" keeps the word in the custom dictionary file, which the next start reloads.
    <Fact>
    Public Sub CustomDictionary_AddedWordPassesAndIsKept()
        Dim DataPath As String = Nothing
        Dim Speller As clsSpell = NewSpeller(DataPath)
        Assert.False(Speller.WordOK("Zorblat"))
        Speller.AddWordToCustomDict(Speller.CleanPunctuationF("""Zorblat,"))
        Assert.True(Speller.WordOK("Zorblat"))

        Dim Again As New clsSpell
        Again.OverridePath(Path.Combine(DataPath, "Dict"))
        Again.InitDict(DataPath)
        Assert.True(Again.WordOK("Zorblat"))
        Assert.Contains("Zorblat", File.ReadAllText(Again.CustomDictFile))
    End Sub

    ' The punctuation characters set in the editor settings break words apart.
    <Fact>
    Public Sub InvalidChars_BreakWords()
        Dim Saved As clsSpell = Globals.modGlobals.cSpell
        Try
            Globals.modGlobals.cSpell = NewSpeller(Nothing)
            Assert.Equal(1, SpellCheckPlainText("the cat'sat").Count)
            Globals.modGlobals.cSpell.UpdateInvalidChars("'")
            Assert.Equal(0, SpellCheckPlainText("the cat'sat").Count)
        Finally
            Globals.modGlobals.cSpell = Saved
        End Try
    End Sub

    ' Spell checking a scene gives where each misspelt word is, in text order.
    <Fact>
    Public Sub SpellCheckPlainText_GivesLocationsOfMisspeltWords()
        Dim Saved As clsSpell = Globals.modGlobals.cSpell
        Try
            Globals.modGlobals.cSpell = NewSpeller(Nothing)
            Dim Matches = SpellCheckPlainText("The cta sat on the mta, 1984.")
            Assert.Equal(2, Matches.Count)
            Assert.Equal(4, Matches(1).Loc)
            Assert.Equal(3, Matches(1).Len)
            Assert.Equal(19, Matches(2).Loc)
        Finally
            Globals.modGlobals.cSpell = Saved
        End Try
    End Sub
End Class
