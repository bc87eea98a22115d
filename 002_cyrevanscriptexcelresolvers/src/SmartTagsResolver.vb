' Exposes a read-only SmartTags member to the script engine for two subject kinds, an Excel range
' and a worksheet, each handled by its own nested action. InitializeMetadata registers both
' actions in _actions. For a given step, CanHandle matches an action against the TypeId of the
' previous step's result. Execute then reads SmartTags from the wrapped object and returns it as
' an ExcelSmartTagsType result. The Export attribute lets a MEF container find the class as an
' IElementResolver. Neither action checks isSettingValue, so assigning to SmartTags is not handled
' here.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SmartTagsResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        ' Both actions use ResolverActionAttributes.None and are added in the same order as the
        ' ids listed in SubjectTypeIds.
        Dim action0 = New action_range_smarttags(ResolverActionAttributes.None)
        Me._actions.Add(action0)
        Dim action1 = New action_worksheet_smarttags(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SmartTags"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject ids are joined by a comma with no spaces, one per registered action, range
            ' first and then worksheet.
            Return ExcelRangeType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelSmartTagsType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.smarttags"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "smarttags"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_range_smarttags
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelSmartTagsType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the immediately preceding result decides; a range-typed predecessor is accepted
            ' and any other type id returns False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the object held by the previous step; Execute relies on CanHandle having
            ' already matched it as a range by type id.
            Dim o = accessor.prev.result.Obj
            Dim value = o.SmartTags
            ' Setting resolved marks this step done; the result is both stored on the accessor and
            ' returned.
            accessor.result = ExcelSmartTagsType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

    'Start Sub Resolver
    Public Class action_worksheet_smarttags
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelSmartTagsType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Mirrors the range action but accepts only a worksheet-typed predecessor.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' This is the same read as in the range action; only the accepted subject type
            ' differs.
            Dim value = o.SmartTags
            accessor.result = ExcelSmartTagsType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
