' Gets or sets the AdjustColumnWidth flag on Excel query tables and XML maps reached through a
' script chain. InitializeMetadata registers two actions, one per subject type. CanHandle picks
' the action whose subject type id matches the previous step's result, and Execute branches on
' whether the accessor is assigning a value. A read wraps the property as a BooleanType result. A
' write stores the value and hands the previous step's result on unchanged, so the chain keeps
' pointing at the subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AdjustColumnWidthResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action is created with Nothing attributes and appended to the base class's _actions
    ''' list, query table first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction

        _reso = New action_querytable_adjustcolumnwidth(Nothing)
        _actions.Add(_reso)
        _reso = New action_xmlmap_adjustcolumnwidth(Nothing)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AdjustColumnWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id & "," & ExcelXmlMapType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reads produce BooleanType; writes instead return the subject's own result, so this id
    ''' describes only the read path.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adjustcolumnwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adjustcolumnwidth"
        End Get
    End Property

    ''' <summary>
    ''' Query-table action. The constructor gives the base the action name, the query table subject
    ''' type id and the boolean result type id.
    ''' </summary>
    Public Class action_querytable_adjustcolumnwidth
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment such as querytable.AdjustColumnWidth = true
            ' from a plain read of the same member.
            If accessor.isSettingValue Then
                ' The boolean form of the assigned value is passed through
                ' ScriptUtils.UndoubleQuotes before it is stored on the subject.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.AdjustColumnWidth = val
                ' Returning the previous result instead of the assigned value keeps the query
                ' table as the chain's current value after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.AdjustColumnWidth
                ' A read wraps the raw property value as a BooleanType result for the next step.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Mirrors the query-table action for XML maps. Only the subject type id in the constructor and
    ''' in CanHandle differs; the get and set logic is identical.
    ''' </summary>
    Public Class action_xmlmap_adjustcolumnwidth
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.AdjustColumnWidth = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.AdjustColumnWidth
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
