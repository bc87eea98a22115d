' Binds a script call on an Excel workbook to the workbook's CheckInWithVersion method, with up to
' four optional arguments. InitializeMetadata lists SaveChanges, Comments, MakePublic and
' VersionType. Execute parses param1 through param4 with ScriptUtils.ParseAccessorParam and
' forwards them to the same positions. CanHandle selects the action only when the previous element
' yielded a workbook, and a handled call resolves to that workbook so a chain can continue on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckInWithVersionResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    ''' <summary>
    ''' Order matters here: Execute binds by position, so VersionType is reachable only when all
    ''' three earlier arguments are also supplied.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_workbook_checkinwithversion(0)
        o.Add(New ElementResolverParameter("SaveChanges", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("Comments", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("MakePublic", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("VersionType", ObjectType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckInWithVersion"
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
            Return "excel.checkinwithversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckInWithVersionResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkinwithversion"
        End Get
    End Property

    Public Class action_workbook_checkinwithversion
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the label workbook and the subject and result type ids
            ' for this action. The 0 passed in from InitializeMetadata becomes its attributes.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.Result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' One branch runs for each argument count from zero to four. For example, three
            ' arguments call CheckInWithVersion(param0, param1, param2) and pass no VersionType.
            ' Five or more arguments match nothing, so the method is not called and Resolved is
            ' not set here.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.Result.Obj
                subject.CheckInWithVersion()
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.CheckInWithVersion(param0)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.CheckInWithVersion(param0, param1)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.CheckInWithVersion(param0, param1, param2)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has4Params Then
                ' The local names param0 to param3 count from zero, while the accessor's slots
                ' start at param1. So accessor.param4 feeds the fourth argument, VersionType.
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                subject.CheckInWithVersion(param0, param1, param2, param3)
                ' The workbook is returned as the result even though ResultTypeIds is EmptyType,
                ' so later elements still have a subject.
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
