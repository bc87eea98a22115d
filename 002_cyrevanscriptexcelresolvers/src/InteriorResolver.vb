' Exposes the Interior property of ten Excel object kinds to the script engine through one
' resolver. InitializeMetadata registers one nested action per subject type, and SubjectTypeIds
' lists the same ten type ids, so the two must change together when a kind is added or removed.
' During resolution, an action's CanHandle accepts an accessor only when the previous step's
' result carries that action's subject type id. Execute then reads Interior from that result's
' underlying object by late binding and stores it, wrapped by ExcelInteriorType.Result, as the
' accessor's result. Only the cell-format action also accepts an assignment.
Imports cyrevan.script.common
''' <summary>
''' The MEF export publishes this class under the IElementResolver contract, so a composition
''' container that imports that contract can create it without naming the class.
''' </summary>
<Global.System.ComponentModel.Composition.ExportAttribute(GetType(IElementResolver))> _
Public Class InteriorResolver

    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Every action is built with Nothing for its attributes. The order here follows the order of
    ''' ids in SubjectTypeIds, with one action for each subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_aboveaverage_interior(Nothing))
        _actions.Add(New action_cellformat_interior(Nothing))
        _actions.Add(New action_formatcondition_interior(Nothing))
        _actions.Add(New action_oleobject_interior(Nothing))
        _actions.Add(New action_oleobjects_interior(Nothing))
        _actions.Add(New action_range_interior(Nothing))
        _actions.Add(New action_style_interior(Nothing))
        _actions.Add(New action_tablestyleelement_interior(Nothing))
        _actions.Add(New action_top10_interior(Nothing))
        _actions.Add(New action_uniquevalues_interior(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Interior"
        End Get
    End Property
    ''' <summary>
    ''' The ids are joined with "," and no spaces, giving ten entries for ten subject types. Each
    ''' entry pairs with one action registered in InitializeMetadata, so adding an action without
    ''' its id here, or the reverse, leaves the two lists out of step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id + "," + ExcelCellFormatType.Id + "," + ExcelFormatConditionType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelOLEObjectsType.Id + "," + ExcelRangeType.Id + "," + ExcelStyleType.Id + "," + ExcelTableStyleElementType.Id + "," + ExcelTop10Type.Id + "," + ExcelUniqueValuesType.Id
        End Get
    End Property
    ''' <summary>
    ''' Every action in this resolver yields an ExcelInteriorType result, so a single result type id
    ''' is enough.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelInteriorType.Id()
        End Get
    End Property
    ''' <summary>
    ''' This is shared so the id can be read without an instance; TypeId returns the same string for
    ''' instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.interior"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "interior"
        End Get
    End Property
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelAboveAverageType.Id.
    ''' </summary>
    Public Class action_aboveaverage_interior

        Inherits ElementResolverAction

        ''' <summary>
        ''' The base receives a key string, the attributes (Nothing when built by
        ''' InitializeMetadata), the subject type id and the result type id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelInteriorType.Id)
        End Sub
        ''' <summary>
        ''' Matching uses exact string equality on the previous result's type id. accessor.prev and
        ''' its result are dereferenced without a check, so they must already be set when this is
        ''' called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelAboveAverageType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        ''' <summary>
        ''' Execute has no isSettingValue check, so every call takes the read path, even one that is
        ''' an assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' obj is typed Object, so .Interior is a late-bound member lookup made at run time. A
            ' subject object with no Interior member fails here at run time rather than at compile
            ' time.
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            ' resolved is set before returning, so the accessor is marked as handled by this
            ' action.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for cell-format subjects and the only action in this resolver that also supports
    ''' assignment.
    ''' </summary>
    Public Class action_cellformat_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ExcelInteriorType.Id)
        End Sub
        ''' <summary>
        ''' The test is the same as in the other actions, but against ExcelCellFormatType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelCellFormatType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            ' isSettingValue selects the assignment path; otherwise this action reads Interior
            ' just as the others do.
            If accessor.isSettingValue Then
                ' The script value, an interior object, is assigned to Interior as it is.
                Dim val As Object = accessor.value.AnyVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Interior = val
                ' After an assignment the result stays the cell-format subject itself rather than
                ' an interior, so a chained access continues on the cell format.
                accessor.result = accessor.prev.result

            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim t As Object = obj.Interior
                ' On a read, the value is wrapped as an ExcelInteriorType result, like in every
                ' other action.
                accessor.result = ExcelInteriorType.Result(t)

            End If
            ' Both branches reach this line, so an assignment is marked resolved just as a read
            ' is.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelFormatConditionType.Id.
    ''' </summary>
    Public Class action_formatcondition_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelFormatConditionType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' This is the same late-bound read as the above-average action; only the accepted
            ' subject type differs.
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelOLEObjectType.Id.
    ''' </summary>
    Public Class action_oleobject_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelOLEObjectType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelOLEObjectsType.Id. It is a
    ''' separate entry from the single-object action above, with its own key and subject type.
    ''' </summary>
    Public Class action_oleobjects_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelOLEObjectsType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Interior is read from the collection object itself, not from any one of its items.
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelRangeType.Id.
    ''' </summary>
    Public Class action_range_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelRangeType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The range object is used as a whole, and its Interior is wrapped without any
            ' per-cell handling.
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelStyleType.Id.
    ''' </summary>
    Public Class action_style_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelStyleType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelTableStyleElementType.Id.
    ''' </summary>
    Public Class action_tablestyleelement_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelTableStyleElementType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelTop10Type.Id.
    ''' </summary>
    Public Class action_top10_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelTop10Type.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim t As Object = obj.Interior
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for subjects whose result type id is ExcelUniqueValuesType.Id, the last of
    ''' the ten registered in InitializeMetadata.
    ''' </summary>
    Public Class action_uniquevalues_interior

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelInteriorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelUniqueValuesType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim t As Object = obj.Interior
            ' As in every action except cell-format, an assignment still lands on this read path.
            accessor.result = ExcelInteriorType.Result(t)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
