' Stand-ins for COM type libraries that Mono cannot load: SAPI's SpVoice (declared by the forms,
' never spoken through) and Internet Controls' ShellWindows (a hidden developer tool creates it
' through a CLSID; no run reaches that line here).
Namespace Global.SpeechLib
    Public Class SpVoice
    End Class
End Namespace

Namespace Global.SHDocVw
    Public Class ShellWindows
    End Class
End Namespace
