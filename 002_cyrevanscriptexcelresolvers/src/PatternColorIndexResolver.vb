' Reads or writes the PatternColorIndex of an Excel Interior object from a script. One action is
' registered, and its CanHandle accepts only a previous result with the interior type id. Execute
' branches on isSettingValue. A write assigns the processed value and keeps the interior as the
' result; a read wraps the current value as a generic object result.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class PatternColorIndexResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PatternColorIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelInteriorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The read value is wrapped with ObjectType.Result, which matches the ObjectType id
            ' reported here and given to the action's constructor.
            Return ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.patterncolorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "patterncolorindex"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_interior_patterncolorindex(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Class action_interior_patterncolorindex
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken through AnyVal and ScriptUtils.UndoubleQuotes before
                ' assignment; no range check on the index happens in this method.
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj
                obj.PatternColorIndex = setting

                ' Returning the interior rather than the new index lets a chain continue on the
                ' same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.PatternColorIndex
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
