' Exposes the AddCallout call on a shapes collection to scripts. The exported resolver registers
' one action with five declared parameters: callout type, left, top, width and height. At run
' time, CanHandle admits the action only when the preceding step produced a shapes collection.
' Execute then takes that object, converts each accessor parameter, invokes AddCallout on it and
' stores the wrapped shape back on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AddCalloutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in call order, and Execute reads param1 through param5 in that same
        ' order, so reordering these lines would misalign the arguments passed to AddCallout.
        Dim action_shapes_addcallout = New action_shapes_addcallout(ResolverActionAttributes.None)

        Dim param1 = New ElementResolverParameter("Type", OfficeMsoCalloutTypeType.Id, False)
        action_shapes_addcallout.Add(param1)

        Dim param2 = New ElementResolverParameter("Left", DoubleType.Id, False)
        action_shapes_addcallout.Add(param2)

        Dim param3 = New ElementResolverParameter("Top", DoubleType.Id, False)
        action_shapes_addcallout.Add(param3)

        Dim param4 = New ElementResolverParameter("Width", DoubleType.Id, False)
        action_shapes_addcallout.Add(param4)

        Dim param5 = New ElementResolverParameter("Height", DoubleType.Id, False)
        action_shapes_addcallout.Add(param5)
        _actions.Add(action_shapes_addcallout)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddCallout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addcallout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addcallout"
        End Get
    End Property

    Public Class action_shapes_addcallout
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given here match the outer resolver's SubjectTypeIds and
            ' ResultTypeIds, so the action's input and output types agree with the resolver's.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim result As Boolean

            ' The gate compares type ids only; the wrapped object itself is not touched until
            ' Execute calls into it.
            result = If(accessor.prev.result.TypeId = ExcelShapesType.Id, True, False)

            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' All five parameter slots are read unconditionally; there is no branch on how many
            ' arguments the script supplied.
            Dim type = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim left = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim top = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim width = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim height = ScriptUtils.ParseAccessorParam(accessor.param5)

            Dim result = obj.AddCallout(type, left, top, width, height)

            ' The shape returned by AddCallout is wrapped as an Excel shape result, stored on the
            ' accessor, marked resolved and then returned as that same stored value.
            accessor.result = ExcelShapeType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
