' Exposes the CalculateUntilAsyncQueriesDone call to scripts as an element resolver that applies
' only when the previous element in an access chain resolved to an Excel application. The MEF
' Export attribute lets a composition container find the class as an IElementResolver.
' InitializeMetadata registers the one nested action, and that action's CanHandle and Execute do
' the type check and make the call. The step produces an empty-typed result, not a value.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CalculateUntilAsyncQueriesDoneResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes. It is the only action registered,
        ' so this resolver handles only an Excel application subject.
        Dim a_application_calculateuntilasyncqueriesdone As New action_application_calculateuntilasyncqueriesdone(Nothing)
        _actions.Add(a_application_calculateuntilasyncqueriesdone)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculateUntilAsyncQueriesDone"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculateuntilasyncqueriesdone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculateuntilasyncqueriesdone"
        End Get
    End Property
    Public Class action_application_calculateuntilasyncqueriesdone
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id , EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching compares the type id string on the previous result, not the runtime type of
            ' the wrapped object.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The call is made only for its effect, and any return value is discarded.
            obj.CalculateUntilAsyncQueriesDone()
            ' An empty result agrees with ResultTypeIds, and setting resolved records that this
            ' action produced the step's result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End class
