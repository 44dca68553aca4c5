Namespace Algorithm_Tool
''' <summary>
''' The log pane. Each line is appended in the colour of its Formatter.
''' </summary>
Public Class Logger
    Inherits RichTextBox

    ''' <summary>
    ''' When set, the pane scrolls to each new line.
    ''' </summary>
    Public Property ScrollToRecentMessages As Boolean

    ''' <summary>
    ''' Appends value and a line break in the colour of formatter.
    ''' </summary>
    Public Sub AppendLine(ByVal formatter As Formatter, ByVal value As String)
        SelectionStart = TextLength
        SelectionLength = 0
        Select Case formatter
            Case Formatter.DebugOutput
                SelectionColor = Color.Blue
            Case Formatter.Error
                SelectionColor = Color.Red
            Case Formatter.ErrorFixed
                SelectionColor = Color.Green
            Case Else
                SelectionColor = ForeColor
        End Select
        AppendText(value & vbNewLine)

        If ScrollToRecentMessages Then
            ScrollToCaret()
        End If
    End Sub
End Class
End Namespace
