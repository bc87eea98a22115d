' Exposes a Position element to the script engine for three Office subject types (command bars,
' gradient stops and tab stops), and is exported through MEF as an IElementResolver so a
' composition container can discover it. InitializeMetadata fills the inherited _actions list with
' one action per subject type. Each action's CanHandle compares the type id of the previous step's
' result with its own subject type, and its Execute then reads or writes Position on the wrapped
' object. The comma-joined SubjectTypeIds and ResultTypeIds describe the same subject and result
' pairs the actions are built with.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PositionResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the three actions in the order command bar, gradient stop, tab stop, each built
    ''' with 0 as its attributes argument; each action matches a different subject type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbar_position as New action_commandbar_position(0)
        _actions.Add(action_commandbar_position)

        Dim action_gradientstop_position as New action_gradientstop_position(0)
        _actions.Add(action_gradientstop_position)

        Dim action_tabstop2_position as New action_tabstop2_position(0)
        _actions.Add(action_tabstop2_position)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Position"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three subject ids joined by commas with no spaces, matching the subject ids passed
            ' to the three action constructors below.
            Return OfficeCommandBarType.Id + "," + OfficeGradientStopType.Id + "," + OfficeTabStop2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only two result ids: the command bar action yields OfficeMsoBarPositionType, while
            ' the gradient stop and tab stop actions both yield DoubleType, so DoubleType is
            ' listed once.
            Return OfficeMsoBarPositionType.Id + "," + DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.position"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance property and the static lookup give the same
            ' "office.position" key.
            Return PositionResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "position"
        End Get
    End Property

    Public Class action_commandbar_position
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes,OfficeCommandBarType.Id, OfficeMsoBarPositionType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the previous step produced a command bar; Execute below uses the
        ''' previous result's object without checking its type again.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In set mode the value comes from AnyVal through ScriptUtils.UndoubleQuotes and is
            ' assigned to Position; the result is the command bar itself, not the new position, so
            ' a chained step keeps working on the same bar.
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .Position = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' In get mode the current Position is wrapped with
                ' OfficeMsoBarPositionType.Result, so later steps see the bar-position type id.
                With accessor.prev.result.Obj
                    Dim cur_value = .Position
                    accessor.result = OfficeMsoBarPositionType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_gradientstop_position
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("gradientstop", attributes,OfficeGradientStopType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only a gradient stop result from the previous step.
            If accessor.prev.result.TypeId = OfficeGradientStopType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Setting reads DoubleVal with no quote handling, so a value such as 0.25 is assigned
            ' as the stop's Position; the returned result is still the gradient stop.
            If accessor.isSettingValue Then
                Dim setting_value = accessor.value.DoubleVal
                With accessor.prev.result.Obj
                    .Position = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading wraps Position as a DoubleType result; for example, a stop at 0.25
                ' resolves to a DoubleType value of 0.25.
                With accessor.prev.result.Obj
                    Dim cur_value = .Position
                    accessor.result = DoubleType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_tabstop2_position
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tabstop2", attributes,OfficeTabStop2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTabStop2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same flow as the gradient stop action: DoubleVal in set mode with the tab stop
            ' passed on as the result, and a DoubleType result in get mode.
            If accessor.isSettingValue Then
                Dim setting_value = accessor.value.DoubleVal
                With accessor.prev.result.Obj
                    .Position = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim cur_value = .Position
                    accessor.result = DoubleType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
