' Applies IncrementLeft to a shape or shape range reached by a script step. The MEF export lets a
' composition container pick the class up as an IElementResolver. InitializeMetadata registers one
' action per subject type, each with one double parameter named Increment. CanHandle picks the
' action that matches the previous step's result type, and Execute makes a late-bound call on that
' object and ends the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IncrementLeftResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Each action gets its own Increment parameter instance, and the single-shape action is added
    ''' before the range action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _a As New action_shape_incrementleft(Nothing)
        Dim p As New ElementResolverParameter("Increment", DoubleType.Id, False)
        _a.Add(p)
        _actions.Add(_a)

        Dim _ar2 As New action_shaperange_incrementleft(Nothing)
        Dim p2 As New ElementResolverParameter("Increment", DoubleType.Id, False)
        _ar2.Add(p2)
        _actions.Add(_ar2)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IncrementLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Lists the same two subject types that the registered actions accept, joined by a
            ' comma.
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
            Return "excel.incrementleft"
        End Get

    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "incrementleft"
        End Get
    End Property

    Public Class action_shape_incrementleft
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub


        ''' <summary>
        ''' Selection goes by the previous result's type id alone: for a shape range this returns
        ''' False and the range action's CanHandle returns True.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim parent As Object, increment As Object
            ' The previous result is not rechecked here, so Execute depends on CanHandle having
            ' matched it.
            parent = accessor.prev.result.Obj

            increment = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The call is late-bound on an Object, so IncrementLeft is looked up by name at run
            ' time and a missing member throws. No range check is made, so zero or negative
            ' increments pass through.
            parent.IncrementLeft(increment)
            ' Setting result and resolved before returning makes this step yield an empty value
            ' instead of the shape.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Class action_shaperange_incrementleft
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub


        ''' <summary>
        ''' Mirrors the shape action but matches the range type id, so the whole range gets a single
        ''' IncrementLeft call.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim parent As Object, increment As Object
            parent = accessor.prev.result.Obj

            increment = ScriptUtils.ParseAccessorParam(accessor.param1)

            parent.IncrementLeft(increment)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
