' Stand-in for Managed DirectX's Microsoft.DirectX.AudioVideoPlayback.Audio (plays .wav files).
' The real library is Windows-only and not served by a package registry here.
Namespace Microsoft.DirectX.AudioVideoPlayback
    Public Class Audio
    End Class
End Namespace
