' Resets all page breaks on a worksheet from a script. The class is exported through MEF as an
' IElementResolver and registers one action bound to the worksheet type. CanHandle admits the
' element only when the preceding result carries the worksheet type id, and Execute then makes the
' late-bound ResetAllPageBreaks call. The element yields an empty result, so its value carries no
' object for a following element.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ResetAllPageBreaksResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ResetAllPageBreaks"
        End Get
    End Property

    ''' <summary>
    ''' Only worksheet-typed results are subjects; a result tagged with any other type id fails
    ''' CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.resetallpagebreaks"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "resetallpagebreaks"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' This action is the only entry this resolver adds to _actions.
        Dim action_worksheet_resetallpagebreaks = New action_worksheet_resetallpagebreaks(0)
        _actions.Add(action_worksheet_resetallpagebreaks)
    End Sub
    Public Class action_worksheet_resetallpagebreaks
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' wsh holds the raw object from the previous result; declaring it Object defers the
            ' member lookup to run time.
            Dim wsh As Object = accessor.prev.result.Obj
            wsh.ResetAllPageBreaks()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
