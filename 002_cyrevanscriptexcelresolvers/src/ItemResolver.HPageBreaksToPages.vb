' Resolves script accessors that index into Excel collection objects, with one nested action per
' collection kind. Each action's CanHandle accepts an accessor only when the previous accessor in
' the chain produced a value tagged with that collection's type id. Execute then calls item on the
' wrapped object, passing arguments parsed by sc.ScriptUtils.ParseAccessorParam, wraps the element
' it gets back with the element type's result helper, and marks the accessor resolved. Each
' constructor passes the base class a name string plus the same collection and element type ids
' that CanHandle and Execute use. Option Strict Off lets Obj.item compile without a static type,
' so the call is bound at run time.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports sc = cyrevan.script.common

Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_hpagebreaks_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Reads the value produced by the previous accessor, indexes its object with the single
        ''' parsed param1 and wraps the element as ExcelHPageBreakType. The wrapped value is stored
        ''' on the accessor and also returned, so the next accessor can reach it through prev the
        ''' same way this one reads its predecessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            ' The call is late bound, so a bad index or an object without an item member raises
            ' here. In that case the lines below never run and resolved keeps its earlier value.
            accessor.result = ExcelHPageBreakType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            ' resolved is set only after item and the wrap both succeed, so it always pairs with a
            ' freshly assigned result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    'hyperlinks item
    Public Class action_hyperlinks_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Passes ExcelHyperlinksType.Id as the collection id that CanHandle tests and
        ''' ExcelHyperlinkType.Id as the element id that Execute wraps results in.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, ExcelHyperlinkType.Id)
        End Sub

        ''' <summary>
        ''' Requires accessor.prev and its result to be set, since both are dereferenced without a
        ''' check. It returns True only for the hyperlinks collection type id and False for every
        ''' other id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinksType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only param1 is parsed and passed to item, so any extra parameters the script supplies
        ''' are ignored rather than rejected.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelHyperlinkType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_iconcriteria_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Registers iconcriteria with ExcelIconCriteriaType as the collection id and
        ''' ExcelIconCriterionType as the element id.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("iconcriteria", attributes, ExcelIconCriteriaType.Id, ExcelIconCriterionType.Id)
        End Sub

        ''' <summary>
        ''' The type id test is an exact match. A single icon criterion or any unrelated object is
        ''' refused even if its wrapped object happens to have an item member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconCriteriaType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Indexes the criteria collection with the parsed param1 and wraps the element as
        ''' ExcelIconCriterionType, matching the element id given to the base constructor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelIconCriterionType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: 图标集.Item
    Public Class action_iconset_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Each action here pairs a collection id with an element id. For icon sets the element id
        ''' is ExcelIconType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, ExcelIconType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns the wrapped icon so a further accessor in the chain can act on it as an
        ''' ExcelIconType value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelIconType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: 图标集集合.Item
    Public Class action_iconsets_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Unlike most actions here, the element id is the generic sc.ObjectType.Id rather than a
        ''' dedicated Excel type.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("iconsets", attributes, ExcelIconSetsType.Id, sc.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Because the result is wrapped as sc.ObjectType, later accessors see the element as a
        ''' plain object. Only resolvers that accept that generic id can go further down the chain
        ''' from it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = sc.ObjectType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: 图例预设.Item
    Public Class action_legendentries_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Legend entries follow the same collection-to-element pairing, using
        ''' ExcelLegendEntriesType and ExcelLegendEntryType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("legendentries", attributes, ExcelLegendEntriesType.Id, ExcelLegendEntryType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntriesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' One parsed argument is passed straight through to item, and the returned entry is
        ''' wrapped as ExcelLegendEntryType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelLegendEntryType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: 列集合.Item
    Public Class action_listcolumns_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelListColumnsType and element id ExcelListColumnType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, ExcelListColumnType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Whatever ParseAccessorParam yields for param1, number or text, is handed to item
        ''' unchanged. The collection object decides how to interpret it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelListColumnType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: ListObjects.Item
    Public Class action_listobjects_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelListObjectsType and element id ExcelListObjectType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, ExcelListObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps the selected list object as ExcelListObjectType so its own members can be resolved
        ''' by the next accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelListObjectType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: 行集合.Item
    Public Class action_listrows_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelListRowsType and element id ExcelListRowType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, ExcelListRowType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same single-argument lookup as the other actions, with the row wrapped as
        ''' ExcelListRowType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelListRowType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' 选择: 名称.Item
    Public Class action_names_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelNamesType and element id ExcelNameType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("names", attributes, ExcelNamesType.Id, ExcelNameType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNamesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' This is the only action in this group that accepts a variable number of arguments.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            ' Picks the item call by how many parameters the script gave, testing zero, one, two
            ' and then three. With four or more, no branch runs, so result and resolved keep their
            ' previous values and that old result is returned.
            If accessor.Has0Params Then
                ' With no parameters, item is called with no arguments at all, and the object
                ' decides what that means.
                accessor.result = ExcelNameType.result(accessor.prev.result.Obj.item())
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                accessor.result = ExcelNameType.result(accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Two parameters are parsed separately and passed positionally, param1 first and
                ' param2 second. The three-parameter branch below extends this order with param3.
                accessor.result = ExcelNameType.result(accessor.prev.result.Obj.item( _
                sc.ScriptUtils.ParseAccessorParam(accessor.param1), _
                sc.ScriptUtils.ParseAccessorParam(accessor.param2)))
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                accessor.result = ExcelNameType.result(accessor.prev.result.Obj.item( _
                sc.ScriptUtils.ParseAccessorParam(accessor.param1), _
                sc.ScriptUtils.ParseAccessorParam(accessor.param2), _
                sc.ScriptUtils.ParseAccessorParam(accessor.param3)))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    '选择: ODBCErrors.Item
    Public Class action_odbcerrors_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelODBCErrorsType and element id ExcelODBCErrorType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("odbcerrors", attributes, ExcelODBCErrorsType.Id, ExcelODBCErrorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps the indexed error as ExcelODBCErrorType. A failing lookup propagates out of
        ''' Execute as an exception.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelODBCErrorType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: OLEDBErrors.Item
    Public Class action_oledberrors_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelOLEDBErrorsType and element id ExcelOLEDBErrorType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("oledberrors", attributes, ExcelOLEDBErrorsType.Id, ExcelOLEDBErrorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Mirrors the ODBC error action, differing only in the two type ids.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = ExcelOLEDBErrorType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '选择: OLEObjects.Item
    Public Class action_oleobjects_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Like iconsets, this action declares the generic sc.ObjectType.Id as its element id.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, sc.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The indexed element is wrapped as a plain sc.ObjectType, so no Excel-specific type id
        ''' travels with it down the chain.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Object
            accessor.result = sc.ObjectType.result( _
             accessor.prev.result.Obj.item(sc.ScriptUtils.ParseAccessorParam(accessor.param1)))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' 选择: 页.Item
    Partial Public Class action_pages_item
        Inherits sc.ElementResolverAction

        ''' <summary>
        ''' Collection id ExcelPagesType and element id ExcelPageType.
        ''' </summary>
        Public Sub New(ByVal attributes As sc.ResolverActionAttributes)
            MyBase.New("pages", attributes, ExcelPagesType.Id, ExcelPageType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous result carries ExcelPagesType.Id, and
        ''' returns False for every other type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As sc.IElementResolver, ByVal scope As sc.Scope, ByVal context As sc.ElementContext, ByVal accessor As sc.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPagesType.Id Then
                Return True
            End If
            Return False
        End Function
    End Class

End Class
