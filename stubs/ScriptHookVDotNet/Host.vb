' Stand-in for the game host (ScriptHookVDotNet v2): not the real library. What the game would
' show is recorded here, and the input the player gives is set here, by the host or a test.
Namespace GTA
    Public NotInheritable Class Host
        ''' <summary>Drawn in the current frame.</summary>
        Public Shared ReadOnly Rectangles As New List(Of UIRectangle)
        Public Shared ReadOnly Texts As New List(Of UIText)
        Public Shared ReadOnly Textures As New List(Of String)
        Public Shared ReadOnly HelpTexts As New List(Of String)
        ''' <summary>The blips on the map now.</summary>
        Public Shared ReadOnly Blips As New List(Of Blip)
        ''' <summary>Input of the current frame: controls just pressed or released and their
        ''' values (0 to 1), keys held.</summary>
        Public Shared ReadOnly ControlsJustPressed As New HashSet(Of Control)
        Public Shared ReadOnly ControlsJustReleased As New HashSet(Of Control)
        Public Shared ReadOnly ControlValues As New Dictionary(Of Control, Single)
        Public Shared ReadOnly KeysHeld As New HashSet(Of Keys)
        ''' <summary>Exceptions that aborted a script.</summary>
        Public Shared ReadOnly Errors As New List(Of Exception)
        Friend Shared HelpTextPending As String

        ''' <summary>A new world: a player on foot with no money, at midday.</summary>
        Public Shared Sub Reset()
            Game.ThePlayer = New Player()
            Game.LastFrameTime = 1.0F / 60
            World.CurrentDayTime = New TimeSpan(12, 0, 0)
            Blips.Clear()
            ControlsJustPressed.Clear()
            ControlsJustReleased.Clear()
            ControlValues.Clear()
            KeysHeld.Clear()
            Errors.Clear()
            BeginFrame()
        End Sub

        Friend Shared Sub BeginFrame()
            Rectangles.Clear()
            Texts.Clear()
            Textures.Clear()
            HelpTexts.Clear()
        End Sub

        Friend Shared Sub EndFrame()
            ControlsJustPressed.Clear()
            ControlsJustReleased.Clear()
        End Sub
    End Class
End Namespace
