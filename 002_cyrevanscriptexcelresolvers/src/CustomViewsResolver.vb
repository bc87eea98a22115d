' Exposes a workbook's CustomViews property to scripts as a read-only element. MEF exports the
' class as an IElementResolver. InitializeMetadata registers a single action, and that action's
' CanHandle and Execute run when a script reaches this element on a workbook result. Unlike the
' other resolvers here, it derives from AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Public Class CustomViewsResolver
    Inherits AbstractExcelCollectionResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action is built with 0 as its attributes. Its base constructor records "workbook" as
        ' the name, the workbook type id as subject and the custom-views type id as result.
        Dim action = New action_workbook_customviews(0)
        _actions.Add(action)

    End Sub

    Public Class action_workbook_customviews
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelCustomViewsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a previous result tagged with the workbook type id is accepted; any other
            ' subject falls through to False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The subject object comes from the previous result in the access chain. The property
            ' is only read, so there is no setter branch.
            Dim obj = accessor.prev.result.Obj

            Dim result = obj.CustomViews

            accessor.result = ExcelCustomViewsType.Result(result)
            ' Execute both stores the wrapped value on the accessor and returns it, and it flags
            ' the accessor as resolved.
            accessor.resolved = True

            Return accessor.result

        End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CustomViews"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCustomViewsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.customviews"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so instance and type-level lookups give the same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CustomViewsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "customviews"
        End Get
    End Property

End Class
