' Resolves the member xlContains on a contains-operator value to the integer 0. Like its siblings
' xlDoesNotContain and xlBeginsWith, it pairs a metadata-only outer class with one nested action
' registered by InitializeMetadata. The action checks for a parameterless access and writes the
' fixed value onto the accessor.
Imports cyrevan.com.cyrevan.core
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.iElementResolver))>
Public Class xlContainsResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlContains"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlContainsOperatorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Begins with XlContainsOperatorResolver's Id, followed by the lower-cased member name; TypeId
    ''' returns it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlcontainsoperator.xlcontains"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlContainsOperatorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As iElementResolver, ByVal scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A call with arguments is refused here, so xlContains cannot be invoked like a
            ' function through this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As iElementResolver, ByVal scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero is a real value here, not an unset default; Execute writes it and marks the
            ' accessor resolved.
            Dim value As Object = IntegerType.Result(0)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
