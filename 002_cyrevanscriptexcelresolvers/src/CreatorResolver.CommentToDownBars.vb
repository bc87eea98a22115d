' Gives each of a set of Excel object kinds a nested resolver action that turns an element of that
' kind into its Creator value. Each action takes the same two steps. CanHandle reads the type id
' of the result the accessor holds from the previous element, and returns True only when it equals
' the id this action was built for. Each Execute then takes the raw object from that previous
' result, reads its Creator member through late binding, wraps the value with
' ExcelXlCreatorType.Result, stores it on the accessor and marks the accessor resolved. The
' classes differ in a lowercase key string and the input type id, which appears twice in each
' class.
Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles a Creator lookup on a single comment object. Its neighbour action_comments_creator
    ''' handles the collection, and CanHandle tells the two apart by type id.
    ''' </summary>
    Public Class action_comment_creator
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' The attributes object is passed straight to the base class and is not read anywhere in
        ''' this class.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The arguments are the lookup key, the attributes, the type id this action accepts
            ' (the same id CanHandle tests) and the output type id (the type whose Result wraps
            ' Execute's value). In a VB constructor, the MyBase.New call must be the first
            ' statement.
            MyBase.New("comment", attributes, ExcelCommentType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor is used. The resolver, scope and context parameters belong to the
        ''' shared override signature and play no part in the decision.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, if the previous element resolved to a comment, TypeId equals
            ' ExcelCommentType.Id and this returns True. For the same input,
            ' action_comments_creator returns False because it compares against
            ' ExcelCommentsType.Id.
            If accessor.prev.result.TypeId = ExcelCommentType.Id Then
                Return True
            End If
            ' Any id other than ExcelCommentType.Id reaches this line. The If followed by Return
            ' False gives the same result as returning the comparison directly.
            Return False
        End Function

        ''' <summary>
        ''' Execute assumes that accessor.prev.result already holds a comment object. Nothing here
        ''' checks the type id again.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The wrapped object is declared as Object, so the member access on the next line is
            ' bound at run time. This file compiles only with Option Strict Off.
            Dim exobj As Object = accessor.prev.result.Obj
            ' Creator is looked up by name on whatever object was stored. If that object has no
            ' such member, the late-bound access throws MissingMemberException at run time.
            Dim creator As Object = exobj.Creator
            ' The raw value is wrapped by the output type named in the constructor and written to
            ' accessor.result. accessor.prev.result, which supplied the input, is left as it was.
            accessor.result = ExcelXlCreatorType.Result(creator)
            ' The flag is set only after accessor.result has been filled in, so code that reads
            ' the flag later finds a result already present.
            accessor.resolved = True
            ' Returns the same object that was just stored, so a caller can read it from the
            ' return value or from the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the collection counterpart of action_comment_creator. Its steps are the same, and
    ''' only the key and the type id differ.
    ''' </summary>
    Public Class action_comments_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' No code ties this id to the one in CanHandle. When editing, keep the two identical,
            ' or the action is built for one kind but accepts another.
            MyBase.New("comments", attributes, ExcelCommentsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCommentsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The collection object is taken from the previous result's Obj. TypeId is ignored
            ' here because CanHandle has already checked it.
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Serves condition values. Like the other actions here, it accepts a single type id and has no
    ''' fallback to related kinds.
    ''' </summary>
    Public Class action_conditionvalue_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key is all lowercase, as is every key string in this class, and it names the
            ' kind this action serves.
            MyBase.New("conditionvalue", attributes, ExcelConditionValueType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This is an exact equality test on one id, so a previous result of any other Excel
            ' kind returns False here.
            If accessor.prev.result.TypeId = ExcelConditionValueType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' exobj is the raw object held inside the previous step's result, not the result
            ' wrapper itself.
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles connections with the same flow as its siblings. A change to the Creator lookup must
    ''' be repeated in each class here to keep them consistent.
    ''' </summary>
    Public Class action_connections_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "connections" is plural and paired with ExcelConnectionsType.Id. The key and
            ' the id should name the same kind.
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute has no guard of its own. Calling it on any object that exposes Creator would
        ''' succeed, which is why it relies on CanHandle having matched first.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles connector-format objects. It maps the input id ExcelConnectorFormatType.Id to the
    ''' creator output id.
    ''' </summary>
    Public Class action_connectorformat_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A True result depends on accessor.prev and its result both being set. The chain must
            ' have resolved a previous element before this is asked.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            ' Parameters are passed ByVal. Assigning accessor itself would not reach the caller,
            ' but changes to its result and resolved members are visible to the caller.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles control-format objects. The key "controlformat" and ExcelControlFormatType.Id move
    ''' together whenever either one is changed.
    ''' </summary>
    Public Class action_controlformat_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The type id comes from the previous result, never from the current element, so the
            ' action depends on what the prior step produced.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single cube field. action_cubefields_creator below handles the collection, and the
    ''' two are separated by type id.
    ''' </summary>
    Public Class action_cubefield_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, a previous result of kind ExcelCubeFieldsType.Id returns False here and
            ' True in the plural class below.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Plural cube-field collection action, built the same way as the singular one above.
    ''' </summary>
    Public Class action_cubefields_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            ' Whatever the late-bound read returns is wrapped as is, so the creator value is
            ' neither checked nor converted before storage.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the custom-properties collection. action_customproperty_creator below serves a
    ''' single property.
    ''' </summary>
    Public Class action_customproperties_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches only ExcelCustomPropertiesType.Id. A single custom property has its own id
            ' and is routed to the next class.
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single custom property. It mirrors the collection action above, with its own key
    ''' and id.
    ''' </summary>
    Public Class action_customproperty_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The object read here is whatever the previous step stored under Obj for a custom
            ' property.
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single custom view. The key "customview" differs from the plural "customviews" by
    ''' one letter, so take care when editing either.
    ''' </summary>
    Public Class action_customview_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("customview", attributes, ExcelCustomViewType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Equality against ExcelCustomViewType.Id alone decides the outcome, and no other
            ' attribute of the element is read.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the custom-views collection with the same flow as the singular class above.
    ''' </summary>
    Public Class action_customviews_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            ' After this line, accessor.result holds a creator-typed value whatever kind the input
            ' was. That is the one output type shared by every action here.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles data bars. The type name ExcelDatabarType is spelled with a lowercase b, unlike the
    ''' key's neighbours, and is used exactly as written.
    ''' </summary>
    Public Class action_databar_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key is "databar" and the input id is ExcelDatabarType.Id. The output id is the
            ' same ExcelXlCreatorType.Id used throughout.
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single data label. action_datalabels_creator below covers the collection.
    ''' </summary>
    Public Class action_datalabel_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, a previous result of kind ExcelDataLabelsType.Id returns False here and
            ' is accepted by the next class instead.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Collection version of the data-label action, identical apart from its key and type id.
    ''' </summary>
    Public Class action_datalabels_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            ' The value returned is the one now held on accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles data tables. The key "datatable" pairs with ExcelDataTableType.Id.
    ''' </summary>
    Public Class action_datatable_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns False unless the previous step produced exactly a data-table result.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles default web options. The key is the kind's full name in lowercase, following the
    ''' pattern of the other keys.
    ''' </summary>
    Public Class action_defaultweboptions_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A single-id test. This action never accepts any other options-like kind.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single dialog. "dialogs" and "dialogsheetview" below each have their own actions
    ''' and ids.
    ''' </summary>
    Public Class action_dialog_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("dialog", attributes, ExcelDialogType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Because each action compares one id, a dialog result matches only here and never
            ' triggers the dialogs or dialog-sheet-view actions.
            If accessor.prev.result.TypeId = ExcelDialogType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the dialogs collection with the same steps as the singular dialog action.
    ''' </summary>
    Public Class action_dialogs_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("dialogs", attributes, ExcelDialogsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDialogsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles dialog-sheet views. Its key starts with "dialog" but is a separate kind with its own
    ''' id, ExcelDialogSheetViewType.Id.
    ''' </summary>
    Public Class action_dialogsheetview_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("dialogsheetview", attributes, ExcelDialogSheetViewType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches ExcelDialogSheetViewType.Id only, so results of kind dialog or dialogs
            ' return False here.
            If accessor.prev.result.TypeId = ExcelDialogSheetViewType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles display-unit labels, mapping ExcelDisplayUnitLabelType.Id to the creator output id.
    ''' </summary>
    Public Class action_displayunitlabel_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Like every CanHandle here, this reads only accessor.prev.result.TypeId and has no
            ' side effects, so calling it more than once is harmless.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim exobj As Object = accessor.prev.result.Obj
            Dim creator As Object = exobj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_downbars_creator
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' The key "downbars" is paired with ExcelDownBarsType.Id as input and
        ''' ExcelXlCreatorType.Id as output, the same output id as every other action in this class.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' True only when the previous result carries ExcelDownBarsType.Id. It uses the same
            ' exact-match rule as the other actions.
            If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then
                Return True
            End If
            Return False
        End Function
    End Class

End Class
