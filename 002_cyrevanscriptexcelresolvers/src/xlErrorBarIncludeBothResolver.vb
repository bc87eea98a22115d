' Supplies the fixed integer 1 as the xlErrorBarIncludeBoth member of the error bar include type.
' The class is exported through MEF as an IElementResolver. InitializeMetadata registers one
' Retrievable action_noparam, which handles only argument-free access on an
' ExcelXlErrorBarIncludeType subject and returns IntegerType.Result(1). That subject id is the
' TypeId written by XlErrorBarIncludeResolver, so this resolver applies to the value that resolver
' produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class xlErrorBarIncludeBothResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as Retrievable, whereas the type-level resolvers use None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Retrievable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return name_
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlErrorBarIncludeType.Id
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
    ''' The dotted id nests this constant under its parent type id, excel.xlerrorbarinclude.
    ''' </summary>
    Private Const id_ As String = "excel.xlerrorbarinclude.xlerrorbarincludeboth"
    Private Const name_ As String = "xlErrorBarIncludeBoth"
    Private Const image_keys_ As String = "constant"


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New(name__, attributes, ExcelXlErrorBarIncludeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the bare member form; any access with arguments returns False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Among the four include constants here, the values 1, 2, 3 and -4142 are distinct,
            ' and this one is 1. No input is read, so each call gives the same result.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Private Const name__ As String = "noparam"

End Class
