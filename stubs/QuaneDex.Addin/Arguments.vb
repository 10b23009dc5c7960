' Stand-in for the QuaneDex host's event arguments.
Namespace Arguments

    Public Class SOPrintArguments
        Public Enum PrintMode
            SOPrintImmediate = 1
            SOPrintPreview = 2
        End Enum
        Public Mode As PrintMode
        ''' <summary>Set by an add-in that prints itself, so the host prints nothing.</summary>
        Public Cancel As Boolean
    End Class

    Public Class SOIOLoadArgument
        Public AddinData As DataSet
    End Class

    Public Class SOIOSaveArgument
        Public AddinData As DataSet
        Public Cancel As Boolean
    End Class

    Public Class SOIOHTMLRender
        Public AddinData As DataSet
        Public HTMLPagePath As String
    End Class
End Namespace
