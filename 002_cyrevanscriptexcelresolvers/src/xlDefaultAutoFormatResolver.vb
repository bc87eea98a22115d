' Resolves the Excel constants member xlDefaultAutoFormat to the fixed integer -1. MEF exports the
' class as an IElementResolver. InitializeMetadata registers one get action, whose CanHandle
' admits an access only when it has no parameters. Its Execute places -1 on the accessor, marks it
' resolved and returns that result, so the value can be read from either place.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlDefaultAutoFormatResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only this one action is registered, so an access it declines goes unresolved by this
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
            accessor.Result = IntegerType.Result(-1)
            ' Result is stored first, so Resolved is only raised once the value is in place.
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDefaultAutoFormat"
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
            Return "excel.constants.xldefaultautoformat"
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
