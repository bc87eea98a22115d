' Lets scripts read the StopIfTrue flag of seven kinds of conditional-formatting objects, and
' write it for four of them. InitializeMetadata registers one action per subject type. Each
' action's CanHandle accepts a chain step only when the previous result carries that action's own
' type id. Execute then reads the flag from the previous result's object and wraps it as a
' boolean. For the above-average, format-condition, top-ten and unique-values actions, Execute can
' instead assign the incoming value when the accessor is setting, and then passes the unchanged
' subject result on.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class StopIfTrueResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

#Region "initialize actions"
    ''' <summary>
    ''' Every action is built with Nothing attributes. The seven registered actions correspond
    ''' one-to-one with the seven ids joined in SubjectTypeIds, in the same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_aboveaverage_stopiftrue(Nothing)
        _actions.Add(action)
        Dim action1 As New action_colorscale_stopiftrue(Nothing)
        _actions.Add(action1)
        Dim action2 As New action_databar_stopiftrue(Nothing)
        _actions.Add(action2)
        Dim action3 As New action_formatcondition_stopiftrue(Nothing)
        _actions.Add(action3)
        Dim action4 As New action_iconsetcondition_stopiftrue(Nothing)
        _actions.Add(action4)
        Dim action5 As New action_top10_stopiftrue(Nothing)
        _actions.Add(action5)
        Dim action6 As New action_uniquevalues_stopiftrue(Nothing)
        _actions.Add(action6)
    End Sub
#End Region

#Region "actions"
    ''' <summary>
    ''' Handles the above-average subject and supports both reading and writing the flag.
    ''' </summary>
    Public Class action_aboveaverage_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test compares the previous step's result type id with the id this action was
            ' constructed for; the other six actions repeat the same check with their own ids.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A setting accessor writes the flag and then returns the previous result itself
            ' rather than the new value, so the chain keeps pointing at the same formatting
            ' object. A reading accessor instead returns the flag wrapped as a boolean result.
            If accessor.isSettingValue Then
                ' The boolean value from the accessor passes through ScriptUtils.UndoubleQuotes
                ' before assignment, the same step every setter in this resolver uses.
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevResult = accessor.prev.result.Obj
                prevResult.StopIfTrue = val1
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.StopIfTrue
                ' Marking the accessor resolved and returning its result is done on both branches,
                ' so callers can rely on accessor.result being set whichever path ran.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the colour-scale subject. Execute has no setting branch, so it reads and returns the
    ''' flag whether or not the accessor is setting a value.
    ''' </summary>
    Public Class action_colorscale_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The flag is read from whatever object the previous step produced, and it is always
            ' returned wrapped by BooleanType.Result.
            Dim prevResult = accessor.prev.result.Obj
            Dim val = prevResult.StopIfTrue
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the data-bar subject and is read-only in the same way as the colour-scale action:
    ''' isSettingValue is never consulted.
    ''' </summary>
    Public Class action_databar_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim val = prevResult.StopIfTrue
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the format-condition subject with the same read/write pattern as the above-average
    ''' action.
    ''' </summary>
    Public Class action_formatcondition_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevResult = accessor.prev.result.Obj
                ' After this assignment the subject's result, not the boolean, becomes the
                ' accessor result, so a chained step still sees the format condition.
                prevResult.StopIfTrue = val1
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.StopIfTrue
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the icon-set-condition subject. Like the colour-scale and data-bar actions, it only
    ''' reads the flag.
    ''' </summary>
    Public Class action_iconsetcondition_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim val = prevResult.StopIfTrue
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the top-ten subject with the read/write pattern.
    ''' </summary>
    Public Class action_top10_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevResult = accessor.prev.result.Obj
                prevResult.StopIfTrue = val1
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.StopIfTrue
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the unique-values subject with the read/write pattern.
    ''' </summary>
    Public Class action_uniquevalues_stopiftrue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevResult = accessor.prev.result.Obj
                prevResult.StopIfTrue = val1
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.StopIfTrue
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "StopIfTrue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Built as a single comma-separated string with no spaces, for example id1,id2,...,id7
            ' for the seven subject kinds. The order matches the registration order in
            ' InitializeMetadata, so adding a subject kind means extending both places.
            Return ExcelAboveAverageType.Id & "," & ExcelColorScaleType.Id & "," & ExcelDatabarType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelTop10Type.Id & "," & ExcelUniqueValuesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Only the boolean id is listed because every getter wraps with BooleanType.Result. A setter
    ''' instead returns the subject's own result, whose type is the subject id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the resolver's identifier can be read without an instance; TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.stopiftrue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "stopiftrue"
        End Get
    End Property
#End Region

End Class
