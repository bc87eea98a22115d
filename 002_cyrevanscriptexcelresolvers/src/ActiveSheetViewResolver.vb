' Resolves a step named ActiveSheetView on a window result. It reads the window's ActiveSheetView
' member and wraps it as a generic ObjectType result. The class is exported through MEF as an
' IElementResolver. Its single action is registered in InitializeMetadata. That action is chosen
' only when the previous step's type id equals the window type id, such as after ActiveWindow.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveSheetViewResolver
    Inherits AbstractExcelResolver

    Public Class action_window_activesheetview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must match SubjectTypeIds and ResultTypeIds, which report
            ' the window and object types.
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result that is not tagged exactly with the window type id is refused.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveSheetView
            ' The value is wrapped as ObjectType, so a following step sees only the generic object
            ' id, not a sheet-view type.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_window_activesheetview(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveSheetView"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activesheetview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activesheetview"
        End Get
    End Property
End Class
