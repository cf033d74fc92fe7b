' Not a stand-in itself: the RIFF/WAVE header reader and writer shared by the stand-ins
' (DirectX Audio reads a file's length; the VaxSIP control writes the recordings it is asked to save).
Namespace Stubs

    ''' <summary>Reads and writes the RIFF/WAVE header of PCM files (shared by the stand-ins).</summary>
    Friend NotInheritable Class WaveFileInfo

        Private Sub New()
        End Sub

        Private Shared Function ReadTag(ByVal br As IO.BinaryReader) As String
            Return Text.Encoding.ASCII.GetString(br.ReadBytes(4))
        End Function

        ''' <summary>Seconds of sound in a .wav file: size of its "data" chunk over its byte rate.</summary>
        Public Shared Function ReadDurationSeconds(ByVal fileName As String) As Double
            Using br As New IO.BinaryReader(IO.File.OpenRead(fileName))
                If ReadTag(br) <> "RIFF" Then Throw New IO.InvalidDataException("Not a RIFF file: " & fileName)
                br.ReadInt32()
                If ReadTag(br) <> "WAVE" Then Throw New IO.InvalidDataException("Not a WAVE file: " & fileName)
                Dim lngByteRate As Long = 0
                Do While br.BaseStream.Position + 8 <= br.BaseStream.Length
                    Dim strChunk As String = ReadTag(br)
                    Dim lngSize As Long = br.ReadUInt32()
                    If strChunk = "fmt " Then
                        br.ReadInt16()  ' format
                        br.ReadInt16()  ' channels
                        br.ReadInt32()  ' sample rate
                        lngByteRate = br.ReadInt32()
                        br.BaseStream.Seek(lngSize - 12, IO.SeekOrigin.Current)
                    ElseIf strChunk = "data" Then
                        If lngByteRate <= 0 Then Throw New IO.InvalidDataException("No format chunk: " & fileName)
                        Return Math.Min(lngSize, br.BaseStream.Length - br.BaseStream.Position) / lngByteRate
                    Else
                        br.BaseStream.Seek(lngSize + (lngSize Mod 2), IO.SeekOrigin.Current)
                    End If
                Loop
            End Using
            Throw New IO.InvalidDataException("No data chunk: " & fileName)
        End Function

        ''' <summary>Writes a silent 8 kHz, 16-bit, mono PCM .wav file of the given length.</summary>
        Public Shared Sub WriteSilence(ByVal fileName As String, ByVal seconds As Double)
            Const SampleRate As Integer = 8000
            Dim intDataBytes As Integer = CInt(Math.Max(0, seconds) * SampleRate) * 2
            Using bw As New IO.BinaryWriter(IO.File.Create(fileName))
                bw.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
                bw.Write(36 + intDataBytes)
                bw.Write(Text.Encoding.ASCII.GetBytes("WAVE"))
                bw.Write(Text.Encoding.ASCII.GetBytes("fmt "))
                bw.Write(16)
                bw.Write(CShort(1))             ' PCM
                bw.Write(CShort(1))             ' mono
                bw.Write(SampleRate)
                bw.Write(SampleRate * 2)        ' byte rate
                bw.Write(CShort(2))             ' block align
                bw.Write(CShort(16))            ' bits per sample
                bw.Write(Text.Encoding.ASCII.GetBytes("data"))
                bw.Write(intDataBytes)
                bw.Write(New Byte(intDataBytes - 1) {})
            End Using
        End Sub

    End Class

End Namespace
