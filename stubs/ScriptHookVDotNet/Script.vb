' Stand-in for the game host (ScriptHookVDotNet v2): not the real library. The host creates a
' Script, raises Tick every frame and KeyDown on a key press; an exception out of either aborts the
' script and raises Aborted, as the host does.
Imports System.IO

Namespace GTA
    Public MustInherit Class Script
        Private _settings As ScriptSettings
        Private _aborted As Boolean

        Public Event Tick As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event Aborted As EventHandler

        ''' <summary>The file the host loaded the script from.</summary>
        Public Property Filename As String

        ''' <summary>The .ini beside the script's file, read when first asked for.</summary>
        Public Property Settings As ScriptSettings
            Get
                If _settings Is Nothing Then
                    _settings = ScriptSettings.Load(Path.ChangeExtension(If(Filename, Me.GetType().Assembly.Location), ".ini"))
                End If
                Return _settings
            End Get
            Set(value As ScriptSettings)
                _settings = value
            End Set
        End Property

        Public Sub Abort()
            If _aborted Then Return
            _aborted = True
            Try
                RaiseEvent Aborted(Me, EventArgs.Empty)
            Catch ex As Exception
                Host.Errors.Add(ex)
            End Try
        End Sub

        ''' <summary>The host's part: one frame of this script.</summary>
        Public Sub DoTick()
            If _aborted Then Return
            Host.BeginFrame()
            Try
                RaiseEvent Tick(Me, EventArgs.Empty)
            Catch ex As Exception
                Host.Errors.Add(ex)
                Abort()
            End Try
            Host.EndFrame()
        End Sub

        ''' <summary>The host's part: a key pressed.</summary>
        Public Sub DoKeyDown(key As Keys)
            If _aborted Then Return
            Try
                RaiseEvent KeyDown(Me, New KeyEventArgs(key))
            Catch ex As Exception
                Host.Errors.Add(ex)
                Abort()
            End Try
        End Sub
    End Class

    ''' <summary>An .ini file: [SECTION] headers and KEY=value lines.</summary>
    Public Class ScriptSettings
        Private ReadOnly _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Shared Function Load(filename As String) As ScriptSettings
            Dim settings As New ScriptSettings()
            Dim section As String = ""
            If File.Exists(filename) Then
                For Each raw As String In File.ReadAllLines(filename)
                    Dim line As String = raw.Trim()
                    Dim equals As Integer = line.IndexOf("="c)
                    If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                        section = line.Substring(1, line.Length - 2).Trim()
                    ElseIf equals > 0 AndAlso Not line.StartsWith(";") Then
                        settings.SetValue(section, line.Substring(0, equals).Trim(), line.Substring(equals + 1).Trim())
                    End If
                Next
            End If
            Return settings
        End Function

        ''' <summary>The value, or an empty string when the key is missing.</summary>
        Public Function GetValue(section As String, name As String) As String
            Dim value As String = Nothing
            If _values.TryGetValue(section & "]" & name, value) Then Return value
            Return ""
        End Function

        Public Sub SetValue(section As String, name As String, value As String)
            _values(section & "]" & name) = value
        End Sub
    End Class
End Namespace
