' Exposes SetEditingType on Excel ShapeNodes objects, taking a node index and an editing type and
' returning nothing. InitializeMetadata registers one action with an Integer Index parameter
' followed by an office editing-type parameter. Execute reads them back from param1 and param2 in
' that order, so the two places are kept in step. CanHandle accepts only ShapeNodes subjects, and
' the call is made on the live object by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office
<Export(GetType(IElementResolver))> _
Public Class SetEditingTypeResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_shapenodes_seteditingtype As action_shapenodes_seteditingtype = New action_shapenodes_seteditingtype(Nothing)
        Dim parameter_Index As ElementResolverParameter = New ElementResolverParameter("Index", IntegerType.Id, False)
        ' The Add order mirrors Execute, which reads Index from accessor.param1 and EditingType
        ' from accessor.param2.
        action_shapenodes_seteditingtype.Add(parameter_Index)
        ' Typed by OfficeMsoEditingTypeType from cyrevan.script.office, which is why that
        ' namespace is imported.
        Dim parameter_EditingType As ElementResolverParameter = New ElementResolverParameter("EditingType", OfficeMsoEditingTypeType.Id, False)
        action_shapenodes_seteditingtype.Add(parameter_EditingType)
        _actions.Add(action_shapenodes_seteditingtype)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetEditingType"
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

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.seteditingtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return SetEditingTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "seteditingtype"
        End Get
    End Property

    Class action_shapenodes_seteditingtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches on the type id of the previous result; a ShapeNodes object is the only
            ' subject accepted.
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)
            Dim Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Arguments go to the late-bound call in (Index, EditingType) order, with no range
            ' check here, and the return value is ignored.
            obj.SetEditingType(Index, EditingType)

            ' An empty result, matching ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
