' Exposes the ErrorCode property of a custom XML validation error object to script as a read-only
' value. The class is exported through MEF. InitializeMetadata registers one action, which accepts
' only validation error subjects. Its Execute has a read path only: it fetches ErrorCode
' late-bound and returns it wrapped as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 返回未通过验证的最后一个XML标记的返回验证错误代码。只读。Long。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorCodeResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This one action is the only route by which the resolver handles a subject.
        Dim __action_customxmlvalidationerror_errorcode As New action_customxmlvalidationerror_errorcode(0)
        _actions.Add(__action_customxmlvalidationerror_errorcode)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorCode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLValidationErrorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' An integer result type, which matches the IntegerType wrapper used in Execute.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.errorcode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errorcode"
        End Get
    End Property

    Public Class action_customxmlvalidationerror_errorcode : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is on the type id of the previous step's result alone.
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' accessor.isSettingValue is not checked here, so any access that reaches this action
        ''' performs a read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            'get errorcode value

            Dim __ctrl As Object = accessor.prev.result.Obj
            ' Late-bound property read on an Object; the property is looked up when the code runs.
            Dim __intern_obj As Object = __ctrl.ErrorCode

            ' The value is wrapped as an integer result, and the accessor is marked resolved, so
            ' this step produces a value for the next one.
            accessor.result = IntegerType.Result(__intern_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
