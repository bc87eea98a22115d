' Adds an "Unprotect" script element that accepts four Excel subject types: allow-edit ranges,
' charts, workbooks and worksheets. InitializeMetadata registers one action per subject type, each
' declaring one Password parameter. The action whose CanHandle matches the previous step's type id
' handles the element. All four Execute bodies have the same shape: call Unprotect with no
' argument or with one parsed argument, depending on the parameter count, then return the
' subject's own result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UnprotectResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Unprotect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The four ids are joined with commas into one string, one per action registered
            ' below; a new subject type must be added both here and in InitializeMetadata.
            Return ExcelAllowEditRangeType.Id & "," & ExcelChartType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.unprotect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unprotect"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        Dim o = New action_alloweditrange_unprotect(ResolverActionAttributes.None)
        ' Each action gets its own parameter instance, named Password and typed as ObjectType,
        ' with False as the third constructor argument.
        Dim p0 = New ElementResolverParameter("Password", ObjectType.Id, False)
        ' The parameter is added to the action before the action goes into _actions, so the action
        ' is complete once it is registered.
        o.Add(p0)
        _actions.Add(o)

        ' The chart action repeats the same pattern, with a separate parameter instance.
        Dim ch = New action_chart_unprotect(ResolverActionAttributes.None)
        Dim cp0 = New ElementResolverParameter("Password", ObjectType.Id, False)
        ch.Add(cp0)
        _actions.Add(ch)

        ' The workbook action repeats the pattern.
        Dim w = New action_workbook_unprotect(ResolverActionAttributes.None)
        Dim wp0 = New ElementResolverParameter("Password", ObjectType.Id, False)
        w.Add(wp0)
        _actions.Add(w)

        ' The worksheet action is the fourth and last registration, covering the last id in
        ' SubjectTypeIds.
        Dim ws = New action_worksheet_unprotect(ResolverActionAttributes.None)
        Dim wsp0 = New ElementResolverParameter("Password", ObjectType.Id, False)
        ws.Add(wsp0)
        _actions.Add(ws)

    End Sub

    Public Class action_alloweditrange_unprotect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Each action is selected purely by the previous result's type id, so at most one of
            ' the four matches a given subject.
            If accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches on argument count: zero calls Unprotect without a password and one passes
            ' it. With any other count neither branch runs, resolved is left as it was, and the
            ' method returns whatever accessor.result already held.
            If accessor.Has0Params Then

                Dim co = accessor.prev.result.Obj

                co.Unprotect()

                ' The subject's own result is reused, so the element evaluates to the same
                ' allow-edit range.
                accessor.result = accessor.prev.result

                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim [cobj] = accessor.prev.result.Obj
                ' param1 goes through ScriptUtils.ParseAccessorParam, and the parsed value, not
                ' accessor.param1 itself, is what reaches Unprotect.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)


                [cobj].Unprotect(v1)


                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_chart_unprotect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Claims the element only when the previous result is a chart.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Uses the same zero-or-one-parameter branch as the allow-edit range action, applied
            ' to a chart object.
            If accessor.Has0Params Then

                Dim co = accessor.prev.result.Obj

                co.Unprotect()

                accessor.result = accessor.prev.result

                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim [cobj] = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)


                [cobj].Unprotect(v1)


                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_workbook_unprotect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Claims the element only when the previous result is a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then

                Dim co = accessor.prev.result.Obj

                co.Unprotect()

                accessor.result = accessor.prev.result

                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim [cobj] = accessor.prev.result.Obj
                ' The workbook password is parsed the same way before the call.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)


                [cobj].Unprotect(v1)


                ' The workbook result is passed through unchanged as this step's result.
                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_worksheet_unprotect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Claims the element only when the previous result is a worksheet.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Same branching as the other three actions. A worksheet called with two or more
            ' parameters is left unresolved by this method.
            If accessor.Has0Params Then

                Dim co = accessor.prev.result.Obj

                co.Unprotect()

                accessor.result = accessor.prev.result

                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim [cobj] = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)


                [cobj].Unprotect(v1)


                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class
