Imports cyrevan.script.common

''' <summary>
''' Like the other resolvers, this class is exported through MEF as an IElementResolver so it can be
''' discovered.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotSelectResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotSelect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is Empty because the call runs for its effect. Execute still
            ' hands back the pivot table.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivotselect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotselect"
        End Get
    End Property

    ''' <summary>
    ''' A single action with three parameters is built here, which gives the step its named argument
    ''' list. All three parameters take the same False third constructor argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The order parameters are added in must match param1, param2 and param3 in Execute:
        ' Name, then Mode, then UseStandardName.
        Dim act As New action_pivottable_pivotselect(Nothing)
        Dim param As ElementResolverParameter
        ' Name is typed as a string, while Mode uses the selection-mode type rather than a plain
        ' string.
        param = New ElementResolverParameter("Name", StringType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Mode", ExcelXlPTSelectionModeType.Id, False)
        act.Add(param)
        ' UseStandardName is typed as a general object rather than a boolean, so its parsed value
        ' is passed to PivotSelect as it is.
        param = New ElementResolverParameter("UseStandardName", ObjectType.Id, False)
        act.Add(param)
        _actions.Add(act)
    End Sub

    Public Class action_pivottable_pivotselect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result type is Empty, matching ResultTypeIds, even though Execute
            ' stores the pivot table as the result.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A step is taken only when the previous result is a pivot table, which is the object
            ' PivotSelect is called on.
            Return accessor.prev.result.TypeId = ExcelPivotTableType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tested from one argument upward, and only the first true test runs.
            ' Arguments not supplied are left out of the PivotSelect call rather than passed
            ' as empty values.
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' Each argument goes through ParseAccessorParam before use and is passed on in the
                ' order Name, Mode, UseStandardName.
                Dim Name = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PivotSelect(Name)
                ' The previous result is passed through unchanged, so a following step can keep
                ' working on the same pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Name = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Mode = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.PivotSelect(Name, Mode)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Name = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Mode = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim UseStandardName = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.PivotSelect(Name, Mode, UseStandardName)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If no branch matches, PivotSelect is not called and resolved is not set here, so
            ' whatever result the accessor already held is returned.
            Return accessor.result
        End Function
    End Class

End Class
