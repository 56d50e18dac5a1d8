''' <summary>
''' Reports an error caught while fonts are imported (TabStripPage's import jobs, which run on
''' worker threads): the report that MyOwnErrorHandler built is shown to the user.
''' </summary>
Public Module MyErrorResultsHandlerModule

    Public Sub MyErrorResultsHandler(ByVal e As MyOwnErrorHandler)
        MsgBox(e.FullMessage, MsgBoxStyle.Exclamation, "Error")
    End Sub

End Module
