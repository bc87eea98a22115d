' Exposes the Excel application's ArbitraryXMLSupportAvailable property to the script engine as a
' read-only Boolean element. The class is found through its MEF Export of IElementResolver. It
' registers one action in InitializeMetadata and reports its name, subject type, result type and
' ids through overridden properties. At run time CanHandle accepts an accessor only when the
' preceding element resolved to an Excel application. Execute then reads the property through late
' binding and stores the wrapped Boolean on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ArbitraryXMLSupportAvailableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so the action takes none. It only handles reads, because
        ' Execute has no branch for setting a value.
        Dim action = New action_application_arbitraryxmlsupportavailable(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ArbitraryXMLSupportAvailable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.arbitraryxmlsupportavailable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "arbitraryxmlsupportavailable"
        End Get
    End Property



    Public Class action_application_arbitraryxmlsupportavailable
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name, the subject type the previous element must have, and the
            ' Boolean result type to the base action.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim application As Object = accessor.prev.result.Obj
            ' application is typed Object, so this member lookup is late-bound and resolved at run
            ' time against the object the previous step produced.
            Dim arbitraryxmlsupportavailable = application.ArbitraryXMLSupportAvailable
            accessor.result = BooleanType.Result(arbitraryxmlsupportavailable)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
