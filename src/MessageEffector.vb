' Plays a chosen alert sound and starts a background flash through the shared BackRef object. Both
' are shared helpers that need no instance.
Option Strict On
Option Explicit On
Imports System.Media
Public Class MessageEffector
   ''' <summary>
   ''' Plays the system sound matching the kind, or the file at strLocation for CUSTOM; other kinds
   ''' play nothing, and every exception from playback is caught so a sound failure does not reach
   ''' the caller.
   ''' </summary>
   Public Shared Sub PlaySound(ByRef intKind As SoundKind, ByRef strLocation As String)
      Dim spPlayer As SoundPlayer = Nothing
      Try
          Select Case (intKind)
			Case SoundKind.CONSOLE_BEEP
              Console.Beep()
            Exit Sub
         Case ValroVio.SoundKind.SYSTEM_BEEP
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
         Case ValroVio.SoundKind.SYSTEM_EXCLAMATION
            System.Media.SystemSounds.Exclamation.Play()
            Exit Sub
         Case ValroVio.SoundKind.SYSTEM_ASTERISK
            System.Media.SystemSounds.Asterisk.Play()
            Exit Sub
         Case ValroVio.SoundKind.SYSTEM_QUESTION
            System.Media.SystemSounds.Question.Play()
            Exit Sub
         Case ValroVio.SoundKind.SYSTEM_HAND
            System.Media.SystemSounds.Hand.Play()
            Exit Sub
         Case ValroVio.SoundKind.CUSTOM
            spPlayer = New System.Media.SoundPlayer(strLocation)
            spPlayer.Play()
            Exit Sub
         Case Else
            Exit Sub
      End Select
      Catch expError As Exception
      Finally
         If (Not (spPlayer Is Nothing)) Then
            spPlayer.Dispose()
            spPlayer = Nothing
         End If
      End Try
   End Sub

#Region "Public Shared Sub BackFlash(bytCount, intTime, intColor1, intColor2, bolForce)"
   Public Shared Sub BackFlash(ByRef bytCount As Byte, ByRef intTime As Short, ByRef intColor1 As Integer, ByRef intColor2 As Integer, ByRef bolForce As Boolean)
      '引数チェック
      If ((bytCount < 0) Or (intTime < 0)) Then
         Return
      End If

      ' Does nothing without a back reference, and skips a hidden one unless bolForce is set;
      ' otherwise every argument goes unchanged to BackRef.BackFlash.
      If (AppGlobal.BackRef Is Nothing) Then
         Exit Sub
      End If
      If (bolForce = False) And (AppGlobal.BackRef.Visible = False) Then
         Exit Sub
      End If

      AppGlobal.BackRef.BackFlash(bytCount, intTime, intColor1, intColor2, bolForce)
   End Sub
#End Region
End Class
