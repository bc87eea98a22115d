Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class ServerTextColorResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes, and it is the only entry this
        ' method adds to _actions.
        Dim action_oledbconnection_servertextcolor As action_oledbconnection_servertextcolor = New action_oledbconnection_servertextcolor(Nothing)
        _actions.Add(action_oledbconnection_servertextcolor)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerTextColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only OLE DB connections are accepted; ODBC connections are not listed here.
            Return ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Script values for this property are exchanged as BooleanType.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.servertextcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ServerTextColorResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "servertextcolor"
        End Get
    End Property

    Class action_oledbconnection_servertextcolor
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label is "oledbconnection", and the subject and result ids match SubjectTypeIds
            ' and ResultTypeIds, so lookups by type and by action agree.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches the single subject type in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The setter returns the connection itself so the chain can continue; the getter
            ' returns the property value.
            If accessor.isSettingValue Then
                ' In the setter, CStr turns the script Boolean into text, for example True becomes
                ' "True", and that text passes through ScriptUtils.UndoubleQuotes. The resulting
                ' string, not a Boolean, is what gets assigned below.
                Dim b As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = (accessor.prev.result.Obj)
                ' Late-bound assignment: any conversion of the string or rejection of it happens
                ' in the target object at run time.
                obj.ServerTextColor = b
                accessor.result = accessor.prev.result
                ' The element is marked resolved only after the assignment succeeds, so an
                ' exception from the setter leaves resolved unset.
                accessor.resolved = True
            Else
                Dim obj As Object = (accessor.prev.result.Obj)
                ' Late-bound read; a missing member fails only at run time.
                Dim res As Object = (obj.ServerTextColor)
                ' Whatever the read returns is passed as is to BooleanType.Result, and no
                ' conversion is done in this method.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If
            ' Both branches assign accessor.result before this point, so the value returned always
            ' belongs to the branch that ran.
            Return accessor.result
        End Function
    End Class
End Class
