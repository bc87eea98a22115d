Imports System.IO
Imports cyrevan.script.common

''' <summary>
''' Joins the two plug-ins through the stand-in engine, as the script host does.
''' </summary>
Public Module TestEngine

    Public Function Create() As ScriptEngine
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Return New ScriptEngine(Path.Combine(folder, "cyrevanscriptofficeresolvers.dll"),
                                Path.Combine(folder, "cyrevanscriptexcelresolvers.dll"))
    End Function

End Module
