' Exposes the workbook's ToggleFormsDesign method as a script call that takes no arguments and
' yields no value. InitializeMetadata registers a single action keyed to the workbook type id.
' CanHandle accepts a previous result only when it carries that id. Execute then invokes the
' method on the workbook object and returns an empty result marked as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' ToggleFormsDesign Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ToggleFormsDesignResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' Workbook as subject
        Dim aworkbook_toggleformsdesign As New action_workbook_toggleformsdesign(ResolverActionAttributes.None)
        _actions.Add(aworkbook_toggleformsdesign)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ToggleFormsDesign"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as EmptyType because the call is made for its effect; the action's base
            ' constructor names the same id.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.toggleformsdesign"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "toggleformsdesign"
        End Get
    End Property

    Public Class action_workbook_toggleformsdesign
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            ' Each execution calls the method once on the workbook and reads no value back. There
            ' is no setting branch, so isSettingValue is never consulted.
            subject.ToggleFormsDesign()

            ' Property assignments elsewhere return the subject, but this call returns an empty
            ' result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
