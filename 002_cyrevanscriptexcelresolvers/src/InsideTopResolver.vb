' Lets scripts read or assign InsideTop on an Excel plot area. Its single action matches only when
' the preceding result has the plot area type. Execute splits on accessor.isSettingValue: a write
' puts accessor.value's Double into the native InsideTop, and a read fetches it. After a write the
' element's result is the plot area again; after a read it is a Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class InsideTopResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' There are no declared parameters; a write takes its number from accessor.value.
        Dim action = New action_plotarea_insidetop(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InsideTop"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPlotAreaType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.insidetop"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insidetop"
        End Get
    End Property

    Public Class action_plotarea_insidetop : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any other subject type makes CanHandle return False, so this action is not used.
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Double is passed as a number, so the current culture plays no part.
                Dim value As Double = accessor.value.DoubleVal
                Dim nativeSubject = accessor.prev.result.Obj
                nativeSubject.InsideTop = value
                ' Handing back the previous result means an assignment evaluates to the plot area
                ' rather than to the value just set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.InsideTop
                ' Reads are wrapped as a Double result, the same type that the constructor and
                ' ResultTypeIds declare.
                accessor.result = DoubleType.Result(nativeResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
