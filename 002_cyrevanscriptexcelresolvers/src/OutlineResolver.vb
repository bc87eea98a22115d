' Lets scripts read Outline from a worksheet value and returns an outline-typed result that later
' steps can work on. InitializeMetadata registers one parameterless action. Its CanHandle passes
' only when the previous step's result carries the worksheet type id, and Execute then reads
' Outline through a late-bound call. Execute never checks isSettingValue, so it always performs
' the read.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class OutlineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheet_outline

        action = New action_worksheet_outline(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Outline"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelOutlineType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.outline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return OutlineResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "outline"
        End Get
    End Property

    Public Class action_worksheet_outline
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label, the attributes, and the subject and result type ids passed here match the
            ' resolver's own SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelOutlineType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Any type id other than the worksheet id is rejected, including the ids of other
            ' workbook objects.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        'w.Outline: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            Dim obj As Object
            Dim rv As Object
            obj = accessor.prev.result.Obj
            ' Because obj is typed Object, Outline is looked up at run time; a subject without
            ' that member fails here rather than at compile time.
            rv = obj.Outline
            ' Wrapping the value in ExcelOutlineType lets the next step in the chain match on the
            ' outline type id.
            accessor.result = ExcelOutlineType.Result(rv)
            accessor.resolved = True


            Return accessor.result

        End Function

    End Class

End Class
