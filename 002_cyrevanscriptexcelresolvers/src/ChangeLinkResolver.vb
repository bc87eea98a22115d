' Adds a script step that calls ChangeLink on an Excel workbook produced by the previous step,
' with two or three script arguments. The MEF Export attribute publishes the class as an
' IElementResolver. InitializeMetadata registers a single workbook action along with its Name,
' NewName and Type parameters. At run time, CanHandle admits the step only when the previous
' result carries the workbook type id. Execute then parses the arguments and forwards them to the
' workbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ChangeLinkResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are added in the same order that Execute passes its positional arguments to
    ''' ChangeLink: Name, NewName, then Type. Type is forwarded only when the call has three
    ''' parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_workbook_changelink(0)
        a.Add(New ElementResolverParameter("Name", StringType.Id, False))
        a.Add(New ElementResolverParameter("NewName", StringType.Id, False))
        a.Add(New ElementResolverParameter("Type", ExcelXlLinkTypeType.Id, False))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangeLink"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changelink"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changelink"
        End Get
    End Property

    Public Class action_workbook_changelink
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' The decision rests only on the previous result's type id; the resolver, scope and
        ''' context are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The two-parameter case is tested before the three-parameter case. With any other
            ' count, nothing is called, resolved is left as it was, and the accessor's existing
            ' result is returned.
            If accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.ChangeLink(p1, p2)
                ' The previous step's workbook result is reused as this step's result rather than
                ' an empty result, so the workbook stays the current value after the call.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.ChangeLink(p1, p2, p3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
