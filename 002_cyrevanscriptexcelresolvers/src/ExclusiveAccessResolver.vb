' Exposes a workbook's ExclusiveAccess value to the script engine as a read-only Boolean element.
' The class is exported through MEF as an IElementResolver, so a composition container can
' discover it. InitializeMetadata registers one action, and the name, subject and result type ids
' describe where the resolver applies. At run time the accessor carries the previous step's
' result. CanHandle checks that this result is a workbook, and Execute reads the property from it
' and stores a Boolean result back on the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
'''  Returns a Boolean value that represents the state of the Application or Workbook.  Changes to this property
'''  are available only in Microsoft Excel version 5.0 or later.
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExclusiveAccessResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only registered action, and it declares no parameters, so the accessor's
        ' param slots are never read.
        Dim workbook_exclusiveaccessAction As New action_workbook_exclusiveaccess(000)
        _actions.Add(workbook_exclusiveaccessAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ExclusiveAccess"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is Shared so other code can refer to it without an instance, and TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.exclusiveaccess"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "exclusiveaccess"
        End Get
    End Property

    Public Class action_workbook_exclusiveaccess
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must be set. The match is an exact
            ' comparison of type id strings.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.ExclusiveAccess

            ' The result type matches the BooleanType id given to the base constructor. Setting
            ' resolved marks this step as done, and the same result is also returned to the
            ' caller.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
