' Lets scripts read or assign the DisplayFieldCaptions flag of a pivot-table object as a boolean
' element. InitializeMetadata adds one action to the inherited _actions list. That action's
' CanHandle accepts it only after a pivot-table result, and its Execute then writes the incoming
' value onto the wrapped object or reads the value back.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets any container that imports IElementResolver discover this class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DisplayFieldCaptionsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim action = New action_pivottable_displayfieldcaptions(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Class action_pivottable_displayfieldcaptions
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any previous result whose type id is not the pivot-table id makes this action
            ' decline.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment, the value is passed through ScriptUtils.UndoubleQuotes and stored
                ' on the wrapped object. The pivot table itself, not the flag, then becomes the
                ' result.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFieldCaptions = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFieldCaptions
                ' On a read, the raw property is wrapped as a boolean result, and both branches
                ' set resolved.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFieldCaptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Shadows the base Id, and TypeId returns this same key.
            Return "excel.displayfieldcaptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayfieldcaptions"
        End Get
    End Property
End Class
