Imports System.Media
Public Class BSMusic
    ''' <summary>
    ''' Each player is built from its embedded sound on the first call and reused afterwards.
    ''' </summary>
    Private Shared player_true As SoundPlayer
    Private Shared player_error As SoundPlayer
    Public Shared Function Trueduang() As Boolean
        Try
            If player_true Is Nothing Then
                player_true = New SoundPlayer(My.Resources.Resources.duang_true)
            End If
            ' Play returns at once and plays the sound asynchronously.
            player_true.Play()
            Return True
        Catch ex As Exception
            ' A failure to load or play returns False instead of throwing.
            Return False
        End Try
    End Function
    Public Shared Function Errorduang() As Boolean
        Try
            If player_error Is Nothing Then
                player_error = New SoundPlayer(My.Resources.Resources.duang_error)
            End If
            player_error.Play()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
