' Provides a single resolver named Duplicate that covers seven kinds of Excel objects: chart
' objects and their collections, OLE objects and their collections, shapes, shape ranges and table
' styles. InitializeMetadata registers one nested action per kind. Each action's CanHandle accepts
' only an element whose previous result carries that kind's type id, and its Execute calls
' Duplicate on the underlying object and wraps what comes back. Chart and OLE results are wrapped
' as plain objects, while shapes, shape ranges and table styles keep their own type. Only the
' table-style action declares a parameter, and it chooses between a call with or without a name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF composition discover this resolver as an IElementResolver. MEF
''' creates exports through the public parameterless constructor below.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DuplicateResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' != (ChartObject)Object.ChartObject
        Dim action_chartobject_duplicate As New action_chartobject_duplicate(0)
        ' The first six actions declare no parameters, so each is added to _actions right after
        ' construction. All seven are created with the same attribute value of 0.
        _actions.Add(action_chartobject_duplicate)

        ' != (ChartObjects)Object.ChartObjects
        Dim action_chartobjects_duplicate As New action_chartobjects_duplicate(0)
        _actions.Add(action_chartobjects_duplicate)

        ' != (OLEObject)Object.OLEObject
        Dim action_oleobject_duplicate As New action_oleobject_duplicate(0)
        _actions.Add(action_oleobject_duplicate)

        ' != (OLEObjects)Object.OLEObjects
        Dim action_oleobjects_duplicate As New action_oleobjects_duplicate(0)
        _actions.Add(action_oleobjects_duplicate)

        ' != (Shape)Object.Shape
        Dim action_shape_duplicate As New action_shape_duplicate(0)
        _actions.Add(action_shape_duplicate)

        ' != (ShapeRange)Object.ShapeRange
        Dim action_shaperange_duplicate As New action_shaperange_duplicate(0)
        _actions.Add(action_shaperange_duplicate)

        ' TableStyle.Duplicate(NewTableStyleName As Object)
        Dim action_tablestyle_duplicate As New action_tablestyle_duplicate(0)
        ' This is the only parameter declared anywhere in this resolver. Execute for the
        ' table-style action accepts a call both with it and without it.
        Dim param_tablestyle_duplicate_newtablestylename As New ElementResolverParameter("NewTableStyleName", ObjectType.Id, False)
        action_tablestyle_duplicate.Add(param_tablestyle_duplicate_newtablestylename)
        _actions.Add(action_tablestyle_duplicate)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Duplicate"
        End Get
    End Property


    ''' <summary>
    ''' Seven ids are joined with commas into one string, one for each action registered in
    ''' InitializeMetadata and in the same order. Each matches the subject id that action passes to
    ''' its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelTableStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' There are only four ids here because the four chart and OLE actions all report
            ' ObjectType. Shapes, shape ranges and table styles report their own types. For
            ' example, duplicating a ChartObject yields an ObjectType result, while duplicating a
            ' Shape yields an ExcelShapeType result.
            Return ObjectType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelTableStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is Shared so it can be read without an instance; TypeId below returns the
            ' same value.
            Return "excel.duplicate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "duplicate"
        End Get
    End Property


    'Chart

    ' != (ChartObject)Object.ChartObject
    Public Class action_chartobject_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two arguments give the subject type id this action accepts and the result
            ' type id it declares. ObjectType here agrees with the ObjectType.Result wrapping done
            ' in Execute.
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a single ChartObject passes. A ChartObjects
            ' collection is left to the next action.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            ' Duplicate is called with no arguments on whatever object the previous element
            ' resolved to. The result is wrapped as ObjectType, so later elements see a generic
            ' object, not a chart object.
            Dim result = result0.Duplicate()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' != (ChartObjects)Object.ChartObjects
    Public Class action_chartobjects_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is the same test as for a single chart object but against the collection's type
            ' id, so neither chart action can claim the other's subject.
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            Dim result = result0.Duplicate()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    'OLE

    ' != (OLEObject)Object.OLEObject
    Public Class action_oleobject_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            ' OLE objects follow the chart pattern: no arguments and a generic ObjectType result.
            Dim result = result0.Duplicate()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' != (OLEObjects)Object.OLEObjects
    Public Class action_oleobjects_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            ' As with the other collections, Duplicate is invoked on the collection object itself,
            ' and the result is typed ObjectType.
            Dim result = result0.Duplicate()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    'Shape

    ' != (Shape)Object.Shape
    Public Class action_shape_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the chart and OLE actions, the subject and result ids are both
            ' ExcelShapeType, matching the ExcelShapeType entry in ResultTypeIds.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            Dim result = result0.Duplicate()
            ' Wrapping with ExcelShapeType.Result rather than ObjectType.Result gives this result
            ' the shape type declared in the constructor.
            accessor.result = ExcelShapeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' != (ShapeRange)Object.ShapeRange
    Public Class action_shaperange_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' A shape range likewise keeps its own type through duplication, as both ids here are
            ' ExcelShapeRangeType.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            Dim result = result0.Duplicate()
            ' ExcelShapeRangeType.Result keeps the duplicate typed as a shape range, in line with
            ' the result id passed to the base constructor.
            accessor.result = ExcelShapeRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' Styles 

    ' TableStyle.Duplicate(NewTableStyleName As Object)
    Public Class action_tablestyle_duplicate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type equals the subject type, so a duplicated table style is still typed
            ' as a table style.
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, ExcelTableStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The call is chosen by argument count. With none, Duplicate is called bare; with one,
            ' the parsed name is passed through. Any other count enters neither branch, so this
            ' method sets neither result nor resolved and returns whatever accessor.result already
            ' held.
            If accessor.Has0Params Then
                Dim result0 = accessor.prev.result.Obj
                Dim result = result0.Duplicate()
                accessor.result = ExcelTableStyleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim result0 = accessor.prev.result.Obj
                ' The name is taken from the first accessor parameter, matching the single
                ' NewTableStyleName parameter declared in InitializeMetadata.
                Dim paramNewTableStyleName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = result0.Duplicate(paramNewTableStyleName)
                accessor.result = ExcelTableStyleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
