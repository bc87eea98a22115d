' Lets scripts call BringToFront on Excel chart objects, single OLE objects and OLE object
' collections. MEF exports the resolver, and InitializeMetadata registers three nested actions,
' one per subject type. CanHandle picks the action whose subject id equals the previous element's
' type id. Execute then invokes the method by late binding and wraps its return value as a generic
' object result. No action has a write branch, so every access runs the method.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF discovers this class through the exported IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BringToFrontResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers one action per subject type; the order here mirrors the comma-joined list in
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_chartobject_bringtofront As New action_chartobject_bringtofront(Nothing)
        _actions.Add(_action_chartobject_bringtofront)

        Dim _action_oleobject_bringtofront As New action_oleobject_bringtofront(Nothing)
        _actions.Add(_action_oleobject_bringtofront)

        Dim _action_oleobjects_bringtofront As New action_oleobjects_bringtofront(Nothing)
        _actions.Add(_action_oleobjects_bringtofront)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BringToFront"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists three subject ids separated by commas; adding a subject type means extending
            ' both this string and the actions registered above.
            Return ExcelChartObjectType.Id() + "," + ExcelOLEObjectType.Id() + "," + ExcelOLEObjectsType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a generic object because the value returned by
            ' BringToFront is wrapped as it comes, with no conversion.
            Return ObjectType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bringtofront"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bringtofront"
        End Get
    End Property


    ''' <summary>
    ''' Handles BringToFront when the previous element is a chart object.
    ''' </summary>
    Public Class action_chartobject_bringtofront
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id(), ObjectType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only an exact type id match with the chart object id.
            If (accessor.prev.result.TypeId() = ExcelChartObjectType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            ' The call is late bound on Object, so it is resolved against the COM object at run
            ' time.
            Dim v2 As Object = v1.BringToFront()
            ' Whatever the call returns is wrapped as an object result and becomes the next
            ' element in the chain.
            accessor.result = ObjectType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same invocation as the chart object action, chosen when the previous element is a single OLE
    ''' object.
    ''' </summary>
    Public Class action_oleobject_bringtofront
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id(), ObjectType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelOLEObjectType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            Dim v2 As Object = v1.BringToFront()
            accessor.result = ObjectType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same invocation, chosen when the previous element is an OLE object collection rather than a
    ''' single member.
    ''' </summary>
    Public Class action_oleobjects_bringtofront
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id(), ObjectType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The collection id is distinct from the single-object id, so the two OLE actions
            ' never both claim the same element.
            If (accessor.prev.result.TypeId() = ExcelOLEObjectsType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            Dim v2 As Object = v1.BringToFront()
            accessor.result = ObjectType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
