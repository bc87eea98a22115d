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

    ''' <summary>A session where `app` is a started Excel and `wb` a new workbook in it.</summary>
    Public Function StartExcel() As ScriptEngine
        Dim e = Create()
        e.Run("app = Excel.AppStart")
        e.Run("wb = app.Workbooks.Add")
        Return e
    End Function

End Module
