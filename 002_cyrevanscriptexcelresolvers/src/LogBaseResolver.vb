' Gives scripts read and write access to an Excel axis's LogBase value. The single registered
' action declares no parameters, and CanHandle accepts it only when the preceding element resolved
' to an axis. Execute branches on accessor.isSettingValue: an assignment writes the incoming
' Double onto the axis object, while a read fetches LogBase and wraps it as a Double. Both
' branches mark the accessor resolved and return accessor.result.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class LogBaseResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.logbase"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added because the action reads or writes a property rather than
        ' calling a method; the value for an assignment arrives through accessor.value.
        Dim action As action_axis_logbase = New action_axis_logbase(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LogBase"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return cyrevan.script.excel.ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "logbase"
        End Get
    End Property

    Class action_axis_logbase
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("axis", attributes, cyrevan.script.excel.ExcelAxisType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matching uses the type id alone: the string id on the previous result must equal the
            ' axis type's id exactly.
            If (accessor.prev.result.TypeId = cyrevan.script.excel.ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]

            ' Assignment path: the script's Double is handed to the axis
            ' property through late binding.
            If accessor.isSettingValue Then
                Dim strP1 As Double = accessor.value.DoubleVal

                Dim target As Object = accessor.prev.result.Obj
                target.LogBase = strP1

                ' After an assignment, the result stays the axis wrapper from the previous step
                ' rather than the number that was written, so the element that follows sees an
                ' axis, not a Double.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target As Object = accessor.prev.result.Obj
                ' The late-bound getter returns Object; DoubleType.Result wraps it to match the
                ' Double type declared in ResultTypeIds.
                Dim result As Object = target.LogBase

                accessor.result = cyrevan.script.common.DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
End Class
