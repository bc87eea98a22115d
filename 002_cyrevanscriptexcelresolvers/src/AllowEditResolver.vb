' Exposes a boolean AllowEdit member to scripts for two Excel subject types, range and user
' access, each handled by its own nested action that InitializeMetadata registers. In CanHandle
' each action looks at the type id of the previous element's result. In Execute it works on that
' result's wrapped object. The range action only reads the flag, while the user-access action
' writes it when the accessor is setting a value and reads it otherwise. Every Execute stores its
' outcome in the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AllowEditResolver
    Inherits AbstractExcelResolver

    Public class action_range_allowedit
        Inherits ElementResolverAction

        Public Sub New ( attributes as ResolverActionAttributes )
            ' Names the action "range" and pairs the range subject type id with the boolean result
            ' type id, the same subject type CanHandle checks for.
            MyBase.New("range", attributes, ExcelRangeType.Id, BooleanType.Id)
        End Sub
    
        Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
            ' Accepts only when the value to the left is a range; any other type id gives false.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then return true
            return false
        End Function
    
        Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) as Object
            ' This Execute does not consult isSettingValue, so it reads the current flag in every
            ' case.
            Dim element = accessor.prev.result.Obj
            Dim val = element.AllowEdit
            ' accessor.result and accessor.Result name the same member because Visual Basic
            ' identifiers are case-insensitive, so the Return below hands back this boolean
            ' wrapper.
            accessor.result = BooleanType.Result(val)
            accessor.resolved = true
            Return accessor.Result
        End Function
    
    End Class

    Public Class action_useraccess_allowedit
        Inherits ElementResolverAction

        Public Sub New ( attributes as ResolverActionAttributes )
            MyBase.New("useraccess", attributes, ExcelUserAccessType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
            If accessor.prev.result.TypeId = ExcelUserAccessType.Id Then return true
            return false
        End Function

        Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) as Object
            If (accessor.isSettingValue) Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim element = accessor.prev.result.Obj
                element.AllowEdit = value
                ' After a write the result stays the user-access object itself rather than a
                ' boolean, so the expression still refers to its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else
                Dim element = accessor.prev.result.Obj
                Dim value = element.AllowEdit
                accessor.result = BooleanType.Result(value)
                accessor.resolved = true
            End If
            Return accessor.Result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Both actions get 0 as their ResolverActionAttributes and are appended to the inherited
        ' _actions list.
        Dim action_range_allowedit as new action_range_allowedit(0)
        _actions.Add(action_range_allowedit)
        Dim action_useraccess_allowedit as new action_useraccess_allowedit(0)
        _actions.Add(action_useraccess_allowedit)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            return "AllowEdit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined ids of both subject types; this list must stay in step with the two
            ' CanHandle checks above.
            return ExcelRangeType.Id + "," + ExcelUserAccessType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared, so the id is readable without an instance; TypeId returns this same string.
            return "excel.allowedit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "allowedit"
        End Get
    End Property

End Class
