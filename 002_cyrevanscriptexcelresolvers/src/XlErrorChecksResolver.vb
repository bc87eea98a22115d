' Exposes the error checks type as a member of the Excel type. For an ExcelType subject accessed
' with no arguments, it returns a Result whose TypeId is ExcelXlErrorChecksType. MEF composition
' discovers the class through the Export attribute as an IElementResolver. InitializeMetadata
' registers one action_noparam, which gates on an empty argument list and then writes its value
' onto the accessor. The xlEmptyCellReferences resolver declares this same id as its
' SubjectTypeIds, so that resolver applies to the value produced here.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class XlErrorChecksResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers exactly one action, flagged None, so a zero-argument lookup is the only form this
    ''' resolver supports.
    ''' </summary>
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
            Return ExcelXlErrorChecksType.Id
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

    Private Const id_ As String = "excel.xlerrorchecks"
    Private Const name_ As String = "XlErrorChecks"
    Private Const image_keys_ As String = "xlerrorchecks"

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here duplicate the outer class's SubjectTypeIds
            ' and ResultTypeIds, so the two must be edited together.
            MyBase.New(name__, attributes, ExcelType.Id, ExcelXlErrorChecksType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with any arguments gets False and is not handled by this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As New Result
            ' The new Result carries only the error checks type id, and it is stored on the
            ' accessor before resolved is set.
            result.TypeId = ExcelXlErrorChecksType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Private Const name__ As String = "noparam"

End Class
