' Exposes a workbook's VBASigned property to the script engine as a read-only Boolean element. The
' Export attribute lets MEF discover the class as an IElementResolver. InitializeMetadata puts its
' single action into _actions. That action's CanHandle accepts the accessor only when the element
' before it produced a workbook. Execute then reads the property from that earlier result and
' stores the wrapped value back on the shared accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class VBASignedResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No ElementResolverParameter is added, so the action declares no arguments and the element is
    ''' read without an argument list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_vbasigned As New action_workbook_vbasigned(ResolverActionAttributes.None)
        _actions.Add(action_workbook_vbasigned)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VBASigned"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.vbasigned"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "vbasigned"
        End Get
    End Property

    Public Class action_workbook_vbasigned

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared; any subject that is not a
            ' workbook falls through to False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Getter
            Dim app = accessor.prev.result.Obj
            ' There is no setter branch, so the property is only read; the raw value goes to
            ' BooleanType.Result to become the Boolean element result.
            Dim appname = app.VBASigned
            accessor.result = BooleanType.Result(appname)
            ' Setting resolved marks the accessor as handled; the same result object is also
            ' returned to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
