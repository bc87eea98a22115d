' Exposes the ScopeType property of seven Excel conditional-format object kinds to scripts as an
' element that can be read and written. The exported resolver lists the seven subject type ids and
' one result type id. InitializeMetadata fills the inherited _actions list with one nested action
' per subject type. When resolving, an action's CanHandle accepts a step only when the previous
' result carries that action's own subject id. Execute then either writes the incoming value to
' the late-bound ScopeType member or reads it and wraps it as a pivot condition scope result.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.automator
Imports cyrevan.automator.common
Imports cyrevan.automator.excel
Imports Microsoft.Office.Interop

''' <summary>
''' Export registers the class with MEF under the IElementResolver contract, so a composition
''' container can discover it through that contract; without the attribute no import of
''' IElementResolver would see this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ScopeTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Script-facing element name, spelled the same as the member that every nested action reads
    ''' and writes on the underlying object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScopeType"
        End Get
    End Property

    ''' <summary>
    ''' Joins the seven subject ids with six commas and no trailing comma. The list mirrors the
    ''' seven actions added in InitializeMetadata: a type added here without a matching action would
    ''' be matched by no action's CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAboveAverageType.Id + "," + _
                   ExcelColorScaleType.Id + "," + _
                   ExcelDatabarType.Id + "," + _
                   ExcelFormatConditionType.Id + "," + _
                   ExcelIconSetConditionType.Id + "," + _
                   ExcelTop10Type.Id + "," + _
                   ExcelUniqueValuesType.Id
        End Get
    End Property

    ''' <summary>
    ''' The single result id, the same one each action passes as its second type id to the base
    ''' constructor and uses to wrap values it reads.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPivotConditionScopeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver without an instance; TypeId returns this same
    ''' string, keeping the two in agreement.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scopetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ScopeTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "scopetype"
        End Get
    End Property

    ''' <summary>
    ''' Each action is built with Nothing for its attributes and appended to the inherited _actions
    ''' list. All seven run identical Execute logic and differ only in the subject type their
    ''' CanHandle accepts, so for a given previous result at most one of them matches.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_aboveaverage_scopetype_cls As New action_aboveaverage_scopetype(Nothing)
        Me._actions.Add(action_aboveaverage_scopetype_cls)
        Dim action_colorscale_scopetype_cls As New action_colorscale_scopetype(Nothing)
        Me._actions.Add(action_colorscale_scopetype_cls)
        Dim action_databar_scopetype_cls As New action_databar_scopetype(Nothing)
        Me._actions.Add(action_databar_scopetype_cls)
        Dim action_formatcondition_scopetype_cls As New action_formatcondition_scopetype(Nothing)
        Me._actions.Add(action_formatcondition_scopetype_cls)
        Dim action_iconsetcondition_scopetype_cls As New action_iconsetcondition_scopetype(Nothing)
        Me._actions.Add(action_iconsetcondition_scopetype_cls)
        Dim action_top10_scopetype_cls As New action_top10_scopetype(Nothing)
        Me._actions.Add(action_top10_scopetype_cls)
        Dim action_uniquevalues_scopetype_cls As New action_uniquevalues_scopetype(Nothing)
        Me._actions.Add(action_uniquevalues_scopetype_cls)
    End Sub

    ''' <summary>
    ''' Handles ScopeType when the previous step produced an above-average condition. The base
    ''' constructor receives the label "aboveaverage" together with the subject and result ids that
    ''' describe this pairing.
    ''' </summary>
    Public Class action_aboveaverage_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        ''' <summary>
        ''' Matches on exact TypeId equality. For example, a previous result typed as
        ''' ExcelColorScaleType.Id makes this return False and leaves the step to
        ''' action_colorscale_scopetype. It reads accessor.prev.result directly, so a previous
        ''' result must already be present.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Branches on accessor.isSettingValue. Both paths set accessor.resolved to True and return
        ''' the object just stored in accessor.result, so the caller sees the same value either way.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is taken untyped and run through ScriptUtils.UndoubleQuotes into a
                ' String; any conversion to the member's own type is left to the late-bound
                ' assignment below.
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                ' obj0 is declared as Object, so this property set is bound at run time; an object
                ' without a ScopeType member fails here instead of at compile time.
                obj0.ScopeType = outValue
                ' After a write the result stays the previous result, so a chained step continues
                ' from the condition object itself rather than from the scope value just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                ' Late-bound read of the raw ScopeType value from the condition object.
                Dim obj1 As Object = obj0.ScopeType
                ' Wraps the raw value so later steps see it typed as
                ' ExcelXlPivotConditionScopeType.Id, the id declared in ResultTypeIds.
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write logic as the above-average action, chosen only when the previous result
    ''' is a color scale object.
    ''' </summary>
    Public Class action_colorscale_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns True only for ExcelColorScaleType.Id; every other previous type yields
            ' False.
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScopeType = outValue
                ' On a write the color scale object is passed through as the result, ready for the
                ' next step in the chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Databar counterpart: identical Execute, with CanHandle keyed to ExcelDatabarType.Id.
    ''' </summary>
    Public Class action_databar_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                ' Run-time bound set, as in the other actions, here on a databar object.
                obj0.ScopeType = outValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the generic format condition subject, accepted only when the previous TypeId equals
    ''' ExcelFormatConditionType.Id.
    ''' </summary>
    Public Class action_formatcondition_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScopeType = outValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                ' The value read from the format condition is wrapped with the same scope result
                ' type as every sibling action.
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Icon-set counterpart, selected only when the previous result is typed
    ''' ExcelIconSetConditionType.Id.
    ''' </summary>
    Public Class action_iconsetcondition_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScopeType = outValue
                ' The icon-set object stays the result after a write, matching the other six
                ' actions.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Top-10 counterpart, keyed to ExcelTop10Type.Id.
    ''' </summary>
    Public Class action_top10_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScopeType = outValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                ' Wraps the top-10 object's ScopeType value as the scope result type.
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Unique-values counterpart, the last of the seven actions registered in InitializeMetadata.
    ''' </summary>
    Public Class action_uniquevalues_scopetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                ' Late-bound set on the unique-values object using the unquoted string.
                obj0.ScopeType = outValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScopeType
                accessor.result = ExcelXlPivotConditionScopeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
