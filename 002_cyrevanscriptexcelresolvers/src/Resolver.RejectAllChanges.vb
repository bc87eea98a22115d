' Lets a script call RejectAllChanges on an Excel workbook with up to three arguments, named When,
' Who and Where. InitializeMetadata records these arguments in that order on one action. CanHandle
' accepts only accessors whose previous result is a workbook. Execute forwards as many parsed
' arguments as the accessor supplies, positionally. Every branch discards the method's return and
' hands the previous workbook result on instead of producing a new value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RejectAllChangesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_workbook_rejectallchanges(0)

        ' Parameter order matters: Execute passes param1, param2 and param3 positionally, so When,
        ' Who and Where occupy those slots in that order.
        Dim param1 As New ElementResolverParameter("When", ObjectType.Id, False)
        action1.Add(param1)
        Dim param2 As New ElementResolverParameter("Who", ObjectType.Id, False)
        action1.Add(param2)
        Dim param3 As New ElementResolverParameter("Where", ObjectType.Id, False)
        action1.Add(param3)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RejectAllChanges"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rejectallchanges"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rejectallchanges"
        End Get
    End Property

    Public Class action_workbook_rejectallchanges
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Only the count of supplied arguments picks the branch; for example, a script that
            ' gives two values calls RejectAllChanges(param1, param2) and leaves Where out
            ' entirely.
            If accessor.Has0Params Then

                Dim obj As Object = accessor.prev.result.Obj
                obj.RejectAllChanges()

                ' The result is the previous element's result rather than an empty value, so the
                ' element after this one still receives the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.RejectAllChanges(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.RejectAllChanges(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The three-argument form is the widest this action handles, matching the three
                ' parameters declared in InitializeMetadata.
                obj.RejectAllChanges(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If

            ' If the argument count matches none of the four branches, nothing is called, resolved
            ' keeps its prior value, and the existing accessor.result is returned.
            Return accessor.result
        End Function

    End Class

End Class
