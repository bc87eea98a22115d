Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object Update
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpdateResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject type. Each action's CanHandle accepts only its own type
    ''' id, so the three subject ids must stay distinct for exactly one action to claim a given
    ''' result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_linkformat_update(0)
        _actions.Add(action)
        Dim oleAction As New action_oleobject_update(0)
        _actions.Add(oleAction)
        Dim pivotAction As New action_pivottable_update(0)
        _actions.Add(pivotAction)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Update"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This list must name the subject id of every registered action. An action added
            ' in InitializeMetadata needs its id appended here, comma separated.
            Return ExcelLinkFormatType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declared as object because the OLE object action returns the call's value. The
            ' link format and pivot table actions return an empty result instead.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.update"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "update"
        End Get
    End Property

    Public Class action_linkformat_update
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a link format result reaches this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelLinkFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Any return value of Update is discarded here, and the result is empty.
            obj.Update()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_oleobject_update
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only an OLE object result reaches this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelOLEObjectType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Unlike the other two actions, Update's return value is kept here and wrapped as
            ' an object result.
            Dim ret = obj.Update()

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_pivottable_update
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a pivot table result reaches this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelPivotTableType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Any return value of Update is discarded here, and the result is empty.
            obj.Update()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
