' Exposes a workbook's CanCheckIn value to scripts as a read-only boolean element. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers its one nested
' action in _actions. When a script reaches this element, CanHandle accepts it only if the
' preceding element produced a workbook. Execute then reads CanCheckIn from that workbook object
' and stores the boolean as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CanCheckInResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This action handles workbook subjects and has no branch for assigning a value.
    ''' </summary>
    Public Class action_workbook_cancheckin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the type id of the preceding element's result; scope and
            ' context are not consulted.
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute reads the object resolved by the previous element, so it depends on
            ' CanHandle having matched a workbook first.
            Dim sub_obj = accessor.prev.result.Obj

            Dim value = sub_obj.CanCheckIn
            accessor.result = BooleanType.Result(value)
            ' The result and the resolved flag are both set before the same result object is
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_cancheckin = New action_workbook_cancheckin(Nothing)
        _actions.Add(action_workbook_cancheckin)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanCheckIn"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cancheckin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so an instance and the class report the same
            ' identifier, "excel.cancheckin".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cancheckin"
        End Get
    End Property
End Class
