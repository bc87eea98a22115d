' Lets a script read or set RotationX on an Excel 3-D format object. The single action registered
' in InitializeMetadata accepts a step only when the previous result is typed as a 3-D format. Its
' Execute then either writes a double through late binding, keeping the 3-D format as the result,
' or reads the value and wraps it as a double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.ui.components
Imports cyrevan.ui.utils

''' <summary>
''' MEF export under IElementResolver; the empty constructor is what the container calls.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RotationXResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_threedformat_rotationx = New action_threedformat_rotationx(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RotationX"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This matches the DoubleType id the action hands to its base constructor.
            Return DoubleType.Id
        End Get
    End Property

#Region "IElementResolver Interface"
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rotationx"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rotationx"
        End Get
    End Property
#End Region

#Region "Actions"
    Class action_threedformat_rotationx
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other type makes this action decline.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double is passed as such; late binding converts it at assignment.
                Dim value As Double = accessor.value.DoubleVal

                Dim obj As Object = accessor.prev.result.Obj
                obj.RotationX = value

                ' Returning the previous result means a set yields the 3-D format, not the angle
                ' just written.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.RotationX

                ' The getter's late-bound value is wrapped as DoubleType for the next step.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region
End Class
