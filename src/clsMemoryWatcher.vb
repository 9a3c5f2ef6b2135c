' Polls the available-memory reading every 300 ms on the calling thread until _continue is
' cleared. It raises MemoryLow once each time the reading falls to or below the configured limit,
' and can also play a sound and send an email.
Option Strict Off
Option Explicit On
Public Class clsMemoryWatcher


    Private lastMemory, newMemory As Integer

    Friend _continue As Boolean = True

    Public Event MemoryLow(ByVal eventmsg As String)

    Friend Sub DoMonkeyJob()
        Dim loweventoccured As Boolean = False

        ' Edge-triggered: loweventoccured rearms only after memory rises above the limit. With a
        ' limit of 500, the readings 600, 480, 450, 520, 490 fire at 480 and 490 only.
        While _continue
            ' Converted to megabytes; with Option Strict Off the Double result is rounded into an
            ' Integer.
            newMemory = aSysUsage._memory / 1024 / 1024


            If newMemory > AppSettings.EvntMemoryLimit And loweventoccured Then
                loweventoccured = False
            End If

            If newMemory <= AppSettings.EvntMemoryLimit And Not loweventoccured Then

                RaiseEvent MemoryLow("LOW MEMORY! Memory available - " & newMemory.ToString("#,#0") & " Mb.")
                loweventoccured = True

                With AppSettings.EvntLowMemory
                    If .SoundEnabled Then
                        If .Sound <> "" Then PlaySound(.Sound, 0, &H20001)
                    End If

                    'запускаем отправку уведомления по электронной почте
                    If .MailEnabled Then
                        Dim eMailMsg As New System.Net.Mail.MailMessage( _
                            .MailFrom, .MailTo, _
                            .MailSubject, _
                            "LOW MEMORY! Memory available - " & newMemory.ToString("#,#0") & " Mb." _
                        )

                        eMailSender.Msg = eMailMsg
                        eMailSender.eMailServer = .MailServer
                        eMailSender.SendAMessage()

                    End If
                End With
            End If

            System.Threading.Thread.Sleep(300)
        End While
    End Sub
End Class
