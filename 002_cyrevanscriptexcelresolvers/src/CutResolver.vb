' Routes the script's Cut member to six kinds of Excel subject: chart object, chart objects
' collection, OLE object, OLE objects collection, range and shape. InitializeMetadata registers
' one action per subject type. Each action's CanHandle accepts only a previous result with exactly
' its own type id, so the subject's type id picks the action. Execute calls Cut on the underlying
' object, and all actions except the shape one wrap the call's return value as an ObjectType
' result. The range action also handles a single destination argument.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Public Class CutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Actions are added in the order chart object, chart objects, OLE object, OLE objects,
        ' range, shape. Each is constructed with 0 as its attributes.
        Dim action = New action_chartobject_cut(0)
        _actions.Add(action)


        Dim chartobjectsAction = New action_chartobjects_cut(0)
        _actions.Add(chartobjectsAction)


        Dim oleobjectAction = New action_oleobject_cut(0)
        _actions.Add(oleobjectAction)


        Dim oleobjectsAction = New action_oleobjects_cut(0)
        _actions.Add(oleobjectsAction)


        Dim rangeAction = New action_range_cut(0)
        ' Only the range action declares a parameter, named Destination and typed as ObjectType,
        ' which describes the one-argument form its Execute handles.
        Dim param = New ElementResolverParameter("Destination", ObjectType.Id, False)
        rangeAction.Add(param)
        _actions.Add(rangeAction)


        Dim shapeAction = New action_shape_cut(0)
        _actions.Add(shapeAction)
    End Sub

    Public Class action_chartobject_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Accepts chart-object subjects only; the next four actions repeat this check with
            ' their own type ids.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj

            ' The value returned by Cut is kept and wrapped, so the script gets an ObjectType
            ' result rather than an empty one.
            Dim result = obj.Cut

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_chartobjects_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj

            ' Same steps as the single chart object, but the subject is the chart objects
            ' collection, so Cut is applied to the collection object.
            Dim result = obj.Cut

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_oleobject_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj

            ' The OLE object's Cut return value is wrapped as ObjectType, like the chart object
            ' actions.
            Dim result = obj.Cut

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_oleobjects_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj

            ' Cut is applied to the OLE objects collection as a whole, not to a single member.
            Dim result = obj.Cut

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_range_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


      ' The parameter count picks the call form. With no arguments Cut is called bare. With one
      ' destination argument, the Has1Params branch runs and the converted argument is passed to
      ' Cut.
      If accessor.Has0Params Then
              Dim obj = accessor.prev.result.Obj
              Dim result = obj.Cut
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has1Params Then
              Dim obj = accessor.prev.result.Obj
              ' accessor.param1 is converted by ParseAccessorParam before use, so Cut receives the
              ' parsed value rather than the accessor's raw parameter.
              Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
              Dim result = obj.Cut(param1)
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      End If
      ' If the call has neither zero nor one parameter, neither branch runs, so accessor.result is
      ' returned as it stood and resolved is left unchanged.
      Return accessor.result

        End Function
    End Class

    Public Class action_shape_cut
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The shape action declares EmptyType as its result, unlike the other five, which
            ' declare ObjectType.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        If accessor.prev.result.TypeId = ExcelShapeType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

          Dim obj = accessor.prev.result.Obj
          ' Cut is invoked as a statement here, so any value it returns is discarded.
          obj.Cut()

      ' The accessor gets an empty result rather than the shape subject or a wrapped return value.
      accessor.result = EmptyType.Result()
      accessor.resolved = True

          Return accessor.result

        End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Cut"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists the six subject type ids, in the same order as the actions registered above,
            ' joined with commas and no spaces.
            Return ExcelChartObjectType.Id + "," + ExcelChartObjectsType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelOLEObjectsType.Id + "," + ExcelRangeType.Id + "," + ExcelShapeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.cut"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CutResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cut"
        End Get
    End Property


End Class
