' Reads or writes the PatternColor of an Excel Interior object from a script. The single action's
' CanHandle requires that the previous result carries the interior type id. Execute either assigns
' a new value and returns the interior itself, or reads the current colour and wraps it as a
' generic object result. The pairing of subject and result ids matches PatternColorIndexResolver;
' only the property touched differs.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class PatternColorResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PatternColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelInteriorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType is reported because Execute's read branch wraps the colour with
            ' ObjectType.Result.
            Return ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.patterncolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "patterncolor"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_interior_patterncolor(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Class action_interior_patterncolor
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
                ' AnyVal is passed through ScriptUtils.UndoubleQuotes and assigned as is; nothing
                ' here checks that it is a valid colour before the assignment.
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj
                obj.PatternColor = setting

                ' The interior stays the result after a write, so chained access keeps working on
                ' the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.PatternColor
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
