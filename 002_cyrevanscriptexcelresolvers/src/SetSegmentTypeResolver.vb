' Adds SetSegmentType(Index, SegmentType) to scripts for values whose type id is
' ExcelShapeNodesType.Id. InitializeMetadata registers one action with an integer index parameter
' and a segment type parameter typed by an office enum type id. CanHandle matches on the previous
' result's type id. Execute parses param1 and param2 in that order, forwards them by late binding
' to SetSegmentType on the wrapped object, and resolves the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetSegmentTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shapenodes_setsegmenttype = New action_shapenodes_setsegmenttype(Nothing)
        ' The index is added first and the segment type second, matching param1 and param2 as
        ' Execute reads them.
        Dim param_Index_action_shapenodes_setsegmenttype = New ElementResolverParameter("Index", IntegerType.Id, False)
        action_shapenodes_setsegmenttype.Add(param_Index_action_shapenodes_setsegmenttype)
        ' The segment type is described by a type id from the office script namespace, not by one
        ' of the Excel types.
        Dim param_SegmentType_action_shapenodes_setsegmenttype = New ElementResolverParameter("SegmentType", cyrevan.script.office.OfficeMsoSegmentTypeType.Id, False)
        action_shapenodes_setsegmenttype.Add(param_SegmentType_action_shapenodes_setsegmenttype)
        _actions.Add(action_shapenodes_setsegmenttype)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetSegmentType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeNodesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setsegmenttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setsegmenttype"
        End Get
    End Property

    Public Class action_shapenodes_setsegmenttype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the preceding element's result type id is tested; the resolver, scope and
            ' context are not used.
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' result is typed Object, so SetSegmentType is looked up by name at run time on the
        ''' previous step's object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' Parameters
            Dim Index_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The two parsed values go to the late-bound call without any check against their
            ' declared type ids.
            Dim SegmentType_param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' do it
            result.SetSegmentType(Index_param_1, SegmentType_param_2)


            ' return empty
            accessor.result = EmptyType.Result()
            ' The accessor is marked resolved and given the empty result instead of the
            ' shape-nodes object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
