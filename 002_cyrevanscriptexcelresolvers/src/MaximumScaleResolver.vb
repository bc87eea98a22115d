' Reads and assigns an axis's MaximumScale as a Double. The exported resolver registers a single
' action. Its CanHandle accepts only an ExcelAxisType subject from the previous element. Execute
' writes when accessor.isSettingValue is set, assigning accessor.value.DoubleVal directly and
' returning the axis as the result. Otherwise it wraps the current MaximumScale in a DoubleType
' result. Unlike the Integer and Boolean setters in this group, this write does not pass through
' CStr or UndoubleQuotes.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaximumScaleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_axis_maximumscale(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaximumScale"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maximumscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaximumScaleResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maximumscale"
        End Get
    End Property

    Public Class action_axis_maximumscale
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Here the axis type id is paired with DoubleType.Id, while the MaximumScaleIsAuto
            ' action pairs it with BooleanType.Id.
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result decides whether this action runs.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The late-bound assignment receives the Double itself, not formatted text.
                Dim z = accessor.value.DoubleVal
                Dim x = accessor.prev.result.Obj
                x.MaximumScale = z
                ' After assigning, say, 250.5, the element's result is still the axis object, so a
                ' following member lookup applies to the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim y = x.MaximumScale
                ' On a read, the late-bound value is wrapped as a Double result, and resolved is
                ' set on both paths.
                accessor.result = DoubleType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
