' Gives a script the used range of an Excel worksheet as a range element. The resolver derives
' from AbstractExcelCollectionResolver and registers a single action for worksheet subjects. The
' action applies when the previous element resolved to a worksheet. It reads UsedRange by late
' binding and wraps the object with the range type, so the next element in the chain sees a range
' type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UsedRangeResolver
    Inherits AbstractExcelCollectionResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheet_usedrange As New action_worksheet_usedrange(ResolverActionAttributes.None)
        _actions.Add(action_worksheet_usedrange)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UsedRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declared result is the range type, matching the wrap in Execute.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usedrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usedrange"
        End Get
    End Property


    ' action part

    Public Class action_worksheet_usedrange
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a worksheet result qualifies; other subject types are rejected.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj

            ' Late-bound read of the worksheet's member; there is no setter branch, so assignments
            ' also land here.
            Dim __result As Object = __target.UsedRange()

            ' The returned object is wrapped as a range result and stored on the accessor,
            ' becoming the input for the next element.
            accessor.result = ExcelRangeType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
