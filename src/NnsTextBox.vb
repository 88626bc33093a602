Namespace NnsTextBox
    ''' <summary>
    ''' The suite's input box. This screen uses only the shared exit-check switch.
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        ''' <summary>False while leaving an input box must not validate it (end, cancel, staff pressed).</summary>
        Public Shared NnsExitCheckSh As Boolean = True
    End Class
End Namespace
