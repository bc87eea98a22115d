' Reads or writes a LightAngle value on a three-D format object through one nested action. The
' action's CanHandle matches the previous result's TypeId. Its Execute branches on
' accessor.isSettingValue. On a write it assigns accessor.value.DoubleVal to the member and
' returns the subject itself as the result. On a read it returns the member's value as a
' DoubleType result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LightAngleResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_threedformat_lightangle
        Dim action_threedformat_lightangle_0 As New action_threedformat_lightangle(0)
        ' This one action handles both reading and writing; Execute, not the metadata, decides
        ' which.
        _actions.Add(action_threedformat_lightangle_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LightAngle"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The only result type reported is DoubleType.Id, but a write returns the subject's
            ' result instead of a Double.
            Return DoubleType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.lightangle"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lightangle"
        End Get
    End Property

    ' 
    ' action_threedformat_lightangle
    ' 

    Public Class action_threedformat_lightangle

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "threedformat" label and the two ids repeat the outer resolver's subject and
            ' result types.
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects the branch; without it, the same step would always read.
            If accessor.isSettingValue Then
                ' The angle stays a Double, so no culture-dependent text formatting
                ' is involved.
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj

                ' A Double is assigned through late binding. Conversion to the property's own
                ' numeric type happens at run time.
                obj.LightAngle = value

                ' After a write, the result is the previous step's result, so the chain stays on
                ' the three-D format object rather than the angle that was just set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                ' The read branch uses late binding, so a missing LightAngle member fails at run
                ' time.
                Dim value As Object = obj.LightAngle

                ' The read value is passed as Object to DoubleType.Result, with no explicit
                ' conversion here.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
