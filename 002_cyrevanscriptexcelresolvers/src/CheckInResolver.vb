' Lets scripts call CheckIn on an Excel workbook with up to three optional arguments.
' InitializeMetadata declares SaveChanges, Comments and MakePublic in that order. Execute parses
' the accessor's param1 to param3 with ScriptUtils.ParseAccessorParam and passes them to CheckIn
' in the same positions. CanHandle restricts the action to chains whose previous element produced
' a workbook, and a handled call leaves the workbook itself as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckInResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    ''' <summary>
    ''' Reordering these parameters would change which script argument reaches which CheckIn
    ''' argument, because Execute binds them purely by position.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_workbook_checkin(0)
        o.Add(New ElementResolverParameter("SaveChanges", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("Comments", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("MakePublic", ObjectType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckIn"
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

    ''' <summary>
    ''' The shared identifier serves as the resolver's key, and the instance TypeId returns it so
    ''' both views agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.checkin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckInResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkin"
        End Get
    End Property

    Public Class action_workbook_checkin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Only the previous result's type id is examined here. The argument count is not checked,
        ''' so an unsupported count still reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.Result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branch is chosen by exact argument count. For example, a call with two arguments
            ' parses param1 and param2 and calls CheckIn(param0, param1), passing no MakePublic.
            ' Four or more arguments match no branch, so CheckIn is not called and accessor.Result
            ' is returned as it already stood.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.Result.Obj
                subject.CheckIn()
                ' Returning the previous result keeps the workbook in play even though
                ' ResultTypeIds declares an empty result.
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.CheckIn(param0)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.CheckIn(param0, param1)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.CheckIn(param0, param1, param2)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
