' Stand-in for the game host (ScriptHookVDotNet v2): not the real library. Of the game's natives,
' only the help-text command: the format opens it, the string gives the text, the display shows it.
Namespace GTA.Native
    Public Enum Hash As ULong
        _SET_TEXT_COMPONENT_FORMAT = &H8509B634FBE7DA11UL
        _ADD_TEXT_COMPONENT_STRING = &H6C188BE134E074AAUL
        _DISPLAY_HELP_TEXT_FROM_STRING_LABEL = &H238FFE5C7B0498A6UL
    End Enum

    Public Class InputArgument
        Public ReadOnly Property Value As Object

        Public Sub New(value As Object)
            Me.Value = value
        End Sub

        Public Shared Widening Operator CType(value As String) As InputArgument
            Return New InputArgument(value)
        End Operator

        Public Shared Widening Operator CType(value As Integer) As InputArgument
            Return New InputArgument(value)
        End Operator
    End Class

    Public NotInheritable Class [Function]
        Public Shared Sub [Call](hash As Hash, ParamArray arguments As InputArgument())
            ' Only these three natives are handled. Any other hash throws, and so does adding or
            ' showing text when no format is open, whereas the library can call any native.
            Select Case hash
                Case Hash._SET_TEXT_COMPONENT_FORMAT
                    Host.HelpTextPending = ""
                Case Hash._ADD_TEXT_COMPONENT_STRING
                    If Host.HelpTextPending Is Nothing Then Throw New InvalidOperationException("No text command is open.")
                    Host.HelpTextPending &= CStr(arguments(0).Value)
                Case Hash._DISPLAY_HELP_TEXT_FROM_STRING_LABEL
                    If Host.HelpTextPending Is Nothing Then Throw New InvalidOperationException("No text command is open.")
                    Host.HelpTexts.Add(Host.HelpTextPending)
                    Host.HelpTextPending = Nothing
                Case Else
                    Throw New NotSupportedException("Native not in the stand-in: " & hash.ToString())
            End Select
        End Sub
    End Class
End Namespace
