' Resolves Panes on a window result and hands the panes value to the next step of a script chain.
' The single action registered in InitializeMetadata accepts only a previous result typed
' ExcelWindowType. Its Execute reads Panes from the wrapped object, wraps it with
' ExcelPanesType.Result, stores it on the accessor and marks the accessor resolved. The class is
' exported through MEF as an IElementResolver and derives from the collection variant of the Excel
' resolver base.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PanesResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the resolver's only action; SubjectTypeIds and ResultTypeIds report the same
        ' window and panes ids it uses.
        Dim action_window_panes = New action_window_panes(ResolverActionAttributes.None)
        _actions.Add(action_window_panes)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Panes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPanesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.panes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "panes"
        End Get
    End Property

    '====================== action_window_panes ==========================

    Class action_window_panes
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps from the window type id to the panes type id under the lowercase subject name.
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelPanesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only window results pass, so Execute runs only when the previous object has come
            ' from a window step.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.Panes
            ' The wrapped panes value becomes the current result, so further members resolve
            ' against the panes.
            accessor.result = ExcelPanesType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
