' Gives scripts get and set access to FieldOfView on an Excel 3-D format object, exchanged as a
' double. One nested action is registered by InitializeMetadata. Its CanHandle accepts only a
' preceding result carrying the 3-D format type id. Its Execute branches on isSettingValue. A set
' returns the format object unchanged as the result; a get wraps the late-bound property value
' with DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FieldOfViewResolver
    Inherits AbstractExcelResolver

    Public Class action_threedformat_fieldofview
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelThreeDFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The number comes straight from DoubleVal. Unlike the string-valued resolvers,
                ' this one applies no quote stripping.
                Dim fieldofview As Double = accessor.value.DoubleVal
                Dim oo1 As Object = accessor.prev.result.Obj
                ' oo1 is typed Object, so FieldOfView is looked up at run time by late binding. If
                ' the wrapped object lacks that member, the failure appears only when this line
                ' executes.
                oo1.FieldOfView = fieldofview
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim I1 As Object = oo1.FieldOfView
                accessor.result = DoubleType.Result(I1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared, so the element behaves as a plain property.
        Dim oo1 As New action_threedformat_fieldofview(Nothing)

        _actions.Add(oo1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FieldOfView"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fieldofview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fieldofview"
        End Get
    End Property
End Class
