' Lets scripts read or assign the MeasurementUnit property of the Excel Application object through
' a resolver named "MeasurementUnit". One action is registered with no parameters, and it accepts
' only elements whose previous result is an application. Execute branches on whether the accessor
' is setting a value. A read wraps the property as an Integer result, while a write assigns the
' property and keeps the application as the result, so the script chain stays on that object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MeasurementUnitResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_application_measurementunit(Nothing)
        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MeasurementUnit"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.measurementunit"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "measurementunit"
        End Get
    End Property

    Public Class action_application_measurementunit
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                ' The integer to assign is converted to text with CStr, so 2 becomes "2". That
                ' text passes through ScriptUtils.UndoubleQuotes and is then assigned to the
                ' property as a string.
                Dim strValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim ownerToSetValue = accessor.prev.result.Obj
                ownerToSetValue.MeasurementUnit = strValue
                ' After a write, the result is the previous result rather than the new value, so a
                ' following element still sees the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim owner = accessor.prev.result.Obj

                ' A read returns the property wrapped as an IntegerType result, which agrees with
                ' ResultTypeIds.
                Dim objResult = owner.MeasurementUnit

                accessor.result = IntegerType.Result(objResult)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
