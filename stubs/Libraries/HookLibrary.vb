' Stand-in for HookLibrary, the engine's keyboard hook library, which can't be had here: only the
' type that IModuleAPI.YSHotkeyAction names.
Namespace HookLibrary
    Public Class KeyStroke
    End Class
End Namespace
