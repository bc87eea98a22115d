' Applies IncrementRotation to a shape or shape range reached by a script step. The MEF export
' makes the class available as an IElementResolver. InitializeMetadata registers two actions, one
' per subject type, each with one double parameter named Increment. CanHandle selects the action
' whose type matches the previous step's result, and Execute calls IncrementRotation late-bound on
' that object, then marks the step resolved with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IncrementRotationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action receives its own Increment parameter object; the shape action is registered
    ''' ahead of the range action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _a As New action_shape_incrementrotation(Nothing)
        Dim p As New ElementResolverParameter("Increment", DoubleType.Id, False)
        _a.Add(p)
        _actions.Add(_a)

        Dim _ar2 As New action_shaperange_incrementrotation(Nothing)
        Dim p2 As New ElementResolverParameter("Increment", DoubleType.Id, False)
        _ar2.Add(p2)
        _actions.Add(_ar2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IncrementRotation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of the same two subject types the registered actions accept.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.incrementrotation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "incrementrotation"
        End Get
    End Property

    Public Class action_shape_incrementrotation
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matching uses only the previous result's type id: for a shape range this returns False
        ''' while the range action's CanHandle returns True.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parent As Object, increment As Object
            ' The target is taken without rechecking its type, so Execute depends on CanHandle's
            ' earlier match.
            parent = accessor.prev.result.Obj

            increment = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' This is a late-bound call on an Object: IncrementRotation is found by name at run
            ' time and throws if absent. Zero or negative increments are not filtered here.
            parent.IncrementRotation(increment)
            ' Storing an empty result and setting resolved makes the step yield no value instead
            ' of the shape.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_incrementrotation
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Mirrors the shape action for the range type id, so the range receives one
        ''' IncrementRotation call as a whole.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parent As Object, increment As Object
            parent = accessor.prev.result.Obj

            increment = ScriptUtils.ParseAccessorParam(accessor.param1)

            parent.IncrementRotation(increment)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
