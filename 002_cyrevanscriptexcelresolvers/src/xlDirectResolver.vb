' Resolves the Excel constants member xlDirect to the fixed integer 1. MEF exports the class as an
' IElementResolver. InitializeMetadata registers one get action, whose CanHandle accepts an access
' only when it carries no parameters. Its Execute places 1 on the accessor, marks it resolved and
' returns that result, so the value is reachable from both the accessor and the return.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlDirectResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' With one registered action, an access carrying parameters is left unresolved by this
    ''' resolver.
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
            accessor.Result = IntegerType.Result(1)
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDirect"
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

    ''' <summary>
    ''' Shared so the key can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xldirect"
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
