' Resolves a count member on Excel collection values in the script engine. Each nested action
' targets one collection type, identified by a type id, and turns that collection's item count
' into a script value. Each action works in two steps: CanHandle checks that the value produced by
' the previous element in the accessor chain carries the action's collection type id, and Execute
' reads that value's Count through late binding, wraps it as an integer result, stores it on the
' accessor and marks the accessor resolved. The actions keep no state of their own; everything
' they read and write lives on the accessor passed in.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel.types
Imports cyrevan.script.excel.utils
Imports cyrevan.script.common

Partial Public Class CountResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_smarttagactions_count : Inherits ElementResolverAction
        ''' <summary>
        ''' Not binds more loosely than =, so the test is Not (TypeId = id). Any previous result of
        ''' another type makes this return False, so the element is left for other actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelSmartTagActionsType.Id Then Return False
            Return True
        End Function
        ''' <summary>
        ''' Assumes CanHandle has already accepted this accessor, so accessor.prev.result is present
        ''' and holds a smart tag actions collection.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' parentValue is typed Object, so Count is found by late binding at run time. The
            ' wrapped object must expose a Count member or this call fails.
            Dim countValue As Object = parentValue.Count
            ' Worked example: a previous result wrapping a collection of 3 entries gives
            ' countValue 3, which IntegerType.Result turns into the integer result stored on the
            ' accessor.
            accessor.result = [IntegerType].Result(countValue)
            ' Set only after the result is stored, so the accessor is never marked resolved
            ' without a value in place.
            accessor.resolved = True
            ' Returns the same object just assigned to accessor.result, so callers may read either
            ' one.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a smart tag recognizers collection, following the same CanHandle then
    ''' Execute sequence as the other actions.
    ''' </summary>
    Public Class action_smarttagrecognizers_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the name, the attributes, the type id this action accepts and the
            ' type id it produces. The accepted id is the same one CanHandle checks below.
            MyBase.New("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged with the recognizers type id is accepted. Every other
            ' type returns False.
            If Not accessor.prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' The count comes straight from the wrapped object; no type conversion happens before
            ' it is passed on.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a smart tags collection.
    ''' </summary>
    Public Class action_smarttags_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared output id is IntegerType.Id, which agrees with the IntegerType.Result
            ' wrapper used in Execute.
            MyBase.New("smarttags", attributes, ExcelSmartTagsType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The type id, not the runtime class of Obj, decides whether this action applies.
            If Not accessor.prev.result.TypeId = ExcelSmartTagsType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' If Obj reports 0 entries, the result is an integer result holding 0 and the accessor
            ' is still marked resolved.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a sort fields collection.
    ''' </summary>
    Public Class action_sortfields_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects every previous result whose type id differs from the sort fields id.
            If Not accessor.prev.result.TypeId = ExcelSortFieldsType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' Late-bound read; the value has whatever type the wrapped object's Count returns
            ' before IntegerType.Result receives it.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a styles collection.
    ''' </summary>
    Public Class action_styles_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only styles values, so a count on a differently typed element never reaches
            ' this Execute.
            If Not accessor.prev.result.TypeId = ExcelStylesType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            ' Marking the accessor resolved records on the accessor that this element now has its
            ' value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a table style elements collection.
    ''' </summary>
    Public Class action_tablestyleelements_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelements", attributes, ExcelTableStyleElementsType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check reads accessor.prev, so the previous element must already have produced a
            ' result before this runs.
            If Not accessor.prev.result.TypeId = ExcelTableStyleElementsType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' Reads Count on the object held by the previous result rather than on the previous
            ' accessor itself.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a table styles collection.
    ''' </summary>
    Public Class action_tablestyles_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Type ids are compared with =, so an exact match with the table styles id is
            ' required.
            If Not accessor.prev.result.TypeId = ExcelTableStylesType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            ' Overwrites any earlier value in accessor.result with the new integer result.
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a trendlines collection.
    ''' </summary>
    Public Class action_trendlines_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for trendlines values.
            If Not accessor.prev.result.TypeId = ExcelTrendlinesType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            ' Example: a wrapped collection with 2 entries yields an integer result holding 2.
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a used objects collection.
    ''' </summary>
    Public Class action_usedobjects_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("usedobjects", attributes, ExcelUsedObjectsType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The guard and the type id passed to the constructor must name the same type, or the
            ' declared input and the accepted input would differ.
            If Not accessor.prev.result.TypeId = ExcelUsedObjectsType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            ' Set here so the accessor reports a finished resolution once the count is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a user access list.
    ''' </summary>
    Public Class action_useraccesslist_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("useraccesslist", attributes, ExcelUserAccessListType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only user access list values pass this check.
            If Not accessor.prev.result.TypeId = ExcelUserAccessListType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' Count is read each time Execute runs, so it reflects the list's size at that moment.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a vertical page breaks collection.
    ''' </summary>
    Public Class action_vpagebreaks_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any previous result that is not tagged with the vertical page breaks id.
            If Not accessor.prev.result.TypeId = ExcelVPageBreaksType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            ' Wraps the raw count with IntegerType.Result, matching the IntegerType.Id output
            ' declared in the constructor.
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a watches collection.
    ''' </summary>
    Public Class action_watches_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("watches", attributes, ExcelWatchesType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only watches values.
            If Not accessor.prev.result.TypeId = ExcelWatchesType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' Late-bound read of Count on the wrapped watches object.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a windows collection.
    ''' </summary>
    Public Class action_windows_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns False for any type other than windows.
            If Not accessor.prev.result.TypeId = ExcelWindowsType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            ' The accessor is marked resolved after the result assignment, the same order every
            ' Execute here follows.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts the entries of a workbooks collection.
    ''' </summary>
    Public Class action_workbooks_count : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, [IntegerType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only workbooks values are accepted.
            If Not accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then Return False
            Return True
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim parentValue As Object = accessor.prev.result.Obj
            ' Example: a wrapped workbooks collection holding 1 workbook gives countValue 1.
            Dim countValue As Object = parentValue.Count
            accessor.result = [IntegerType].Result(countValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_worksheetfunction_count : Inherits ElementResolverAction
        ''' <summary>
        ''' Unlike the other actions here, this one declares DoubleType.Id as its output type while
        ''' accepting a worksheet function value.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, [DoubleType].Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the worksheet function type id.
            If Not accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return False
            Return True
        End Function
    End Class

End Class
