' Exposes the error bar type as a member of the Excel type. Asked with no arguments on an
' ExcelType subject, it produces a Result tagged with the ExcelXlErrorBarTypeType id. The Export
' attribute lets MEF composition find the class as an IElementResolver. InitializeMetadata
' registers a lone action_noparam, whose CanHandle allows only argument-free access and whose
' Execute builds the tagged value. That tag matches the SubjectTypeIds of the five xlErrorBarType
' constant resolvers, connecting this resolver's output to their input.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class XlErrorBarTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return name_
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlErrorBarTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return id_
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return image_keys_
        End Get
    End Property

    ''' <summary>
    ''' The first segment of this dotted id is the prefix that the five constant ids in this group
    ''' extend, for example excel.xlerrorbartype.xlerrorbartypepercent.
    ''' </summary>
    Private Const id_ As String = "excel.xlerrorbartype"
    Private Const name_ As String = "XlErrorBarType"
    Private Const image_keys_ As String = "xlerrorbartype"

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the Excel subject id and the error
            ' bar type id, which match the resolver's own SubjectTypeIds and ResultTypeIds.
            MyBase.New(name__, attributes, ExcelType.Id, ExcelXlErrorBarTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A single argument or more makes this return False, leaving such calls for other
            ' actions.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As New Result
            ' Nothing from scope, context or the subject is read; each call returns a new Result
            ' that carries only this type id.
            result.TypeId = ExcelXlErrorBarTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Private Const name__ As String = "noparam"

End Class
