Namespace Algorithm_Tool
''' <summary>
''' The kinds of log line; Logger shows each in its own colour.
''' </summary>
Public Enum Formatter
    [Default]
    DebugOutput
    [Error]
    ErrorFixed
End Enum
End Namespace
