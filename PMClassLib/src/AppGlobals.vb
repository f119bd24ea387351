''' <summary>
''' Shared values: a flag that starts False, the application name and an error-log object.
''' </summary>
Module AppGlobals

    Public blnNewSettings As Boolean = False
    Public MyApp As String = "Produce Manager"
    Public errorLog As clsErrorLog


End Module
