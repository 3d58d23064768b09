Public Interface IReport

    'The ReportName holds a description and the entry
    '                     in the """Reports""".ini under file "reports.ini".
    Property ReportName As String

    Sub Print(ByVal cOpts As LibYW7.clsPickOpts)

    ''' <summary>
    ''' Progress arrives as text through this event; Print returns nothing.
    ''' </summary>
    Event PrintProgress(ByVal ProgressString As String)

End Interface
