Imports LibLorbeto
Imports LibLorbeto.Conversions
Imports System.Drawing.Text

Namespace Preferences

    ''' <summary>
    ''' GCK Page Book construction startup settings
    ''' </summary>
    Public Structure GCKPagePrepStart

        ''' <summary>
        ''' Sets user prompt for autocorrecting messed-up nested italic/bold combinations 
        ''' to SJ format tags (may conflict with similar Greek usage)
        ''' </summary>
        Public AutoFixFormattingUhOh As Boolean

        ''' <summary>
        ''' Set user prompt for autocorrecting Chunk comments (may conflict with similar
        ''' manual call notes)
        ''' </summary>
        Public AutoFixChunks As Boolean

        ''' <summary>
        ''' Set user prompt for autocorrecting Parenthetical comments 
        ''' </summary>
        Public AutoFixParens As Boolean

        ''' <summary>
        ''' Set user prompt for autodetecting Noise words
        ''' </summary>
        Public AutoFindNoiseWords As Boolean

        ''' <summary>
        ''' Set user prompt for autodetecting Sounds
        ''' </summary>
        Public AutoFindSounds As Boolean

        ''' <summary>
        ''' Set user prompt for autodetecting Keys
        ''' </summary>
        Public AutoFindKeys As Boolean

        ''' <summary>
        ''' Set user prompt for autodetecting self-closing tags
        ''' </summary>
        Public AutoFindSelfClosingTags As Boolean

    End Structure

    ''' <summary>
    ''' This module has no members. A new GCKPagePrepStart has every flag False, because it is a
    ''' structure of Booleans, so each prompt stays off until it is set.
    ''' </summary>
    Public Module GCkPrefs

    End Module

End Namespace
