' Stand-in for the script engine, which is not in this repository: it composes the plug-ins'
' resolvers, result types and languages with MEF and evaluates one script line at a time, as
' README.md describes (its "Stand-ins" section).
Imports System.Collections.Generic
Imports System.ComponentModel.Composition.Hosting
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text.RegularExpressions

Namespace cyrevan.script.common

    ''' <summary>A script line that cannot be evaluated.</summary>
    Public Class ScriptException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>One session of the engine: the composed plug-ins and the session's variables.</summary>
    Public Class ScriptEngine
        Private ReadOnly _variables As New Dictionary(Of String, Result)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _scope As New Scope()

        Public Sub New(ParamArray assemblyPaths As String())
            Dim catalog As New AggregateCatalog()
            For Each path In assemblyPaths
                catalog.Catalogs.Add(New AssemblyCatalog(path))
            Next
            Dim container As New CompositionContainer(catalog)
            Resolvers = container.GetExportedValues(Of IElementResolver)().ToList()
            ResultTypes = container.GetExportedValues(Of IResultType)().ToList()
            Languages = container.GetExportedValues(Of IDSL)().ToList()
        End Sub

        Public ReadOnly Property Resolvers As IList(Of IElementResolver)
        Public ReadOnly Property ResultTypes As IList(Of IResultType)
        Public ReadOnly Property Languages As IList(Of IDSL)

        ''' <summary>
        ''' Evaluates one line: a chain, `name = Chain` (stores the result in a variable) or
        ''' `Chain = value` (sets the last element).
        ''' </summary>
        Public Function Run(line As String) As Result
            Dim parts = Split(line, "="c)
            If parts.Count = 1 Then Return Evaluate(parts(0), Nothing)
            Dim left = parts(0).Trim()
            Dim right = parts(1).Trim()
            If Regex.IsMatch(left, "^[A-Za-z_]\w*$") Then
                Dim result = Evaluate(right, Nothing)
                _variables(left) = result
                Return result
            End If
            Return Evaluate(left, ValueOf(right))
        End Function

        ''' <summary>Resolves a chain element by element; a value makes the last element set it.</summary>
        Private Function Evaluate(chain As String, value As Result) As Result
            Dim elements = Split(chain, "."c)
            Dim prev As New ElementAccessor With {.result = EmptyType.Result(), .resolved = True}
            Dim first = 0
            Dim name = elements(0).Trim()
            If _variables.ContainsKey(name) Then
                prev = New ElementAccessor With {.result = _variables(name), .resolved = True}
                first = 1
            End If
            For i = first To elements.Count - 1
                Dim accessor As New ElementAccessor With {.prev = prev, .IsFirst = (i = 0)}
                Dim element = elements(i).Trim()
                Dim open = element.IndexOf("("c)
                If open >= 0 Then
                    Dim args = element.Substring(open + 1, element.LastIndexOf(")"c) - open - 1)
                    element = element.Substring(0, open).Trim()
                    If args.Trim() <> "" Then
                        For Each arg In Split(args, ","c)
                            accessor.ParamCount += 1
                            GetType(ElementAccessor).GetField("param" & accessor.ParamCount).SetValue(accessor, Argument(arg.Trim()))
                        Next
                    End If
                End If
                If i = elements.Count - 1 AndAlso value IsNot Nothing Then
                    accessor.isSettingValue = True
                    accessor.value = value
                End If
                Resolve(element, accessor)
                prev = accessor
            Next
            Return prev.result
        End Function

        ''' <summary>
        ''' Runs the actions of the resolvers named so whose subject types hold the previous result's
        ''' type; the first that resolves gives the result, which is then retyped if it is a plain object.
        ''' </summary>
        Private Sub Resolve(name As String, accessor As ElementAccessor)
            Dim subject = If(accessor.prev.result Is Nothing, Nothing, accessor.prev.result.TypeId)
            Dim context As New ElementContext()
            For Each resolver In Resolvers
                If Not String.Equals(resolver.Name, name, StringComparison.OrdinalIgnoreCase) Then Continue For
                If Not resolver.SubjectTypeIds.Split(","c).Contains(subject) Then Continue For
                For Each action In resolver.Actions
                    Try
                        If action.CanHandle(resolver, _scope, context, accessor) Then action.Execute(resolver, _scope, context, accessor)
                    Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                        ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                    If accessor.resolved Then
                        Dim result = accessor.result
                        If result IsNot Nothing AndAlso result.TypeId = ObjectType.Id AndAlso result.Obj IsNot Nothing Then
                            Dim type = ResultTypes.FirstOrDefault(Function(t) t.IsTypeFor(result.Obj))
                            If type IsNot Nothing Then result.TypeId = type.TypeId
                        End If
                        Return
                    End If
                Next
            Next
            Throw New ScriptException("cannot resolve " & name & " on " & subject)
        End Sub

        ''' <summary>An argument as the actions receive it: a variable's result, else the text as written.</summary>
        Private Function Argument(text As String) As Object
            Dim name = Split(text, "."c)(0).Trim()
            If _variables.ContainsKey(name) Then Return Evaluate(text, Nothing)
            Return text
        End Function

        ''' <summary>The value on the right of `Chain = value`, with StrVal as written.</summary>
        Private Function ValueOf(text As String) As Result
            Dim arg = Argument(text)
            If TypeOf arg Is Result Then Return DirectCast(arg, Result)
            Dim obj = ScriptUtils.ParseAccessorParam(arg)
            Dim typeId = StringType.Id
            If TypeOf obj Is Integer Then typeId = IntegerType.Id
            If TypeOf obj Is Double Then typeId = DoubleType.Id
            If TypeOf obj Is Boolean Then typeId = BooleanType.Id
            Return New Result(typeId, obj) With {.StrVal = text}
        End Function

        ''' <summary>Splits at a separator that stands outside quotes and parentheses.</summary>
        Private Shared Function Split(text As String, separator As Char) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth = 0, quoted = False, start = 0
            For i = 0 To text.Length - 1
                Dim c = text(i)
                If c = """"c Then
                    quoted = Not quoted
                ElseIf Not quoted AndAlso c = "("c Then
                    depth += 1
                ElseIf Not quoted AndAlso c = ")"c Then
                    depth -= 1
                ElseIf Not quoted AndAlso depth = 0 AndAlso c = separator Then
                    parts.Add(text.Substring(start, i - start))
                    start = i + 1
                    If separator = "="c Then Exit For ' the value keeps any later "="
                End If
            Next
            parts.Add(text.Substring(start))
            Return parts
        End Function
    End Class

End Namespace
