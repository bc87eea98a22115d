' Resolves Pattern on three Excel subjects (fill format, interior and line format), with one
' action each. Each action's CanHandle compares the previous result's type id with its own subject
' type. The fill-format action only reads, while the interior and line-format actions also write
' when the accessor is setting a value, returning the subject object afterwards. Reads from fill
' and line formats are wrapped as MsoPatternType results and the interior read as a generic
' object, which is why ResultTypeIds lists both.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PatternResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Pattern"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three subject ids are joined with commas, and each needs a matching action
            ' registered in InitializeMetadata.
            Return ExcelFillFormatType.Id & "," & ExcelInteriorType.Id & "," & ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' For example, a line-format previous result is handled by action_lineformat_pattern
            ' and yields an MsoPatternType result, while an interior one yields an ObjectType
            ' result.
            Return OfficeMsoPatternTypeType.Id & "," & ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.pattern"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pattern"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim fillformatAction = New action_fillformat_pattern(ResolverActionAttributes.None)
        _actions.Add(fillformatAction)

        Dim interiorAction = New action_interior_pattern(ResolverActionAttributes.None)
        _actions.Add(interiorAction)

        Dim lineformatAction = New action_lineformat_pattern(ResolverActionAttributes.None)
        _actions.Add(lineformatAction)
    End Sub

    Public Class action_fillformat_pattern
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoPatternTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no isSettingValue check, so this action always reads Pattern from the fill
            ' format.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.Pattern
            accessor.result = OfficeMsoPatternTypeType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_interior_pattern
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
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj
                ' The value returned by UndoubleQuotes is assigned to the interior's Pattern
                ' without any check in this method.
                obj.Pattern = setting

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Pattern
                ' Interior reads use ObjectType, unlike the other two actions, matching the
                ' ObjectType id given to this action's constructor.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_lineformat_pattern
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoPatternTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same write path as the interior action, but the read branch below wraps the value as
            ' MsoPatternType.
            If accessor.isSettingValue Then
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj
                obj.Pattern = setting

                ' After writing, the line-format object remains the result, so further chained
                ' access applies to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Pattern
                accessor.result = OfficeMsoPatternTypeType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
