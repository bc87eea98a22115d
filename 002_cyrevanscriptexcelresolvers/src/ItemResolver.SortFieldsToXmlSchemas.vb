' Resolves indexed access on Excel collection objects inside a script accessor chain. Each nested
' action takes the object produced by the previous accessor, looks up one element through a
' late-bound Item call, and wraps that element in the script type for its element kind. CanHandle
' gates each action on the type id of the previous result, so an action runs only after an
' accessor whose result was tagged with its collection type. Execute reads the previous result,
' converts the first accessor parameter, stores the wrapped element on the accessor and marks it
' resolved before returning it. Only the trendlines action branches on the parameter count; the
' rest always read param1.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports cyrevan.winui.win32.uiacomponents.uiacore.script
Imports cyrevan.winui.win32.uiacomponents.uiaoffice.script

Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_sortfields_item
        Inherits ElementResolverAction
        ''' <summary>
        ''' Reads the sort-field collection left by the previous accessor and returns the element
        ''' chosen by the first parameter, wrapped as a sort-field script result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The collection is held as Object, so the Item call below is late-bound and
            ' dispatched at run time rather than checked at compile time.
            Dim container As Object = accessor.prev.result.Obj
            ' The raw accessor parameter is converted by ScriptUtils before use, and whatever
            ' value it yields is passed through to Item unchanged.
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Any error raised by the underlying collection for an out-of-range or unknown
            ' position is not caught here and propagates to the caller.
            Dim item As Object = container.Item(position)
            ' Storing the result on the accessor as well as returning it lets the next accessor in
            ' the chain read it through its prev reference.
            accessor.result = ExcelSortFieldType.Result(item)
            ' resolved is set only after the result is assigned, so an exception in the lookup
            ' leaves the accessor unresolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Looks up a single style from a styles collection.
    ''' </summary>
    Public Class action_styles_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The third argument is the same collection type id that CanHandle tests, and the
            ' fourth is the element type that Execute wraps its result in.
            MyBase.New("styles", attributes, ExcelStylesType.Id, ExcelStyleType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the accessor only when the preceding result carries the styles collection type
        ''' id; any other type, including element types, is declined so another action can try.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' For example, a previous result tagged ExcelStylesType.Id with a parameter parsing to 3
        ''' yields container.Item(3) wrapped via ExcelStyleType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelStyleType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a table style elements collection and wraps the element as a table style element.
    ''' </summary>
    Public Class action_tablestyleelements_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelements", attributes, ExcelTableStyleElementsType.Id, ExcelTableStyleElementType.Id)
        End Sub
        ''' <summary>
        ''' Matches on the previous result's type id alone; the parameters are not inspected here,
        ''' so a mismatched parameter shows up only when Execute calls Item.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleElementsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelTableStyleElementType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a table styles collection, returning a table style result.
    ''' </summary>
    Public Class action_tablestyles_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, ExcelTableStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStylesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute does not check the parameter count, so param1 is read even when the accessor
        ''' supplied none; what that yields depends on ParseAccessorParam.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelTableStyleType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a trendlines collection and, unlike its siblings, also accepts an accessor with no
    ''' parameters.
    ''' </summary>
    Public Class action_trendlines_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, ExcelTrendlineType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTrendlinesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Chooses the shape of the Item call from the number of parameters the accessor carries.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no parameters Item is invoked with an empty argument list, and whatever the
            ' underlying collection returns for that call is wrapped as a trendline.
            If accessor.Has0Params Then
                Dim container As Object = accessor.prev.result.Obj
                Dim item As Object = container.Item()
                accessor.result = ExcelTrendlineType.Result(item)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim container As Object = accessor.prev.result.Obj
                Dim index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim item As Object = container.Item(index)
                accessor.result = ExcelTrendlineType.Result(item)
                accessor.resolved = True
            End If
            ' With two or more parameters neither branch runs, so resolved stays as it was and the
            ' accessor's existing result, possibly Nothing, is returned.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a used objects collection; elements are wrapped as the generic object type because
    ''' the constructor declares ObjectType.Id as the result type.
    ''' </summary>
    Public Class action_usedobjects_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' ObjectType.Id is both the declared element type here and the wrapper used in
            ' Execute, keeping the two in step.
            MyBase.New("usedobjects", attributes, ExcelUsedObjectsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUsedObjectsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ObjectType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a user access list and wraps the entry as a user access result.
    ''' </summary>
    Public Class action_useraccesslist_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("useraccesslist", attributes, ExcelUserAccessListType.Id, ExcelUserAccessType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUserAccessListType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Follows the same flow as the styles action: take the previous object, parse the first
        ''' parameter, call Item late-bound, wrap the element, then mark the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelUserAccessType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a vertical page breaks collection.
    ''' </summary>
    Public Class action_vpagebreaks_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, ExcelVPageBreakType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelVPageBreaksType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The position is forwarded untouched, so whether it counts from one or zero is decided by
        ''' the underlying collection, not by this code.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelVPageBreakType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a watches collection, returning a watch result.
    ''' </summary>
    Public Class action_watches_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("watches", attributes, ExcelWatchesType.Id, ExcelWatchType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWatchesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' No null check is made on accessor.prev or its result; this action relies on CanHandle
        ''' having already read prev.result.TypeId successfully.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelWatchType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a windows collection, returning a window result.
    ''' </summary>
    Public Class action_windows_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, ExcelWindowType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' For example, a previous result tagged ExcelWindowsType.Id and a parameter parsing to 2
        ''' resolve to container.Item(2) wrapped through ExcelWindowType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelWindowType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a workbooks collection, returning a workbook result.
    ''' </summary>
    Public Class action_workbooks_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelWorkbookType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The returned workbook result can in turn become the previous result of a later accessor,
        ''' which is how a chain descends from one collection into the next.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelWorkbookType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes a worksheets collection; the element is wrapped as the generic object type rather
    ''' than a dedicated worksheet type, as the constructor declares.
    ''' </summary>
    Public Class action_worksheets_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' Declaring ObjectType.Id as the result type matches the ObjectType.Result wrapper in
            ' Execute, so keep both in agreement when changing either.
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Any item the collection returns is accepted without checking what kind of sheet it is.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ObjectType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes an XML maps collection, returning an XML map result.
    ''' </summary>
    Public Class action_xmlmaps_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, ExcelXmlMapType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Uses the same shape as the other single-parameter actions; only the wrapper type
        ''' differs.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelXmlMapType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes an XML namespaces collection, returning an XML namespace result.
    ''' </summary>
    Public Class action_xmlnamespaces_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, ExcelXmlNamespaceType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The wrapper call decides the type id the next accessor will see, so it should stay
        ''' aligned with the element type passed to the constructor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelXmlNamespaceType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes an XML schemas collection, returning an XML schema result.
    ''' </summary>
    Public Class action_xmlschemas_item
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlschemas", attributes, ExcelXmlSchemasType.Id, ExcelXmlSchemaType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemasType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Follows the common lookup; an error from Item for a missing schema propagates unhandled.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim container As Object = accessor.prev.result.Obj
            Dim position As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = container.Item(position)
            accessor.result = ExcelXmlSchemaType.Result(item)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
