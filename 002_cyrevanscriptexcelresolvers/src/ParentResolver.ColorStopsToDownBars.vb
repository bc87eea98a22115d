' Supplies script actions that take the value produced by the previous step of an accessor chain
' and replace it with that value's Parent, one nested action class per Excel object kind. Where a
' class shows both methods, CanHandle matches on accessor.prev.result.TypeId against one Excel
' type id. Execute then reads accessor.prev.result.Obj, takes its Parent, wraps it with
' ObjectType.Result, stores it in accessor.result and sets accessor.resolved. The actions keep no
' fields, so all data moves through the accessor. Execute therefore relies on the previous step
' having filled accessor.prev.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver
#Region "action_colorstops_parent"
    Partial Public Class action_colorstops_parent
        Inherits ElementResolverAction
        ''' <summary>
        ''' Stores the parent of the previous step's object back on the same accessor, so the next
        ''' step in the chain starts from that parent.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            '' Get() returns PROPERTY
            Dim obj = accessor.prev.result.Obj
            ' Parent is read from whatever object the previous step produced. Nothing here catches
            ' a failure, so an error from this lookup reaches the caller with accessor.resolved
            ' left unchanged.
            Dim p = obj.Parent
            ' The parent is wrapped through ObjectType rather than through an Excel-specific type,
            ' matching the ObjectType.Id that the sibling actions pass as their last constructor
            ' argument.
            accessor.result = ObjectType.Result(p)
            ' The flag is set only after result is assigned, so if the wrap above throws, the
            ' accessor is not marked as resolved.
            accessor.resolved = True
            ' The returned object is the one just stored, so a caller can use either the return
            ' value or accessor.result.
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_comment_parent"
    ''' <summary>
    ''' Accepts values whose type id is ExcelCommentType.Id, meaning a single comment rather than
    ''' the comments collection handled by the next class.
    ''' </summary>
    Public Class action_comment_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of comment
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are, in order: the action name, the attributes received, the Excel
            ' type id that CanHandle checks, and ObjectType.Id. Every sibling constructor in this
            ' file follows this order with its own name and Excel type id.
            MyBase.New("comment", attributes, ExcelCommentType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests on the type id alone. Resolver, scope and context are not consulted,
        ''' so the answer is the same wherever the step appears in a script.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Assumes accessor.prev and its result are already set. If either is Nothing, reading
            ' TypeId throws a NullReferenceException instead of returning False.
            If accessor.prev.result.TypeId = ExcelCommentType.Id Then
                Return True
            End If
            ' Any other type id, including ExcelCommentsType.Id, falls through to False.
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not recheck the type id, so it depends on CanHandle having accepted
            ' this accessor first.
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            ' Marks the step as done so the accessor is not treated as unresolved after this
            ' action runs.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_comments_parent"
    ''' <summary>
    ''' Pairs with action_comment_parent. A value with ExcelCommentsType.Id matches here, while one
    ''' with ExcelCommentType.Id matches only there.
    ''' </summary>
    Public Class action_comments_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of comments
        Public Sub New(attributes As ResolverActionAttributes)
            ' The name string "comments" differs from the singular class above by one letter, so
            ' both names must stay distinct for the two actions to be told apart.
            MyBase.New("comments", attributes, ExcelCommentsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For example, if the previous step produced a value with ExcelCommentsType.Id, this
            ' returns True. For ExcelCommentType.Id it returns False.
            If accessor.prev.result.TypeId = ExcelCommentsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Parent is taken from the collection object itself, not from any item inside it.
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_conditionvalue_parent"
    ''' <summary>
    ''' Matches values with ExcelConditionValueType.Id and hands back their parent, wrapped as a
    ''' generic object.
    ''' </summary>
    Public Class action_conditionvalue_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of conditionvalue
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("conditionvalue", attributes, ExcelConditionValueType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Same single-comparison test as the other actions, keyed here on
        ''' ExcelConditionValueType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConditionValueType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' A Nothing from Obj is not guarded against, so reading Parent on an empty previous
            ' result fails here rather than producing an empty result.
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_connections_parent"
    ''' <summary>
    ''' Works on the connections collection type id, not on a single connection. No
    ''' single-connection action appears in this file.
    ''' </summary>
    Public Class action_connections_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of connections
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only for ExcelConnectionsType.Id. Every other id, including an unset or
        ''' default one, gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            ' After this line the accessor's result no longer carries ExcelConnectionsType.Id, so
            ' a following step that checks for that id will not match the parent.
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_connectorformat_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelConnectorFormatType.Id.
    ''' </summary>
    Public Class action_connectorformat_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of connectorformat
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Like its siblings, CanHandle has no side effects. It only reads the accessor, so calling
        ''' it repeatedly is harmless.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            ' The previous step's result is left in place on accessor.prev; only accessor.result
            ' is replaced.
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_controlformat_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelControlFormatType.Id.
    ''' </summary>
    Public Class action_controlformat_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of controlformat
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The comparison uses =, so both sides must be the same kind of id value for a match.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            ' Marks the step resolved as soon as the parent is stored, whatever Parent returned,
            ' including Nothing.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_cubefield_parent"
    ''' <summary>
    ''' Handles a single cube field. The collection form is handled by action_cubefields_parent just
    ''' below.
    ''' </summary>
    Public Class action_cubefield_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of cubefield
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' ExcelCubeFieldType.Id matches here, while ExcelCubeFieldsType.Id does not and is
            ' left for the next class.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_cubefields_parent"
    ''' <summary>
    ''' Parent lookup for the cube fields collection type.
    ''' </summary>
    Public Class action_cubefields_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of cubefields
        Public Sub New(attributes As ResolverActionAttributes)
            ' Keeps the plural name "cubefields" distinct from "cubefield" above, mirroring the
            ' pair of type ids passed as the third argument.
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The parent of the collection is returned as is; nothing is looked up among its
            ' members.
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_customproperties_parent"
    ''' <summary>
    ''' Parent lookup for the custom properties collection type.
    ''' </summary>
    Public Class action_customproperties_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of customproperties
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only ExcelCustomPropertiesType.Id is accepted. A single custom property is matched
            ' by the following class instead.
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_customproperty_parent"
    ''' <summary>
    ''' Parent lookup for a single custom property, paired with the collection action above.
    ''' </summary>
    Public Class action_customproperty_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of customproperty
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            ' ObjectType.Result receives whatever Parent produced without a check, so a Nothing
            ' parent is wrapped rather than rejected.
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_customview_parent"
    ''' <summary>
    ''' Parent lookup for a single custom view.
    ''' </summary>
    Public Class action_customview_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of customview
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customview", attributes, ExcelCustomViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches ExcelCustomViewType.Id only. The ExcelCustomViewsType.Id of the collection
            ' goes to action_customviews_parent.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_customviews_parent"
    ''' <summary>
    ''' Parent lookup for the custom views collection.
    ''' </summary>
    Public Class action_customviews_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of customviews
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            ' Sets the flag after the result, as in every sibling Execute shown, so a failed wrap
            ' never leaves a resolved step without a result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_databar_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelDatabarType.Id. The name string and type name use a
    ''' lowercase b in "bar".
    ''' </summary>
    Public Class action_databar_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of databar
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A mismatch returns False without touching the accessor, so another action can still
            ' be offered the same step.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_datalabel_parent"
    ''' <summary>
    ''' Parent lookup for a single data label.
    ''' </summary>
    Public Class action_datalabel_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of datalabel
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' ExcelDataLabelType.Id matches here, while the plural ExcelDataLabelsType.Id is
            ' handled by the next class.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_datalabels_parent"
    ''' <summary>
    ''' Parent lookup for the data labels collection.
    ''' </summary>
    Public Class action_datalabels_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of datalabels
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Reads Parent from the collection object held by the previous result.
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_datatable_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelDataTableType.Id.
    ''' </summary>
    Public Class action_datatable_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of datatable
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test is equality of type ids only. The wrapped object itself is not inspected
            ' until Execute runs.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_defaultweboptions_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelDefaultWebOptionsType.Id.
    ''' </summary>
    Public Class action_defaultweboptions_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of defaultweboptions
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            ' The stored result replaces anything already in accessor.result for this step.
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_dialog_parent"
    ''' <summary>
    ''' Parent lookup for a single dialog.
    ''' </summary>
    Public Class action_dialog_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of dialog
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("dialog", attributes, ExcelDialogType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' ExcelDialogType.Id matches here. ExcelDialogsType.Id and ExcelDialogSheetViewType.Id
            ' are separate ids with their own actions below.
            If accessor.prev.result.TypeId = ExcelDialogType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_dialogs_parent"
    ''' <summary>
    ''' Parent lookup for the dialogs collection.
    ''' </summary>
    Public Class action_dialogs_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of dialogs
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("dialogs", attributes, ExcelDialogsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the collection id matches. A single dialog value returns False here.
            If accessor.prev.result.TypeId = ExcelDialogsType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_dialogsheetview_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelDialogSheetViewType.Id.
    ''' </summary>
    Public Class action_dialogsheetview_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of dialogsheetview
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("dialogsheetview", attributes, ExcelDialogSheetViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDialogSheetViewType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Parent comes from the sheet view object, so the result is whatever that object
            ' reports as its parent.
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_displayunitlabel_parent"
    ''' <summary>
    ''' Parent lookup for values typed ExcelDisplayUnitLabelType.Id.
    ''' </summary>
    Public Class action_displayunitlabel_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of displayunitlabel
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous step's result carries
            ' ExcelDisplayUnitLabelType.Id.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        '' Get() returns PROPERTY
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p = obj.Parent
            accessor.result = ObjectType.Result(p)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "action_downbars_parent"
    Partial Public Class action_downbars_parent
        Inherits ElementResolverAction
        '' P A R E N T  resolver to get parent of downbars
        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers the "downbars" name with ExcelDownBarsType.Id as the type id and
            ' ObjectType.Id as the last argument, in the same order the other constructors use.
            ' This class declares only its constructor here.
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ObjectType.Id)
        End Sub
    End Class
#End Region

End Class
