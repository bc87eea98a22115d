' Exposes xlBelowStdDev as an integer constant on the ExcelXlAboveBelowType subject, and it
' resolves to 5 each time. MEF finds the class through its IElementResolver export.
' InitializeMetadata registers a single Constant action, and its CanHandle admits only
' argument-free references before Execute supplies the value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlBelowStdDevResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag matches the fixed result and the "constant" image key.
        Dim p1 As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(p1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBelowStdDev"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlAboveBelowType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so callers can use either one to name the resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlabovebelow.xlbelowstddev"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlBelowStdDevResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must match SubjectTypeIds and ResultTypeIds above, so change them
            ' together.
            MyBase.New("noparam", attributes, ExcelXlAboveBelowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The integer 5 from IntegerType.Result is written to accessor, resolved is set, and
            ' the same object is returned.
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument on the reference makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

    End Class
End Class
