' Exposes a RefreshOnChange boolean on Excel parameter objects, which scripts can both read and
' assign. Its single action is picked when the previous element's result type id is the parameter
' type. Execute branches on accessor.isSettingValue. On assignment it writes to the parameter's
' object and keeps the parameter as the result. On a read it wraps the current value as a boolean
' result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RefreshOnChangeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_parameter_refreshonchange As New action_parameter_refreshonchange(ResolverActionAttributes.Lcase)
        _actions.Add(action_parameter_refreshonchange)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshOnChange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelParameterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshonchange"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshonchange"
        End Get
    End Property

    ''' <summary>
    ''' This is the only action of this resolver; its key string, subject id and result id go to the
    ''' base constructor.
    ''' </summary>
    Public Class action_parameter_refreshonchange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameter", attributes, ExcelParameterType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelParameterType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' In the assignment branch, accessor.value carries the new value, which is read
            ' through BooleanVal.
            If (accessor.isSettingValue) Then
                ' CStr turns the boolean into the text True or False, which then goes through
                ' ScriptUtils.UndoubleQuotes. Converting that String for the property is left to
                ' late binding.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                prevResultObjExpr.RefreshOnChange = value
                ' After a set, the result stays the parameter itself rather than a boolean, so the
                ' expression still refers to the subject object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                ' A late-bound read: an object without RefreshOnChange raises a
                ' MissingMemberException at run time.
                Dim result As Object = prevResultObjExpr.RefreshOnChange
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
