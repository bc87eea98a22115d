' Resolves the Excel constants member xlContext to the fixed integer -5002. MEF exports the class
' as an IElementResolver. InitializeMetadata registers a single get action, whose CanHandle admits
' only parameterless accesses. Its Execute places -5002 on the accessor, marks it resolved and
' returns that result, so the value is reachable from both the accessor and the return value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlContextResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only this one action exists, so any access it declines goes unresolved by this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.Get)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the same subject and result ids that SubjectTypeIds and ResultTypeIds report
            ' below.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            accessor.Result = IntegerType.Result(-5002)
            ' Result is stored first, so Resolved is only raised once the value is in place.
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlContext"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcontext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
