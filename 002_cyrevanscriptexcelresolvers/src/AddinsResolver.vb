' Resolves the AddIns property of an Excel Application object into a typed AddIns collection for
' the script engine. The resolver is exported through MEF and derives from the collection-resolver
' base. Its single action takes no parameters and accepts only an element whose previous result is
' an Application. Execute reads the property by late binding and wraps it, so later elements can
' work on the collection.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddInsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so the action is a plain property access.
        Dim a As New action_application_addins(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddIns"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelAddInsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addins"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addins"
        End Get
    End Property

    Public Class action_application_addins
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelAddInsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' AddIns is read through late binding on Object; its value is not inspected before
            ' being wrapped.
            Dim addins = obj.AddIns
            ' Wrapping changes the chain's type from Application to AddIns, matching
            ' ResultTypeIds.
            accessor.result = ExcelAddInsType.Result(addins)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
