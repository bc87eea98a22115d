' Gives scripts get and set access to the InsideLeft of an Excel plot area. The lone action
' accepts only a preceding result typed as a plot area. Execute then branches on
' accessor.isSettingValue, assigning the Double from accessor.value on a write or reading the
' native InsideLeft on a read. Writes return the plot area's own result unchanged, and reads
' return a Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class InsideLeftResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' No parameter list is declared: on a write the new value comes from accessor.value rather
        ' than from the param slots.
        Dim action = New action_plotarea_insideleft(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InsideLeft"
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
            Return "excel.insideleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insideleft"
        End Get
    End Property

    Public Class action_plotarea_insideleft : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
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
                nativeSubject.InsideLeft = value
                ' Reusing the previous result keeps the plot area as this element's value after an
                ' assignment, so the written number is not returned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.InsideLeft
                ' On a read the native value becomes a Double result, the type named both in the
                ' constructor and in ResultTypeIds.
                accessor.result = DoubleType.Result(nativeResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
