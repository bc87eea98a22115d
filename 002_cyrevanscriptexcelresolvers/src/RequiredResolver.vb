' Reads the Required flag of a list data format and returns it to scripts as a boolean. The class
' is exported through MEF as an IElementResolver, and its single action accepts only a previous
' result typed as a list data format. Execute reads a property rather than calling a method. It
' wraps the value so later elements in the chain see the boolean type id.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class RequiredResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Required"
        End Get
    End Property

    ''' <summary>
    ''' The subject and result ids here match the ids passed to the action's base constructor:
    ''' listdataformat in, boolean out.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.required"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "required"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_listdataformat_required = New action_listdataformat_required(0)
        _actions.Add(action_listdataformat_required)
    End Sub
    Public Class action_listdataformat_required
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim ldf As Object = accessor.prev.result.Obj
            ' This is a late-bound property read: the value's type is whatever the object returns,
            ' and this code hands it to BooleanType.Result without converting it.
            Dim result = ldf.Required
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
