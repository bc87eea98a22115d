' Exposes the CLSID property of an Excel add-in as a script element. The MEF Export attribute
' registers the class as an IElementResolver, and InitializeMetadata adds a single action. That
' action reads CLSID, late-bound, from the add-in produced by the previous element and wraps it as
' a string result. The metadata properties declare the add-in subject type, the string result type
' and the identifier excel.clsid.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CLSIDResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_addin_clsid(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_addin_clsid
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the preceding element resolved to an add-in; for any other
        ''' subject type the action is not used.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAddInType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads the property through late binding on the underlying object and stores the wrapped
        ''' string in the accessor. It sets resolved so the step counts as done, and also returns
        ''' the same result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim result As Object = subject.CLSID
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#Region " Metadata "

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CLSID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAddInType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.clsid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CLSIDResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clsid"
        End Get
    End Property

#End Region

End Class
