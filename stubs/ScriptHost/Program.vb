' The stand-in script host (the engine's own host is not in this repository): it composes the two
' plug-ins found beside it through the engine stand-in, then runs script lines, one result a line.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports cyrevan.script.common

Module Program

    Sub Main(args As String())
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Dim engine As New ScriptEngine(Path.Combine(folder, "cyrevanscriptofficeresolvers.dll"),
                                       Path.Combine(folder, "cyrevanscriptexcelresolvers.dll"))
        Console.WriteLine("Loaded {0} resolvers, {1} result types, {2} languages: {3}",
                          engine.Resolvers.Count, engine.ResultTypes.Count, engine.Languages.Count,
                          String.Join(", ", engine.Languages.Select(Function(l) l.Name)))
        Dim lines As IEnumerable(Of String) = args
        If args.Length = 0 Then lines = ReadLines(Console.In)
        For Each line In lines
            If line.Trim() = "" Then Continue For
            Try
                Dim result = engine.Run(line)
                Dim value = If(result.Obj Is Nothing, "null", Convert.ToString(result.Obj, CultureInfo.InvariantCulture))
                Console.WriteLine(result.TypeId & " " & value)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>The lines of standard input, until its end.</summary>
    Private Iterator Function ReadLines(reader As TextReader) As IEnumerable(Of String)
        Dim line = reader.ReadLine()
        While line IsNot Nothing
            Yield line
            line = reader.ReadLine()
        End While
    End Function

End Module
