' Defines a script constant, xl3DArea, that evaluates to the integer -4098 when it is applied to a
' chart-type value without arguments. The resolver states which subject and result types it works
' with and registers one nested action. Each request goes to that action: CanHandle checks that no
' arguments were given, and then Execute stores the constant on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so any
''' container that imports that contract finds it without separate registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DAreaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so a use of xl3DArea that passes arguments has nothing
        ' here that accepts it.
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DArea"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, cyrevan.script.excel.ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Scope, context and resolver are ignored; the decision rests only on whether the
            ' accessor carries zero parameters.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = cyrevan.script.common.IntegerType.Result(-4098)
            accessor.result = result
            ' The result is stored before resolved is set to True. The method returns the
            ' accessor's field, so the caller gets the same object either way.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3darea"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
