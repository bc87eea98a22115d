' Resolves the parent of a value the script engine has already tagged with an Excel type id, using
' one nested action class per element kind inside ParentResolver. Each action passes a label, the
' type id of the kind it accepts and ObjectType.Id to its base constructor, and its CanHandle
' accepts an accessor only when the previous step's result carries that exact type id. The Execute
' methods, written for borders through colorstop, unwrap that previous result, read its Parent
' member by late binding, wrap it as a generic ObjectType value, store it on the accessor and mark
' the accessor resolved. The accessor is the only state these classes share: prev.result is read,
' while result and resolved are written.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Walks from a borders value to its owner. The class adds no fields, and its own code reads
    ''' nothing but the accessor, so its behaviour depends only on the accessor passed in.
    ''' </summary>
    Public Class action_borders_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Pairs the label "borders" with ExcelBordersType.Id as the kind CanHandle accepts and
            ' ObjectType.Id as the output kind. The output id matches the ObjectType.Result
            ' wrapper that Execute applies, because the parent's concrete kind is not fixed here.
            MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is an exact comparison of type ids. A previous result of any other kind,
            ' ObjectType included, gives False. Only the accessor is consulted; resolver, scope
            ' and context are not read.
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj() yields the object wrapped in the previous step's result. It is declared As
            ' Object, so the member access on the next line is late-bound.
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' Parent is looked up at run time on whatever object Obj() returned. An object with no
            ' Parent member raises a missing-member error here rather than at compile time, and a
            ' Nothing owner also fails on this line.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            ' Set after the result is stored, so within this call the flag is never raised while
            ' result still holds an older value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same parent walk as the borders action, keyed to ExcelCalculatedFieldsType.Id instead.
    ''' </summary>
    Public Class action_calculatedfields_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only prev.result.TypeId is consulted. For example, a previous result tagged
            ' ExcelCalculatedItemsType.Id fails here, and the calculateditems action's check below
            ' accepts it instead.
            If accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' accessor.prev and its result must both be present. This line dereferences them
            ' without a check, and so does CanHandle.
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calculateditems_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label and the type id are the only things that set this action apart from its
            ' neighbours; its Execute body is the same line for line.
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' Trace: a previous result tagged ExcelCalculatedItemsType.Id whose wrapped object is
            ' X ends with accessor.result = ObjectType.Result(X.Parent), accessor.resolved = True,
            ' and that same wrapped value returned.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the singular calculated-member kind. Its type id differs from the plural one in the
    ''' next class, so each check admits only its own kind.
    ''' </summary>
    Public Class action_calculatedmember_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            ' Until this line runs, the accessor's resolved flag keeps whatever value it had on
            ' entry; only result has changed so far.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calculatedmembers_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A singular calculated-member result does not pass this test, even though the two
            ' labels differ by a single letter: the ids decide, not the labels.
            If accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            ' ObjectType.Result wraps the parent uniformly, so the stored result is tagged
            ' ObjectType.Id whatever kind the parent really is.
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calloutformat_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The fourth argument is ObjectType.Id for every action in this class set, matching
            ' the wrapper each Execute applies to its parent value.
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' Reading Parent from a variable typed Object relies on late binding, which Option
            ' Strict On would reject at compile time.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_cellformat_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returning True is the only signal this method gives. It writes nothing to the
            ' accessor, so a rejected accessor is left exactly as it was.
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            ' Only accessor.result is replaced. accessor.prev is not reassigned and still points
            ' at the cell format value.
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_characters_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' Nothing is checked about the parent value: whatever Parent returns, Nothing
            ' included, is passed straight to ObjectType.Result.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Lets a chart value step up to whatever object owns it, using the same four-step Execute as
    ''' the other actions.
    ''' </summary>
    Public Class action_chart_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            ' The returned object and accessor.result are the same wrapped value, so a caller may
            ' read either one.
            Return accessor.result
        End Function
    End Class

    Public Class action_chartarea_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For an accessor whose previous result is tagged ExcelChartAreaType.Id this yields
            ' True. If it is tagged ExcelChartType.Id it yields False, even though the chart
            ' action above would accept it.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartformat_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The computation draws only on the accessor: it reads prev.result and writes result and
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Singular chart-group kind. The plural chart-groups kind is handled by the next action, which
    ''' checks a separate type id.
    ''' </summary>
    Public Class action_chartgroup_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartgroups_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroups", attributes, ExcelChartGroupsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact id equality means a chartgroups value and a chartgroup value each pass only
            ' their own action's check.
            If accessor.prev.result.TypeId = ExcelChartGroupsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' If the collection object exposes Parent, that value becomes the result. The
            ' collection is not enumerated or inspected in any other way.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent walk for a single chart object value. Its accepted id is ExcelChartObjectType.Id,
    ''' kept distinct from the plural ExcelChartObjectsType.Id that the next action accepts.
    ''' </summary>
    Public Class action_chartobject_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartobjects_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the plural chart-objects label with ExcelChartObjectsType.Id. A single
            ' chart object's id does not satisfy this action's check.
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_charts_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The value produced is tagged ObjectType.Id, and no CanHandle in this class set matches
        ''' that id, so a second parent step on the result is not taken by these actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_charttitle_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results tagged ExcelChartTitleType.Id. A chart or chart-area result
            ' arriving here gives False.
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartview_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartview", attributes, ExcelChartViewType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartViewType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            ' The parent is wrapped before it is stored. accessor.result therefore always holds an
            ' ObjectType value rather than the raw object returned by Parent.
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent walk for color format values, keyed to ExcelColorFormatType.Id, with the same unwrap,
    ''' late-bound Parent read, wrap and store as the actions above.
    ''' </summary>
    Public Class action_colorformat_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_colorscale_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for ExcelColorScaleType.Id. A color stop or color stops result is
            ' matched by the two actions that follow.
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_colorstop_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ownerobj As Object = accessor.prev.result.Obj()
            ' Late-bound Parent read on the color stop object. Any exception raised by that member
            ' propagates out of Execute before result or resolved are touched.
            Dim resultobj = ownerobj.Parent
            accessor.result = ObjectType.Result(resultobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_colorstops_parent
        Inherits ElementResolverAction
        ''' <summary>
        ''' Registers the plural color-stops label with ExcelColorStopsType.Id as the accepted kind
        ''' and ObjectType.Id as the output kind, matching the other actions.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged ExcelColorStopsType.Id. A single color stop,
            ' tagged ExcelColorStopType.Id, fails this test and is matched by the colorstop action
            ' above.
            If accessor.prev.result.TypeId = ExcelColorStopsType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class
End Class
