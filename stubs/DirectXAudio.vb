' Stand-in for Managed DirectX's Microsoft.DirectX.AudioVideoPlayback.Audio (plays .wav files).
' The real library is Windows-only and not served by a package registry here.
' Only the members the two programs call: New(path), Play, Pause, Stop, CurrentPosition,
' Duration (read from the .wav header), Playing, Paused, Stopped. Nothing is sent to a sound
' card: the position follows the clock while the file "plays".
Namespace Microsoft.DirectX.AudioVideoPlayback

    Public Class Audio

        Private m_dblDuration As Double
        Private m_dblPosition As Double
        Private m_dteStarted As DateTime
        Private m_bPlaying As Boolean
        Private m_bPaused As Boolean

        ''' <summary>Opens the .wav file and reads its length from the header; throws if it cannot.</summary>
        Public Sub New(ByVal fileName As String)
            m_dblDuration = Global.Stubs.WaveFileInfo.ReadDurationSeconds(fileName)
        End Sub

        ''' <summary>Length of the file in seconds.</summary>
        Public ReadOnly Property Duration As Double
            Get
                Return m_dblDuration
            End Get
        End Property

        ''' <summary>Position in seconds; it stops at Duration when the end is reached.</summary>
        Public Property CurrentPosition As Double
            Get
                If m_bPlaying Then
                    Return Math.Min(m_dblDuration, m_dblPosition + (DateTime.Now - m_dteStarted).TotalSeconds)
                End If
                Return m_dblPosition
            End Get
            Set(ByVal value As Double)
                m_dblPosition = Math.Max(0, Math.Min(m_dblDuration, value))
                m_dteStarted = DateTime.Now
            End Set
        End Property

        Public ReadOnly Property Playing As Boolean
            Get
                Return m_bPlaying
            End Get
        End Property

        Public ReadOnly Property Paused As Boolean
            Get
                Return m_bPaused
            End Get
        End Property

        Public ReadOnly Property Stopped As Boolean
            Get
                Return Not m_bPlaying AndAlso Not m_bPaused
            End Get
        End Property

        Public Sub Play()
            If m_bPlaying Then Exit Sub
            m_dteStarted = DateTime.Now
            m_bPlaying = True
            m_bPaused = False
        End Sub

        Public Sub Pause()
            If Not m_bPlaying Then Exit Sub
            m_dblPosition = CurrentPosition
            m_bPlaying = False
            m_bPaused = True
        End Sub

        Public Sub [Stop]()
            m_bPlaying = False
            m_bPaused = False
            m_dblPosition = 0
        End Sub

    End Class

End Namespace
