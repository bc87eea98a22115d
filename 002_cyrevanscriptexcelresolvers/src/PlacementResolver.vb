' Resolves a Placement element on Excel chart objects, OLE objects, their collections and shapes,
' for both reading and assignment. InitializeMetadata registers five nested actions, one per
' subject type. Each action's CanHandle picks it when the previous element's result carries that
' type id, and Execute then reads or writes Placement on the previous result's object. Four
' actions report the value as a generic object. The shape action reports it as an
' ExcelXlPlacementType result, which is why ResultTypeIds lists two ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PlacementResolver
    Inherits AbstractExcelResolver

    Public Class action_chartobject_placement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares ExcelChartObjectType.Id as the subject and ObjectType.Id as the result, so
            ' a read here yields a generic object rather than the placement enumeration type.
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches on the previous result's type id alone. For example, a preceding result
            ' tagged ExcelShapeType.Id returns False here and falls to the shape action.
            Select Case accessor.prev.result.TypeId
                Case ExcelChartObjectType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment takes AnyVal, not a typed value, strips surrounding double quotes with
            ' UndoubleQuotes, and stores the resulting string into Placement.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Placement = value
                ' The result stays the subject object, so an assignment yields the chart object
                ' itself and any following element resolves against it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.Placement
                ' A read wraps whatever Placement returns in ObjectType.Result; resolved is set on
                ' both branches.
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_chartobjects_placement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same logic as the single chart object action, selected when the previous result is
            ' the chart objects collection type; Placement is read or written on the collection
            ' object itself.
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelChartObjectsType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Placement = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.Placement
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_oleobject_placement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same logic, selected when the previous result is tagged as an OLE object.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelOLEObjectType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Placement = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.Placement
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_oleobjects_placement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same logic, selected for the OLE objects collection type.
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelOLEObjectsType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Placement = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.Placement
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_shape_placement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the other four actions, this one declares ExcelXlPlacementType.Id as its
            ' result type and wraps reads with it.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelXlPlacementType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelShapeType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment is handled exactly as in the other actions: quotes are stripped from
                ' AnyVal and the string is stored, with the shape kept as the result.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Placement = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.Placement
                ' Returning the placement-typed wrapper instead of ObjectType lets later elements
                ' resolve against the placement type rather than a generic object.
                accessor.result = ExcelXlPlacementType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Adds one action per subject type, each with Nothing as its attributes. The five actions
        ' here mirror the five ids in SubjectTypeIds, so keep both in step when adding or removing
        ' a subject.
        Dim chartObjectAction As New action_chartobject_placement(Nothing)
        _actions.Add(chartObjectAction)
        Dim chartObjectsAction As New action_chartobjects_placement(Nothing)
        _actions.Add(chartObjectsAction)
        Dim oleObjectAction As New action_oleobject_placement(Nothing)
        _actions.Add(oleObjectAction)
        Dim oleObjectsAction As New action_oleobjects_placement(Nothing)
        _actions.Add(oleObjectsAction)
        Dim shapeAction As New action_shape_placement(Nothing)
        _actions.Add(shapeAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Placement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Builds a comma-joined list of the five subject ids, in the same order the actions
            ' are registered.
            Return ExcelChartObjectType.Id + "," + ExcelChartObjectsType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelOLEObjectsType.Id + "," + ExcelShapeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Lists two result ids: ObjectType for the chart and OLE actions, and
            ' ExcelXlPlacementType for the shape action.
            Return ObjectType.Id + "," + ExcelXlPlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.placement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PlacementResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "placement"
        End Get
    End Property

End Class
