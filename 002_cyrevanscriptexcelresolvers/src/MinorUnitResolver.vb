' Lets scripts read and assign MinorUnit on an Excel chart axis as a double. The MEF Export
' attribute publishes the class as an IElementResolver, and it registers one action with the axis
' type as subject and the double type as result. Execute branches on accessor.isSettingValue. An
' assignment reads DoubleVal from the script value, writes it to the wrapped axis and returns the
' axis. A read wraps the current MinorUnit in a DoubleType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinorUnitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor repeats ExcelAxisType.Id and DoubleType.Id, so a change to
        ' either id must be made here and in the properties.
        Dim action = New action_axis_minorunit(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinorUnit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.minorunit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minorunit"
        End Get
    End Property


    Public Class action_axis_minorunit
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check looks only at the previous result's type id.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As Double = accessor.value.DoubleVal

                ' MinorUnit receives the double itself, not culture-formatted text.
                accessor.prev.result.Obj.MinorUnit = val
                ' Keeping the axis as the result after an assignment lets the chain continue on
                ' the receiver instead of on the number.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).MinorUnit
                ' Reads are wrapped as DoubleType results, matching ResultTypeIds and the
                ' constructor's result id.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
