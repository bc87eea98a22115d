Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object UpdateLink
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpdateLinkResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one workbook action and its two call parameters. The order of the Add
    ''' calls sets their positions: Name becomes param1 and Type becomes param2 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_workbook_updatelink(0)
        Dim param As IElementResolverParameter = New ElementResolverParameter("Name", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Type", ObjectType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UpdateLink"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.updatelink"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "updatelink"
        End Get
    End Property

    Public Class action_workbook_updatelink
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a result typed as a workbook reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelWorkbookType.Id, True, False)
        End Function

        ''' <summary>
        ''' The argument count picks the call form, so scripts may pass zero, one or two
        ''' arguments. With three or more, no branch runs: resolved keeps its previous value and
        ''' the existing result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj

                obj.UpdateLink()

                ' The workbook is passed on as the result, not an empty value, so later steps
                ' still see the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' Each argument is parsed from its script text before the call; param1 is the
                ' Name argument.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                obj.UpdateLink(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is the Type argument and is parsed the same way as param1.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                obj.UpdateLink(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
