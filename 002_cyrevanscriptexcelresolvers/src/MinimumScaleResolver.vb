' Lets scripts read and assign MinimumScale on an Excel chart axis as a double. The MEF Export
' attribute publishes the class as an IElementResolver, and it registers one action with the axis
' type as subject and the double type as result. Execute branches on accessor.isSettingValue. An
' assignment takes DoubleVal from the script value, writes it to the wrapped axis and returns the
' axis as the result. A read wraps the current MinimumScale in a DoubleType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinimumScaleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' There is one action only; its constructor repeats ExcelAxisType.Id and DoubleType.Id, so
        ' changing the result type means editing both places.
        Dim action = New action_axis_minimumscale(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinimumScale"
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
            Return "excel.minimumscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minimumscale"
        End Get
    End Property


    Public Class action_axis_minimumscale
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; no other state is consulted.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As Double = accessor.value.DoubleVal

                ' MinimumScale gets the double itself, not culture-formatted text.
                accessor.prev.result.Obj.MinimumScale = val
                ' The axis, not the assigned number, becomes the step's result, so a chained call
                ' after an assignment works on the receiver.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).MinimumScale
                ' Reads come back as DoubleType results, in line with ResultTypeIds and the
                ' action's constructor.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
