Imports LibLorbeto.MelroRen
Imports LibLorbeto.Conversions


''' <summary>
''' Special-purpose routines that format script sources for generating the Supafoe webcomic as a YAML
''' "page book", ready to be processed by the Glimpseck system into whatever output.  Please note that
''' these routines are NOT designed or intended to be usable by the general user community, and probably
''' won't work unless you know what you're doing.
''' </summary>
Partial Public Class cls_MelroRenGCK

    ''' <summary>
    ''' <b>NOT GENERAL USE CODE</b><br /><br />
    ''' Function that cleans a Supafoe comic script to prepare it for processing into a
    ''' Glimpseck page book with YAML.  It is highly specific to generating Supafoe and
    ''' will not be usable except on that webcomic.
    ''' </summary>
    Public Sub CleanSupafoe(ByRef ProcessBuffer As String, ByVal IsPro As Boolean, ByVal Format As String, LogTo As clsLogger, ForProduction As Boolean)

        Dim key = "default"

        ' The set is rebuilt on every call, so no formats left from an earlier run carry over.
        IgnoreFormats.Clear()
        IgnoreFormats.Add("p")
        IgnoreFormats.Add("l")
        IgnoreFormats.Add("i")
        IgnoreFormats.Add("b")
        IgnoreFormats.Add("u")
        IgnoreFormats.Add("sb")
        IgnoreFormats.Add("sub")
        IgnoreFormats.Add("sp")

        LogMsg($"Initalizing re-formatting for Supafoe{vbLf}")

        ' The rule stack is checked before and after the passes, so a leftover count can be placed
        ' as coming from this run or from an earlier one.
        CheckRuleStack(key, LogTo)

        LogMsg($"Modifying formats{vbLf}")

        ProcessBuffer = ModifyFormats(ProcessBuffer, True, key, LogTo)
        ' Each step checks Cancel and stops the run there, so later steps never see a
        ' half-processed buffer.
        If Cancel Then Exit Sub

        LogMsg($"Cleaning{vbLf}")

        ProcessBuffer = GCKCleanPass1(ProcessBuffer, LogTo, ForProduction)

        CheckRuleStack(key, LogTo)


    End Sub

    ''' <summary>
    ''' Steps run in a fixed order, and production-only tag commenting comes last. On Cancel, Exit
    ''' Function returns Nothing, not the partly cleaned text.
    ''' </summary>
    Private Function GCKCleanPass1(ProcessBuffer As String, LogTo As clsLogger, ForProduction As Boolean) As String

        ProcessBuffer = DMConversion(ProcessBuffer, LogTo)
        If Cancel Then Exit Function

        ProcessBuffer = ParenComments(ProcessBuffer, "<c>", "</c>", LogTo)
        If Cancel Then Exit Function

        ProcessBuffer = ChunkComments(ProcessBuffer, LogTo)
        If Cancel Then Exit Function

        ProcessBuffer = FaultBackslashedCommands(ProcessBuffer, LogTo)
        If Cancel Then Exit Function

        If ForProduction Then
            ProcessBuffer = CommentTags(ProcessBuffer, LogTo)
            If Cancel Then Exit Function
        End If

        Return ProcessBuffer

    End Function


    Private Shared Sub CreateSJFiles(ProcessBuffer As String, IntendedFor As String, IsPro As Boolean, LogTo As clsLogger)

        ' *** Translates this into an .sj script ***

    End Sub


    Private Shared Sub CheckRuleStack(key As String, LogTo As clsLogger)

#If DEBUG Then

        LogTo.Log($"Number of rulesets on ProFormatRules({key}) = {ProFormatRules(key).Count}{vbLf}Missing formatting enter/exit code if this is not zero.")

#Else

        ' A nonzero count means formatting enter and exit code did not pair up.
        If ProFormatRules(key).Count <> 0 Then
            Debug.Print($"Number of rulesets on stack = {ProFormatRules(key).Count}{vbLf}Missing formatting enter/exit code if this is not zero.")
        End If

#End If

    End Sub


End Class
