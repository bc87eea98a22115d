' Registers an Excel resolver named Show with the composition container as an IElementResolver,
' and declares which Excel subject types it accepts and which result types it may give.
' InitializeMetadata fills the inherited _actions list with one action per subject kind: custom
' view, dialog, range and scenario. The custom view and dialog actions decide through CanHandle
' whether they apply by comparing the type id of the previous element's result with their own
' subject type. The custom view action's Execute then calls Show on that previous object and
' stores the outcome on the accessor.
Imports System.ComponentModel.Composition
Imports UIAOffice.Excel
Imports cyrevan.script.common

''' <summary>
''' Resolves show method
''' </summary>
<Export(GetType(IElementResolver))> _
Partial Public Class ShowResolver
    Inherits AbstractExcelResolver

#Region "Metadata"

    ''' <summary>
    ''' Populates _actions, and the order of the Add calls sets the order of entries in that list.
    ''' Every action is built with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        'Customview.Show
        _actions.Add(New action_customview_show(Nothing))

        'Dialog.Show
        Dim dialogShow As New action_dialog_show(Nothing)
        ' The dialog action gets thirty parameter slots, Arg1 to Arg30. Each is typed
        ' ObjectType.Id and built with the same False flag.
        With dialogShow
            .Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))
            ' Added inside the With block, after all thirty parameters, so the list entry already
            ' carries its full parameter set.
            _actions.Add(dialogShow)
        End With

        'Range.Show
        _actions.Add(New action_range_show(Nothing))

        'Scenario.Show
        _actions.Add(New action_scenario_show(Nothing))

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The resolver's display name, distinct from the dotted Id used as its type key.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Show"
        End Get
    End Property

    ''' <summary>
    ''' A comma-separated list of four Excel subject type ids, one for each action registered in
    ''' InitializeMetadata; keep it in step with those actions when one is added or removed.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCustomViewType.Id _
                 & "," & ExcelDialogType.Id _
                 & "," & ExcelRangeType.Id _
                 & "," & ExcelScenarioType.Id
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated in the same way as SubjectTypeIds, naming BooleanType and ObjectType as
    ''' possible result types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id _
                 & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so it can be read without an instance; TypeId returns this same value for an
    ''' instance.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.show"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "show"
        End Get
    End Property

#End Region

#Region "Actions"

    ''' <summary>
    ''' Shows a custom view
    ''' </summary>
    Public Class action_customview_show : Inherits ElementResolverAction

        ''' <summary>
        ''' Names the action customview, binds it to the custom view subject type and declares an
        ''' EmptyType result. Attributes pass straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customview" _
                     , attributes _
                     , ExcelCustomViewType.Id _
                     , EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                          , ByVal scope As Scope _
                                          , ByVal context As ElementContext _
                                          , ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the preceding element resolved to a custom view, that is, when its
            ' result carries ExcelCustomViewType.Id.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                        , ByVal scope As Scope _
                                        , ByVal context As ElementContext _
                                        , ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' A late-bound call on an Object, so the Show member is looked up at run time on
            ' whatever object the previous result holds.
            obj.Show()
            ' Show yields nothing to pass on, so the accessor gets an empty result and is marked
            ' resolved. That same result is returned to the caller.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Shows a dialog
    ''' </summary>
    Partial Public Class action_dialog_show : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Follows the custom view constructor's pattern but names the action dialog and
            ' declares a BooleanType result.
            MyBase.New("dialog" _
                     , attributes _
                     , ExcelDialogType.Id _
                     , BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                          , ByVal scope As Scope _
                                          , ByVal context As ElementContext _
                                          , ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous result's type id is the dialog type.
            If accessor.prev.result.TypeId = ExcelDialogType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

#End Region

End Class
